' Turns the fees of one reconciliation statement, passed as ChkID, into a single invoice.
' Page_Load reads the statement ID and credit/debit type on every request and rebuilds the fee ID
' list, so the save handler can rely on them. On the first request it also fills the customer,
' settlement object and note from the statement and sets form defaults. The save click checks the
' fees, builds the invoice from the form, saves it, then links the fees to it. lOK starts at -1
' and is set to 0 or 1 as steps fail or succeed.
Imports AWFinMain
Imports AWFMSMain
Imports AWFMSMainBase
Imports AWWebSvrCtl.CustomControls
Imports AWFinance
Imports AWSysBase
Public Class SvcInvoiceinfoChkAcc
    Inherits AWWebSvrCtl.SysPageBase
    Public oInvo As New Tatium.AWFinMain.SvcInvoice
    Public oHBL As New AWFMSMain.SvcCBPartBill
    Public lChkAccID As Integer
    Public lCDType As Integer
    ''' <summary>
    ''' Page fields are not kept across postbacks, so this list is rebuilt in Page_Load before
    ''' BtnSave_ServerClick uses it.
    ''' </summary>
    Public strFeeIDs As String
    Public lOK As Integer = -1
    Public strName As String = ""
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lCDType = G_objService.SB_MyVal(Request("CreditDebitType"))
        '提单-----0  委托单------1
        lChkAccID = G_objService.SB_MyVal(Request("ChkID"))
        ' With no statement ID, or a value of 0, the fee list stays unset.
        If lChkAccID > 0 Then
            strFeeIDs = Tatium.AWFinMain.SvcInvoice.GetGetFeeIDsByChkID(G_objService, lChkAccID)
        End If

        ' Fills the form only on the first request, so the user's edits survive a postback.
        If Not Page.IsPostBack Then
            If lChkAccID > 0 Then
                Dim oSet As New Tatium.AWFinMain.SvcCheckNote
                oSet.SetService(G_objService)

                If oSet.LoadFromDB(Val(lChkAccID)) = True Then
                    mtAccountObjectNo.Value = oSet.CheckObjectNo
                    mtoverobject.Value = oSet.CheckObjectNo
                    txtInvoiceNote.Value = oSet.CheckNote
                    ' A missing customer or an unfinished statement only raises an alert and sets
                    ' lOK to 0; the form still loads.
                    If oSet.CheckObjectNo = "" Then
                        Response.Write("<script>alert('无有效客户，不可进行开票动作');</script>")
                        lOK = 0
                    End If
                    If oSet.FinishFlag = 0 Then
                        Response.Write("<script>alert('未完成，请先完成后在进行合并开票');</script>")
                        lOK = 0
                    End If
                End If
            Else
                Response.Write("<script>alert('请先添加对账单');</script>")
                lOK = 1
            End If
            mtKPDepartmentNo.Value = G_objService.LG_GetParaStr(100)
            ctFeeName.Value = 4
            ctInvoiceType.Value = 1
            nmUSDExchangeRate.Value = 1.0
            oInvo.InvoiceType = 1
        Else
        End If

        ' Set on every request, not only the first.
        ctTaxRate.AttEvents = "onchange|onChangeTax()"
        mtAccountObjectNo.SelPara = "AccountObjectNo"
        mtoverobject.SelPara = "overobject"
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oHBL.SetService(G_objService)
        oInvo.SetService(G_objService)
        ' Checks the fees before anything is written; on failure nothing is saved.
        If oInvo.ChkFeeToInvo(strFeeIDs, ctInvoiceType.Value, ctCurrencyType.Value, nmUSDExchangeRate.Value) = False Then
            m_strErrorMsg = oInvo.ErrorMessage
            lOK = 0
            Exit Sub
        End If
        ' Clears the object first, because the fee check above ran on this same object.
        oInvo.ClearData()
        oInvo.ObjStatus = 0
        oInvo.InvoiceCode = oInvo.FlowNo()
        oInvo.HBillID = -1
        oInvo.InnerType = 2
        oInvo.CreditDebitType = lCDType
        oInvo.TaxRate = ctTaxRate.Value
        oInvo.InvoiceType = ctInvoiceType.Value
        oInvo.AccountObjectNo = mtAccountObjectNo.Value
        oInvo.OverObject = mtoverobject.Value
        oInvo.USDExchangeRate = nmUSDExchangeRate.Value
        oInvo.InvoiceNote = txtInvoiceNote.Value
        oInvo.ObjectName = oInvo.GetMTObjectName(oInvo.OverObject)
        oInvo.CurrencyType = ctCurrencyType.Value
        oInvo.DepartmentNo = G_objService.LG_GetParaStr(100)
        oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
        oInvo.MakingDate = Now()
        oInvo.LatestDate = Now()
        oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
        oInvo.KPDepartmentNo = mtKPDepartmentNo.Value

        ' Reloads the statement because values read at first load were not kept. If the load
        ' fails, these fields keep their cleared values.
        Dim oSet As New Tatium.AWFinMain.SvcCheckNote()
        oSet.SetService(G_objService)
        If oSet.LoadFromDB(Val(lChkAccID)) = True Then
            oInvo.ChkNoteFlowCode = oSet.CheckNoteFlowCode
            oInvo.ISTMSFlag = oSet.ISTMSFlag
            oInvo.ISWMSFlag = oSet.ISWMSFlag
            oInvo.ISFMSFlag = oSet.ISFMSFlag
        End If
        If oInvo.SaveToDB() = True Then
            ' Needs the InvoiceID produced by the save above. If linking fails, the saved invoice
            ' row stays in place.
            If oInvo.MakInvoiceNew(strFeeIDs, oInvo.InvoiceID, lCDType) = True Then
                lOK = 1
                ' Runs only once the fees are linked to the saved invoice.
                oInvo.ChangeAppFlag(oInvo.InvoiceID, 1)
            Else
                m_strErrorMsg = oInvo.ErrorMessage
                lOK = 0
            End If
        End If
    End Sub
End Class
