' Merges several check notes into one invoice. Page_Load reads the comma-separated note IDs and
' the credit/debit type from the request, keeps only numeric IDs, loads the notes and checks each
' one. Any failed check writes an alert script and sets lOK to 0. Load also gathers module flags
' and joined flow codes, and takes the type and account object from the first row.
' BtnSave_ServerClick runs after Load on the same postback: it stops when lOK is 0, otherwise
' fills oInvo from the form and the gathered values, saves it, then attaches the notes' fee IDs.
Imports Tatium.AWFinMain
Public Class SvcMergeInvChkAcc
    Inherits AWWebSvrCtl.SysPageBase
    Public oInvo As New SvcInvoice
    Public oHBL As New AWFMSMain.SvcCBPartBill
    Public strChkAccID As String
    Public lCDType As Integer
    Public strFeeIDs As String
    ''' <summary>
    ''' -1 means the checks passed, 0 blocks saving, and 1 is set after a successful save.
    ''' </summary>
    Public lOK As Integer = -1
    Public strName As String = ""
    Public lTMSFlag, lWMSFlag, lFMSFlag As Integer

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lCDType = G_objService.SB_MyVal(Request("CreditDebitType"))
        strChkAccID = G_objService.SB_MyTrim(Request("ChkID"))

        '只保留数字ID，防止拼入SQL
        If strChkAccID IsNot Nothing Then
            Dim strIDs As String = ""
            ' Parts that do not parse as Long are dropped, e.g. "12, x,34" becomes "12,34".
            For Each strID As String In strChkAccID.Split(","c)
                Dim lID As Long
                If Long.TryParse(Trim(strID), lID) Then
                    If strIDs <> "" Then strIDs = strIDs & ","
                    strIDs = strIDs & lID.ToString
                End If
            Next
            strChkAccID = strIDs
        End If

        Dim strsql As String = " select  * from SvcCheckNote where CheckNoteID in(" + strChkAccID + ")"
        Dim dt As DataTable
        Dim l As Integer
        dt = G_objService.DB_ExecSelectSQLTable(strsql, False) ' strsql里select所有字段
        If dt IsNot Nothing Then
            If dt.Rows.Count > 0 Then
                l = dt.Rows.Count - 1
                For i As Integer = 0 To l
                    ' An unfinished note exits at once, so later rows, the first-row fields and
                    ' the control setup below are skipped.
                    If Val(dt.Rows(i).Item("FinishFlag").ToString) = 0 Then
                        Response.Write("<script>alert('对账单：" + dt.Rows(i).Item("CheckNoteFlowCode").ToString + "完成标志为N，请先完成后在进行合并开票');</script>")
                        lOK = 0
                        Exit Sub
                    End If
                    ' Unlike the finish check, this does not exit: the loop goes on and lOK = 0
                    ' still blocks saving. A customer mismatch raises both this alert and the one
                    ' below.
                    If dt.Rows(i).Item("CheckObjectNo").ToString = "" Or (i > 0 AndAlso dt.Rows(i).Item("CheckObjectNo").ToString <> dt.Rows(i - 1).Item("CheckObjectNo").ToString) Then
                        Response.Write("<script>alert('对账单：" + dt.Rows(i).Item("CheckNoteFlowCode").ToString + "无有效客户，不可进行开票动作');</script>")
                        lOK = 0
                    End If
                    If i > 0 Then
                        If dt.Rows(i).Item("CheckObjectNo").ToString <> dt.Rows(i - 1).Item("CheckObjectNo").ToString Then
                            Response.Write("<script>alert('选择对账客户不一致，不可进行开票动作');</script>")
                            lOK = 0
                        End If
                    End If
                    ' Each flag becomes 1 if any selected note has it set, and it never goes back
                    ' to 0.
                    If Val(dt.Rows(i).Item("isTMSFlag").ToString) = 1 And lTMSFlag = 0 Then
                        lTMSFlag = 1
                    End If
                    If Val(dt.Rows(i).Item("isWMSFlag").ToString) = 1 And lWMSFlag = 0 Then
                        lWMSFlag = 1
                    End If
                    If Val(dt.Rows(i).Item("isFMSFlag").ToString) = 1 And lFMSFlag = 0 Then
                        lFMSFlag = 1
                    End If
                    ' Flow codes are joined with no separator, e.g. "A1" and "B2" give "A1B2",
                    ' later stored as ChkNoteFlowCode.
                    strName = strName + dt.Rows(i).Item("CheckNoteFlowCode").ToString
                Next
                ' The first note's ChkCdtDbtType replaces the CreditDebitType read from the
                ' request.
                lCDType = Val(dt.Rows(0).Item("ChkCdtDbtType").ToString)
                ' Both the account object and the over-object come from the first row. The loop
                ' has already compared each row with the one before it.
                mtAccountObjectNo.Value = dt.Rows(0).Item("CheckObjectNo").ToString
                mtoverobject.Value = dt.Rows(0).Item("CheckObjectNo").ToString
            Else
                Response.Write("<script>alert('未查到对账单，无数据！');</script>")
                lOK = 0
                Exit Sub
            End If
        Else
            Response.Write("<script>alert('未查到对账单，请联系管理员');</script>")
            lOK = 0
            Exit Sub
        End If

        '根据是否postback标志判断是否第一次进入本页面
        If Not IsPostBack Then '第一次进入本页面初始化对象属性及数据初始化
            mtKPDepartmentNo.Value = G_objService.LG_GetParaStr(100)
            ctFeeName.Value = 4
            ctInvoiceType.Value = 1
            nmUSDExchangeRate.Value = 1
        Else
        End If
        ctTaxRate.AttEvents = "onchange|onChangeTax()"
        mtAccountObjectNo.SelPara = "AccountObjectNo"
        mtoverobject.SelPara = "overobject"
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' Load has already re-run the checks on this postback, so lOK reflects the current
        ' selection.
        If lOK = 0 Then Exit Sub
        oHBL.SetService(G_objService)
        oInvo.SetService(G_objService)
        oInvo.ClearData(False)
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
        ' OverObject must already be set, since the name lookup reads it.
        oInvo.ObjectName = oInvo.GetMTObjectName(oInvo.OverObject)
        oInvo.CurrencyType = ctCurrencyType.Value
        oInvo.DepartmentNo = G_objService.LG_GetParaStr(100)
        oInvo.MakingPersonNo = G_objService.LG_GetParaStr(101)
        oInvo.MakingDate = Now
        oInvo.LatestDate = Now
        oInvo.LatestPersonNo = G_objService.LG_GetParaStr(101)
        oInvo.KPDepartmentNo = mtKPDepartmentNo.Value
        oInvo.ChkNoteFlowCode = strName
        oInvo.ISFMSFlag = lFMSFlag
        oInvo.ISTMSFlag = lTMSFlag
        oInvo.ISWMSFlag = lWMSFlag
        strFeeIDs = ""
        ' An empty result is treated as a failed fee lookup, and no invoice is saved.
        strFeeIDs = SvcInvoice.GetChkBreakFeeIDs(G_objService, strChkAccID, -1)
        If strFeeIDs <> "" Then
            ' MakInvoiceNew uses oInvo.InvoiceID, so it must run after SaveToDB. If either call
            ' returns False, no message is shown and lOK stays -1.
            If oInvo.SaveToDB() Then
                If oInvo.MakInvoiceNew(strFeeIDs, oInvo.InvoiceID, lCDType) Then
                    Response.Write("<script>alert('新增成功！');window.open('../BMS/BMSInvoiceRec.aspx?Mainkey=" & oInvo.InvoiceID & "','newwindow');</script>")
                    lOK = 1
                End If
            End If
        Else
            Response.Write("<script>alert('费用查询有误，请检查！');</script>")
            lOK = 0
        End If
    End Sub

End Class
