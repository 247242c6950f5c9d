' Creates one invoice from the open receivable fees of a set of house bills or of one statement.
' On every request Page_Load works out the fee total and its fee object and keeps the object
' number in m_strFeeObjNo. On the first request it also seeds the form and a one-line grid holding
' that total. On save, SaveFeeToDB checks that the rounded grid lines add up to the rounded total,
' writes the invoice header, links the fee rows through MakInvoiceNew, then writes one line record
' per non-zero grid row.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Tatium.AWFinMain
Imports AWFMSMain
Imports System.Drawing.Color
Partial Public Class SvcJobInvoRec
    Inherits AWWebSvrCtl.SysPageBase

    Public strKeyIDs As String

    Public lCurrType As Integer
    Public cExchangeRate As Decimal
    Public lTotalFeeAmount As Decimal
    Public lCheckID As Integer


    ''' <summary>
    ''' -1 before any outcome, 0 when nothing is open to invoice on first load, and 1 after a save
    ''' click.
    ''' </summary>
    Public lOK As Integer = -1
    Public oInvoice As New SvcInvoice
    Public oHBL As New SvcCBPartBill

    Public strName As String = ""
    Public lRulNo As Integer

    Public Sub New()
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    ''' <summary>
    ''' Opened for house bills (MainKeys) or a statement (CheckID) in a currency (CurrencyType,
    ''' USDExchangeRate): the open receivable total and its customer; the grid holds the lines the
    ''' invoice prints, at first one line of the whole total.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        strKeyIDs = SvcInvoice.IDList(Request("MainKeys"))
        lCheckID = g_objService.SB_MyVal(Request("CheckID"))
        lCurrType = g_objService.SB_MyVal(Request("CurrencyType"))
        ' A missing rate, or one of zero or less, becomes 1.
        cExchangeRate = If(g_objService.SB_MyVal(Request("USDExchangeRate")) > 0, g_objService.SB_MyVal(Request("USDExchangeRate")), 1)
        lRulNo = g_objService.SB_MyVal(Request("InvoRullNo"))
        Dim strObjNo As String = ""
        ' A statement ID takes precedence; the house bill list and currency select the fees only
        ' when no CheckID is given.
        If lCheckID > 0 Then
            lTotalFeeAmount = GetTotalFeebyChkID(lCheckID, strObjNo)
        Else
            lTotalFeeAmount = GetTotalFee(strKeyIDs, lCurrType, strObjNo)
        End If
        ' Set on postbacks too, because SaveFeeToDB filters the fee rows by this object number and
        ' a page field is not kept between requests.
        m_strFeeObjNo = strObjNo
        oInvoice.SetService(g_objService)
        strName = oInvoice.GetMTObjectName(strObjNo)
        If Not Page.IsPostBack Then
            If lTotalFeeAmount = 0 Then
                m_strErrorMsg = "没有可开票的费用！"
                lOK = 0
            End If
            mtoverobject.Value = strObjNo
            txtobjectname.Value = strName
            mtKPDepartmentNo.Value = g_objService.LG_GetParaStr(100)
            ctInvoiceType.Value = 1
            ctFeeName.Value = 4
            nmSmallNum.Value = 2
            ' The grid starts with one row carrying the whole total as one unit at that price, so
            ' saving it unchanged passes the amount check.
            CtlGridEdit1.NewRowCount = 3
            CtlGridEdit1.AddRow()
            CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("Unit")) = 1
            CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("UnitPrice")) = lTotalFeeAmount
            CtlGridEdit1.CellData(0, CtlGridEdit1.CvtColNameToIdx("FeeAmount")) = lTotalFeeAmount
        End If
    End Sub

    Private m_strFeeObjNo As String = ""

    ''' <summary>
    ''' One invoice of the open fees: its lines (the grid's rows with an amount) must add up to the
    ''' fees' total, rounded to the decimals chosen (nmSmallNum).
    ''' </summary>
    Private Sub SaveFeeToDB()
        ' Selects the uninvoiced accounts (InvoID<0) with the same filters the totals use, giving
        ' the fee row IDs to link to the new invoice.
        Dim strSQL As String = "Select SvcOrderFee.OrderFeeID From SvcOrderFee Inner Join SvcAccount On SvcOrderFee.AccountID=SvcAccount.AccountID"
        If lCheckID > 0 Then
            strSQL &= " Inner Join SvcCheckNoteDetail On SvcCheckNoteDetail.AccountID=SvcAccount.AccountID Where SvcAccount.InvoID<0 And SvcCheckNoteDetail.CheckNoteID=" & lCheckID
        Else
            ' An empty key list becomes -1, so the IN clause is still valid and matches no bill.
            strSQL &= " Where SvcAccount.InvoID<0 And SvcAccount.CreditDebitType=1 And SvcAccount.AccountType=0 And SvcAccount.InnerFeeType=0 And SvcAccount.CurrencyType=" & lCurrType &
                " And SvcAccount.HBillID In (" & If(strKeyIDs = "", "-1", strKeyIDs) & ")"
        End If
        ' The fee object is passed as a parameter, and Coalesce lets a null FeeObjectNo match an
        ' empty m_strFeeObjNo; the IDs come back as a comma list such as 101,102.
        Dim strFeeIDs As String = String.Join(",", g_objService.DB_CmdTable(strSQL & " And Coalesce(SvcAccount.FeeObjectNo,'')=?", m_strFeeObjNo).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        Dim lDigits As Integer = Math.Max(0, CInt(nmSmallNum.Value))
        Dim lAmountCol As Integer = CtlGridEdit1.CvtColNameToIdx("FeeAmount")
        Dim cLines As Decimal = 0
        ' Each row is rounded before it is added. With 2 decimals and a total of 100.00, rows of
        ' 33.333, 33.333 and 33.334 each become 33.33 and sum to 99.99, so the save is refused.
        For r As Integer = 0 To CtlGridEdit1.Rows - 1
            cLines += Math.Round(CDec(CtlGridEdit1.CellData(r, lAmountCol)), lDigits)
        Next
        ' Nothing is written when no fee rows are left to link.
        If strFeeIDs = "" Then
            m_strErrorMsg = "没有可开票的费用！"
            Exit Sub
        End If
        If cLines <> Math.Round(lTotalFeeAmount, lDigits) Then
            m_strErrorMsg = "开票明细金额合计(" & cLines & ")与费用合计(" & Math.Round(lTotalFeeAmount, lDigits) & ")不符！"
            Exit Sub
        End If
        oInvoice.ClearData()
        oInvoice.InvoiceCode = oInvoice.FlowNo()
        ' The header takes the first house bill ID in the list, or 0 when the list is empty, as
        ' for a statement opened only by CheckID.
        oInvoice.HBillID = CInt(Val(Split(strKeyIDs & ",", ",")(0)))
        oInvoice.InnerType = 1
        oInvoice.CreditDebitType = 1
        oInvoice.TaxRate = ctTaxRate.Value
        oInvoice.InvoiceType = ctInvoiceType.Value
        oInvoice.AccountObjectNo = mtoverobject.Value
        oInvoice.OverObject = mtoverobject.Value
        oInvoice.ObjectName = txtobjectname.Value
        oInvoice.CurrencyType = lCurrType
        oInvoice.USDExchangeRate = cExchangeRate
        oInvoice.DepartmentNo = g_objService.LG_GetParaStr(100)
        oInvoice.KPDepartmentNo = mtKPDepartmentNo.Value
        oInvoice.MakingPersonNo = g_objService.LG_GetParaStr(101)
        oInvoice.MakingDate = Now
        oInvoice.LatestPersonNo = g_objService.LG_GetParaStr(101)
        oInvoice.LatestDate = Now
        ' OrElse stops at a failed header save, so fees are linked only to an invoice that was
        ' written.
        If Not oInvoice.SaveToDB() OrElse Not oInvoice.MakInvoiceNew(strFeeIDs, oInvoice.InvoiceID, 1) Then
            m_strErrorMsg = oInvoice.ErrorMessage
            Exit Sub
        End If
        Dim oLine As New SvcInvoiceFee
        oLine.SetService(g_objService)
        For r As Integer = 0 To CtlGridEdit1.Rows - 1
            ' Zero-amount rows are skipped; they added nothing to the checked sum.
            If CtlGridEdit1.CellData(r, lAmountCol) = 0 Then Continue For
            ' One SvcInvoiceFee object serves every row and is cleared before each one.
            oLine.ClearData()
            oLine.InvoiceID = oInvoice.InvoiceID
            oLine.FeeNote = CtlGridEdit1.CellData(r, CtlGridEdit1.CvtColNameToIdx("FeeNote"))
            oLine.UnitTypeName = CtlGridEdit1.CellData(r, CtlGridEdit1.CvtColNameToIdx("UnitTypeName"))
            oLine.Unit = CtlGridEdit1.CellData(r, CtlGridEdit1.CvtColNameToIdx("Unit"))
            oLine.UnitPrice = CtlGridEdit1.CellData(r, CtlGridEdit1.CvtColNameToIdx("UnitPrice"))
            ' Rounded to the same digits as the check, so the saved lines add up to the checked
            ' total.
            oLine.FeeAmount = Math.Round(CDec(CtlGridEdit1.CellData(r, lAmountCol)), lDigits)
            oLine.SaveToDB()
        Next
        m_strErrorMsg = "生成成功！发票流水号为(" & oInvoice.InvoiceCode & ")"
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        SaveFeeToDB()

        ' Set after every save click; whether the invoice was made shows only in m_strErrorMsg.
        lOK = 1
    End Sub

    Private Function GetTotalFee(ByVal strKeyIDs As String, ByVal lCurrType As Integer, ByRef strObjNo As String) As Decimal

        Dim dtFee As DataTable
        Dim drFee As DataRow
        Dim strValue As String
        Dim strSafeIDs As String = ""
        Dim lKeyID As Long

        ' Keeps only entries that parse as whole numbers, so " 12, x,7" becomes 12,7 before the
        ' list is placed in the SQL text.
        For Each strKeyID As String In Split(strKeyIDs & "", ",")
            If Long.TryParse(Trim(strKeyID), lKeyID) Then
                If strSafeIDs <> "" Then strSafeIDs = strSafeIDs & ","
                strSafeIDs = strSafeIDs & CStr(lKeyID)
            End If
        Next

        GetTotalFee = 0
        strValue = "Select isnull(sum(TotalFeeAmount),0) as SumTotalFe,SvcAccount.FeeObjectNo "
        strValue = strValue + " from SvcAccount "
        strValue = strValue + " inner join SvcHBill on  SvcAccount.HBillID =SvcHBill.HBillID "


        ' These filters sit in the join's ON clause; with an inner join they limit rows just as a
        ' WHERE would.
        strValue = strValue + " And  InvoID<0 and CreditDebitType=1  and SvcAccount.AccountType=0 and SvcAccount.InnerFeeType=0 and CurrencyType = " & CStr(lCurrType)
        strValue = strValue + " And SvcHBill.HBillID in(" & strSafeIDs & ")"

        ' Grouped by fee object, but only the first row is read, so the total and object number
        ' belong to a single fee object.
        strValue = strValue + " group by SvcAccount.FeeObjectNo "

        dtFee = g_objService.DB_ExecSelectSQLTable(strValue, False)
        If Not dtFee Is Nothing Then
            If dtFee.Rows.Count > 0 Then
                drFee = dtFee.Rows(0)
                GetTotalFee = g_objService.SB_MyVal(drFee.Item("SumTotalFe"))
                strObjNo = g_objService.SB_MyTrim(drFee.Item("FeeObjectNo"))
            End If
        End If

    End Function

    Private Function GetTotalFeebyChkID(ByVal lChkID As Integer, ByRef strObjNo As String) As Decimal

        Dim dtFee As DataTable
        Dim drFee As DataRow
        Dim strValue As String = ""

        ' Totals the uninvoiced accounts on one statement, with no currency or account type
        ' filter, grouped by fee object as in GetTotalFee.
        GetTotalFeebyChkID = 0
        strValue = "select isnull(sum(TotalFeeAmount),0) as SumTotalFe,SvcAccount.FeeObjectNo"
        strValue = strValue + " from SvcCheckNoteDetail     "
        strValue = strValue + " inner join SvcAccount on SvcCheckNoteDetail.accountID = svcaccount.accountID "
        strValue = strValue + " inner join SvcHBill on  SvcAccount.HBillID =SvcHBill.HBillID "
        strValue = strValue + " And  InvoID<0 "
        strValue = strValue + " inner JOIN SVCCHECKNOTE  ON SVCCHECKNOTE.CHECKNOTEID=SVCCHECKNOTEDETAIL.CHECKNOTEID "
        strValue = strValue + " and SVCCHECKNOTE.CheckNoteID =" & CStr(lChkID)
        strValue = strValue + " group by SvcAccount.FeeObjectNo"

        dtFee = g_objService.DB_ExecSelectSQLTable(strValue, False)
        ' With no table or no row, the total stays 0 and strObjNo is left unchanged.
        If Not dtFee Is Nothing Then
            If dtFee.Rows.Count > 0 Then
                drFee = dtFee.Rows(0)
                GetTotalFeebyChkID = g_objService.SB_MyVal(drFee.Item("SumTotalFe"))
                strObjNo = g_objService.SB_MyTrim(drFee.Item("FeeObjectNo"))
            End If
        End If

    End Function

End Class
