' Edits a single truck car bill record. On the first request the page either loads the bill for
' m_lKeyID into the form or seeds a new bill with the current time and a login parameter. On save
' the form values are copied back into the shared oTrkCarBill object and written to the database.
' ShowFrObj and SaveToObj mirror each other, so a new field must be mapped in both. Failures are
' reported through m_strErrorMsg.
Imports Tatium.AWTruckMain
Public Class TMSCarBillRecNew
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' A new instance is created for each request, so a postback starts with an empty bill. This is
    ''' why the save handler reloads it before updating.
    ''' </summary>
    Dim oTrkCarBill As New TrkCarBill
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The service must be attached before LoadFromDB or SaveToDB. Page_Load runs before the
        ' click handler, so the save path relies on this line too.
        oTrkCarBill.SetService(G_objService)
        ' On a postback the controls already hold the posted entries. Filling them again from the
        ' empty object would overwrite what the user typed.
        If Not Page.IsPostBack Then
            If m_lKeyID > 0 Then
                If oTrkCarBill.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()

                Else
                    m_strErrorMsg = "Load Data Error!" & oTrkCarBill.ErrorMessage
                    Response.Write(oTrkCarBill.ErrorMessage)

                    ' Leaving here skips the button caption and tooltip setup below.
                    Exit Sub
                End If
            Else
                ' A new bill defaults to the current time as its making date and to login
                ' parameter 101 as its making person.
                oTrkCarBill.MakingDate = Now()
                oTrkCarBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()
            End If

        Else
        End If
        ' The caption and tooltip are set on every request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        ' An existing bill (key above zero) is reloaded and updated; without a key a new bill is
        ' inserted.
        If m_lKeyID > 0 Then
            ' The stored bill is reloaded first so that any fields not on the form keep their
            ' saved values. SaveToObj then overwrites only the mapped fields.
            If oTrkCarBill.LoadFromDB(m_lKeyID) = True Then
                SaveToObj()
                If oTrkCarBill.SaveToDB() = True Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatusView
                Else
                    m_strErrorMsg = "objStatus=" & System.Convert.ToString(CInt(oTrkCarBill.ObjStatus)) & "Save Data Error!" & oTrkCarBill.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & oTrkCarBill.ErrorMessage
            End If
        Else
            SaveToObj()
            If oTrkCarBill.SaveToDB() = True Then
                ' After an insert, the ID assigned to the new bill is passed on as a string.
                Me.PageAfterSaveInit(CStr(oTrkCarBill.TrkCarBillID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oTrkCarBill.ErrorMessage
            End If
        End If
    End Sub
    Private Sub ShowFrObj()

        txtCarBillCode.Value = oTrkCarBill.CarBillCode
        txtCarCode.Value = oTrkCarBill.CarCode
        ctCarBillStatus.Value = oTrkCarBill.CarBillStatus
        mtTruckCarrierNo.Value = oTrkCarBill.TruckCarrierNo
        txtDriverName1.Value = oTrkCarBill.DriverName1
        txtDriverName2.Value = oTrkCarBill.DriverName2
        txtLoadAddress.Value = oTrkCarBill.LoadAddress
        txtDestAddress.Value = oTrkCarBill.DestAddress
        dtCarPreDepartDate.Value = oTrkCarBill.CarPreDepartDate
        dtCarActDepartDate.Value = oTrkCarBill.CarActDepartDate
        txtDriverMobile.Value = oTrkCarBill.DriverMobile
        mtDepartmentNo.Value = oTrkCarBill.DepartmentNo
        ' The decimal fields are converted to Double for the numeric controls. SaveToObj converts
        ' them back with CDec.
        nmDistanceStd.Value = System.Convert.ToDouble(oTrkCarBill.DistanceStd)
        nmDistanceReal.Value = System.Convert.ToDouble(oTrkCarBill.DistanceReal)
        nmMeterStart.Value = System.Convert.ToDouble(oTrkCarBill.MeterStart)
        nmMeterEnd.Value = System.Convert.ToDouble(oTrkCarBill.MeterEnd)
        mtMakingPersonNo.Value = oTrkCarBill.MakingPersonNo
        dtMakingDate.Value = oTrkCarBill.MakingDate
        nmOilStd.Value = System.Convert.ToDouble(oTrkCarBill.OilStd)
        nmOilReal.Value = System.Convert.ToDouble(oTrkCarBill.OilReal)
        txtCarBillNote.Value = oTrkCarBill.CarBillNote
    End Sub

    Private Sub SaveToObj()
        oTrkCarBill.CarBillCode = txtCarBillCode.Value
        oTrkCarBill.CarCode = txtCarCode.Value
        oTrkCarBill.CarBillStatus = ctCarBillStatus.Value
        oTrkCarBill.TruckCarrierNo = mtTruckCarrierNo.Value
        oTrkCarBill.DriverName1 = txtDriverName1.Value
        oTrkCarBill.DriverName2 = txtDriverName2.Value
        oTrkCarBill.LoadAddress = txtLoadAddress.Value
        oTrkCarBill.DestAddress = txtDestAddress.Value
        oTrkCarBill.CarPreDepartDate = dtCarPreDepartDate.Value
        oTrkCarBill.CarActDepartDate = dtCarActDepartDate.Value
        oTrkCarBill.DriverMobile = txtDriverMobile.Value
        oTrkCarBill.DepartmentNo = mtDepartmentNo.Value
        oTrkCarBill.DistanceStd = CDec(nmDistanceStd.Value)
        oTrkCarBill.DistanceReal = CDec(nmDistanceReal.Value)
        oTrkCarBill.MeterStart = CDec(nmMeterStart.Value)
        oTrkCarBill.MeterEnd = CDec(nmMeterEnd.Value)
        oTrkCarBill.MakingPersonNo = mtMakingPersonNo.Value
        oTrkCarBill.MakingDate = dtMakingDate.Value
        oTrkCarBill.OilStd = CDec(nmOilStd.Value)
        oTrkCarBill.OilReal = CDec(nmOilReal.Value)
        oTrkCarBill.CarBillNote = txtCarBillNote.Value
    End Sub
    Private Sub PrvCheck()
        ' This passes the list view's form index, and the list view itself, to PageChkPrvForm.
        Me.PageChkPrvForm(Ctllistview1.FormIndex, Nothing, Ctllistview1)
    End Sub
End Class
