' Edits a single customer detail record. Page_Load reads MainKey, CusbillID, Type and HBID from
' the request. On the first request it either loads the record and fills the controls through
' ShowFrObj, or shows a blank form for a new record. The save handler copies the controls back
' into the object through SaveToObj, saves it, and reloads the page with the saved key. ShowFrObj
' and SaveToObj map the same fields in opposite directions, so a field added to one must be added
' to the other.
Imports AWSysBase
Imports AWWebSvrCtl.CustomControls
Imports AWFMSMain
Public Class FMSSvcCusdetail
    Inherits AWWebSvrCtl.SysPageBase
    Protected oItem As New SvcCusDetail
    Protected ohbl As New SvcCBPartBill
    Dim oLs As New OMSLSOrder
    Dim lCusbillID As Integer
    Dim lMainKey As Integer
    Public lType As Integer
    Dim hbid As Integer

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Every key below is tested with "> 0", so a value of zero or less means no record, and
        ' MainKey of zero or less means a new record.
        lCusbillID = G_objService.SB_MyVal(Request("CusbillID"))

        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lType = G_objService.SB_MyVal(Request("Type"))
        hbid = G_objService.SB_MyVal(Request("HBID"))

        oItem.SetService(G_objService)
        ohbl.SetService(G_objService)
        ' The bill part object is loaded only when HBID is above zero.
        If hbid > 0 Then

            If ohbl.LoadFromDB(hbid) Then
            End If
        End If

        ' Controls are filled from the object only on the first request. On postback they keep the
        ' posted values, which SaveToObj then reads.
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oItem.LoadFromDB(lMainKey) Then
                    Call ShowFrObj()
                    ' A record linked to an order item is read-only except for real unit price,
                    ' total amount, quantity, UN number and class number.
                    If oItem.OMSOrderItemID > 0 Then
                        PageLockForm()
                        PageUnLockCtrl(Me.nmRalUnitPrice)
                        PageUnLockCtrl(Me.nmTolAmount)
                        PageUnLockCtrl(Me.nmOrderQty)
                        PageUnLockCtrl(Me.txtUNO)
                        PageUnLockCtrl(Me.txtClassNo)
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & Me.oItem.ErrorMessage
                    Response.Write(Me.oItem.ErrorMessage)
                End If
            Else
                ' A new record starts with currency type 1 so the currency control shows it.
                oItem.CurrencyType = 1
                Call ShowFrObj()
            End If
        Else

        End If

        ' These settings run on every request, postbacks included. Typing in unit price or
        ' quantity calls the client-side calculate() script.
        Me.mtMatnrNo.SelPara = "MatnrNo"
        Me.nmUnitPrice.AttEvents = "onkeyup|calculate()"
        Me.nmOrderQty.AttEvents = "onkeyup|calculate()"
        ' The button text and tooltip come from numbered captions, not fixed strings.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        ' An existing record is reloaded before SaveToObj. Its stored values outside the form's
        ' field list are therefore kept rather than blanked.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        oItem.SetService(G_objService)
        oLs.SetService(G_objService)
        If lMainKey > 0 Then
            If Me.oItem.LoadFromDB(lMainKey) Then
                Call SaveToObj()
                If oItem.SaveToDB Then
                    ' The object status is stored in ViewState as synced after a successful save.
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.STATUS_SYNCED
                    ' On success, a script reopens the same page with MainKey set to the saved
                    ' CusDetailID. The next load then takes the edit branch.
                    Response.Write("<script>alert('Save Successfully!');" &
                             "window.location.href='" & (Request.Url.GetLeftPart(UriPartial.Path)).ToString &
                               "?MainKey=" & oItem.CusDetailID & "&Type=" & lType & "';</script>")
                Else
                    m_strErrorMsg = "objStatus=" + Convert.ToString(oItem.ObjStatus) & "Save Data Error!" & Me.oItem.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & Me.oItem.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            ' A new record takes its parent CusBillID from the CusbillID value that Page_Load
            ' read. Page_Load runs before this click handler.
            Call SaveToObj()
            oItem.CusBillID = lCusbillID
            If oItem.SaveToDB Then
                Response.Write("<script>alert('Save Successfully!');" &
                            "window.location.href='" & (Request.Url.GetLeftPart(UriPartial.Path)).ToString &
                               "?MainKey=" & oItem.CusDetailID & "&Type=" & lType & "';</script>")
            Else
                m_strErrorMsg = "Save Data Error!" & Me.oItem.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies each field of the record into its matching control. It runs only on the first
    ''' request, after a load or for a new record.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.txtPOSONo.Value = Me.oItem.POSONo
        Me.mtMatnrNo.Value = Me.oItem.MatnrNo
        Me.txtCargoNo.Value = Me.oItem.CargoNo
        Me.nmOrderQty.Value = Me.oItem.OrderQty
        Me.nmOrderNetWT.Value = Me.oItem.OrderNetWT
        Me.ctUnitType.Value = Me.oItem.UnitType
        Me.ctCurrencyType.Value = Me.oItem.CurrencyType
        Me.nmUnitPrice.Value = Me.oItem.UnitPrice
        Me.nmAmount.Value = Me.oItem.Amount
        Me.nmRalUnitPrice.Value = Me.oItem.RalUnitPrice
        Me.nmTolAmount.Value = Me.oItem.TolAmount
        Me.txtUNO.Value = Me.oItem.UNo
        Me.txtCargoNameE.Value = Me.oItem.CargoNameE
        Me.txtCargoName.Value = Me.oItem.CargoName
        Me.txtGRemarks.Value = Me.oItem.GRemarks
        Me.mtPackageNo.Value = Me.oItem.PackageNo
        Me.MTOrgCountryNo.Value = Me.oItem.OrgCountryNo
        Me.txtClassNo.Value = Me.oItem.classNo
        Me.nmOrderVol.Value = Me.oItem.OrderVol
        Me.txtDNSNNo.Value = Me.oItem.DNSNNo
        Me.txtInvoCode.Value = Me.oItem.InvoCode
        Me.txtExemption.Value = Me.oItem.Exemption
        Me.txttariff.Value = Me.oItem.tariff
        Me.txtincrement.Value = Me.oItem.increment
        Me.txtcertificate.Value = Me.oItem.certificate
    End Sub


    ''' <summary>
    ''' Copies each control value back into the record. It runs before SaveToObj's caller calls
    ''' SaveToDB, so the save uses the posted form values.
    ''' </summary>
    Private Sub SaveToObj()
        Me.oItem.POSONo = Me.txtPOSONo.Value
        Me.oItem.MatnrNo = Me.mtMatnrNo.Value
        Me.oItem.CargoNo = Me.txtCargoNo.Value
        Me.oItem.OrderQty = Me.nmOrderQty.Value
        Me.oItem.OrderNetWT = Me.nmOrderNetWT.Value
        Me.oItem.UnitType = Me.ctUnitType.Value
        Me.oItem.CurrencyType = Me.ctCurrencyType.Value
        Me.oItem.UnitPrice = Me.nmUnitPrice.Value
        Me.oItem.Amount = Me.nmAmount.Value
        Me.oItem.RalUnitPrice = Me.nmRalUnitPrice.Value
        Me.oItem.TolAmount = Me.nmTolAmount.Value
        Me.oItem.UNo = Me.txtUNO.Value
        Me.oItem.CargoNameE = Me.txtCargoNameE.Value
        Me.oItem.CargoName = Me.txtCargoName.Value
        Me.oItem.GRemarks = Me.txtGRemarks.Value
        Me.oItem.PackageNo = Me.mtPackageNo.Value
        Me.oItem.OrgCountryNo = Me.MTOrgCountryNo.Value
        Me.oItem.classNo = Me.txtClassNo.Value
        Me.oItem.OrderVol = Me.nmOrderVol.Value
        Me.oItem.DNSNNo = Me.txtDNSNNo.Value
        Me.oItem.InvoCode = Me.txtInvoCode.Value
        Me.oItem.Exemption = Me.txtExemption.Value
        Me.oItem.tariff = Me.txttariff.Value
        Me.oItem.increment = Me.txtincrement.Value
        Me.oItem.certificate = Me.txtcertificate.Value
    End Sub

End Class
