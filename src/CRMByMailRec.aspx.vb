' Code-behind for a form that creates or edits one mail-type CRM record held in oCRMByMail.
' Page_Load binds the record to the shared service, fills the form once on first load (from the
' database or with defaults), and sets up lookup filters, captions and the privilege check on
' every request. On save, BtnSave_ServerClick copies the form into the record through SaveToObj
' and writes it to the database. ShowFrObj and SaveToObj mirror each other field by field, so a
' new field needs a line in both.
Option Explicit On
Imports System.Web.UI
Public Class CRMByMailRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Created anew for each request; it only holds data after LoadFromDB, ShowFrObj's defaults or
    ''' SaveToObj fill it.
    ''' </summary>
    Private oCRMByMail As New AWCRMBase.CRMByMail
    Private strOrderBillCode As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oCRMByMail.SetService(G_objService)
        strOrderBillCode = G_objService.SB_MyTrim(Request("MainKey"))
        If Not IsPostBack Then
            If strOrderBillCode.Length > 0 Then
                ' A non-empty MainKey only selects the edit path; the record itself is loaded by
                ' m_lKeyID.
                If oCRMByMail.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oCRMByMail.ErrorMessage
                    ' On a failed load the message is both stored for the page and written
                    ' straight into the response.
                    Response.Write(oCRMByMail.ErrorMessage)
                End If
            Else
                '新建的时候
                oCRMByMail.MakingDate = Now()
                oCRMByMail.MakingPersonNo = G_objService.LG_GetParaStr(101)

                ShowFrObj()
            End If
        Else


        End If
        ' Runs on every request so the contact lookup follows the current customer; doubling
        ' single quotes keeps a value such as O'B inside the SQL literal as 'O''B'.
        mtContactor.AttSQL = " And ObjectNo='" & Replace(Me.mtCustomerNo.Value, "'", "''") & "'"
        mtConsigneePerson.AttSQL = " And ObjectNo='" & Replace(Me.mtCustomerNo.Value, "'", "''") & "'"

        mtCustomerNo.SelPara = "CustomerNo"
        mtConsigneePerson.SelPara = "ConsigneePerson"
        CtLoadProvinceNo.SelPara = "LoadingProvinceNo"
        CtLoadCityNo.SelPara = "LoadingCityNo"
        CtLoadAreaNo.SelPara = "LoadingAreaNo"
        CtDestProvinceNo.SelPara = "DeliveryProvinceNo"
        CtDestCityNo.SelPara = "DeliveryCityNo"
        CtDestAreaNo.SelPara = "DeliveryAreaNo"
        mtFinPortNo.SelPara = "LoadingProvinceNo2"
        mtCargoSource.SelPara = "DeliveryProvinceNo2"
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' Set before PrvCheck, which runs last so the privilege check sees the fully prepared page
        ' and record.
        m_lInputChkIdx = 7005
        PrvCheck()
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' A positive key means an existing record; it is reloaded first so columns the form does
        ' not show keep their stored values after SaveToObj overlays the edited ones.
        If m_lKeyID > 0 Then
            If Me.oCRMByMail.LoadFromDB(m_lKeyID) Then
                Me.SaveToObj()
                If Me.oCRMByMail.SaveToDB() Then
                    ' The save result is kept in ViewState so it survives into later postbacks.
                    ViewState.Item("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SaveOK
                Else
                    m_strErrorMsg = "objStatus=" + Convert.ToString(Me.oCRMByMail.ObjStatus) + "Save Data Error!" + oCRMByMail.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oCRMByMail.ErrorMessage + "Key=" & m_lKeyID

            End If
        Else
            ' For a new record the code, making date and making person entered on the form are
            ' overwritten after SaveToObj, so only generated and current-user values are stored.
            SaveToObj()
            oCRMByMail.OrderBillCode = oCRMByMail.makeQuotedPriceCode()
            
            oCRMByMail.MakingDate = Now()
            oCRMByMail.MakingPersonNo = G_objService.LG_GetParaStr(101)
            If Me.oCRMByMail.SaveToDB() Then
                ' Passes the ID assigned by SaveToDB so the page continues as an edit of the saved
                ' record.
                PageAfterSaveInit((Me.oCRMByMail.ID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" + oCRMByMail.ErrorMessage
            End If

        End If
    End Sub
    ''' <summary>
    ''' Copies every record field into its control; SaveToObj performs the reverse mapping in
    ''' matching order.
    ''' </summary>
    Private Sub ShowFrObj()
        txtOrderBillCode.Value = oCRMByMail.OrderBillCode
        txtDRCode.Value = oCRMByMail.DRCode
        dtMakingDate.Value = oCRMByMail.MakingDate
        mtMakingPersonNo.Value = oCRMByMail.MakingPersonNo
        mtFixCarrierNo.Value = oCRMByMail.FixCarrierNo
        txtShipperPersonNo.Value = oCRMByMail.ShipperPersonNo
        txtShipperTel.Value = oCRMByMail.ShipperTel
        txtShipper.Value = oCRMByMail.Shipper
        dtFixArriveDate.Value = oCRMByMail.FixArriveDate
        mtConsigneePerson.Value = oCRMByMail.ConsigneePerson
        txtConsigneeTel.Value = oCRMByMail.ConsigneeTel
        txtConsignee.Value = oCRMByMail.Consignee
        mtCustomerNo.Value = oCRMByMail.CustomerNo
        CtLoadProvinceNo.Value = oCRMByMail.LoadProvinceNo
        CtLoadAreaNo.Value = oCRMByMail.LoadAreaNo
        CtLoadCityNo.Value = oCRMByMail.LoadCityNo
        dtCtlCCapDate.Value = oCRMByMail.CtlCCapDate
        CtDestProvinceNo.Value = oCRMByMail.DestProvinceNo
        CtDestCityNo.Value = oCRMByMail.DestCityNo
        txtOrderBillNote.Value = oCRMByMail.OrderBillNote
        CtDestAreaNo.Value = oCRMByMail.DestAreaNo
        txtMailContent.Value = oCRMByMail.MailContent
    End Sub
    ''' <summary>
    ''' Reads control values back into the record without validation; type conversion of date
    ''' controls is left to the record's properties.
    ''' </summary>
    Private Sub SaveToObj()
        oCRMByMail.OrderBillCode = txtOrderBillCode.Value
        oCRMByMail.DRCode = txtDRCode.Value
        oCRMByMail.MakingDate = dtMakingDate.Value
        oCRMByMail.MakingPersonNo = mtMakingPersonNo.Value
        oCRMByMail.FixCarrierNo = mtFixCarrierNo.Value
        oCRMByMail.ShipperPersonNo = txtShipperPersonNo.Value
        oCRMByMail.ShipperTel = txtShipperTel.Value
        oCRMByMail.Shipper = txtShipper.Value
        oCRMByMail.FixArriveDate = dtFixArriveDate.Value
        oCRMByMail.ConsigneePerson = mtConsigneePerson.Value
        oCRMByMail.ConsigneeTel = txtConsigneeTel.Value
        oCRMByMail.Consignee = txtConsignee.Value
        oCRMByMail.CustomerNo = mtCustomerNo.Value
        oCRMByMail.LoadProvinceNo = CtLoadProvinceNo.Value
        oCRMByMail.LoadAreaNo = CtLoadAreaNo.Value
        oCRMByMail.LoadCityNo = CtLoadCityNo.Value
        oCRMByMail.CtlCCapDate = dtCtlCCapDate.Value
        oCRMByMail.DestProvinceNo = CtDestProvinceNo.Value
        oCRMByMail.DestCityNo = CtDestCityNo.Value
        oCRMByMail.OrderBillNote = txtOrderBillNote.Value
        oCRMByMail.DestAreaNo = CtDestAreaNo.Value
        oCRMByMail.MailContent = txtMailContent.Value
    End Sub
    ''' <summary>
    ''' Passes the record with index 0 to the base page's privilege check.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(0, Me.oCRMByMail)
    End Sub
End Class
