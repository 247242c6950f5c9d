Imports AWWebSvrCtl.CustomControls
Imports System.Data

''' <summary>
''' All report logic runs in Page_Load. The only state kept between its steps is the caption string,
''' which is built before the postback branch and assigned after it.
''' </summary>
Public Class CRMCustomerAging
	Inherits AWWebSvrCtl.SysPageBase

	''' <summary>
	''' Comma-separated column headers, each followed by a bracketed suffix that is passed unchanged
	''' to the list view. The field is rebuilt on every load, so no value carries over from one
	''' request to the next.
	''' </summary>
	Dim strCaption As String
	Protected JsonString As String = ""
	''' <summary>
	''' The handler has three stages: read the request parameters, build the captions, and, only on
	''' a postback, build and run the aging query and add a totals row. The caption assignment at
	''' the end runs on both paths.
	''' </summary>
	Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
		' Extra SQL text from the query string, after SB_CheckAttSQL has processed it. It is
		' pasted directly after the fixed WHERE conditions, and later grows as the non-aggregate
		' query-control conditions are appended to it. A non-empty value must therefore begin with
		' a connector such as "And".
		Dim strAttSQL As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
		' The QueryIndex parameter goes through SB_MyVal and is then converted with CInt. Only a
		' positive result replaces the query control's index, so a missing, zero or negative value
		' leaves the control's own setting in place.
		Dim iQueryIdx As Integer = CInt(G_objService.SB_MyVal(Request.QueryString("QueryIndex")))
		If iQueryIdx > 0 Then CtlQuery1.QryIdx = iQueryIdx

		' A fixed setting on the list view control, assigned on every request before any data is
		' bound.
		CtlListViewMy1.DoNewUpdate = 936

		' There are exactly 32 captions: five descriptive columns, four amount columns, the
		' not-yet-due amount and its percentage, then seven buckets with three entries each
		' (amount, percentage, days). The SELECT list returns 32 columns in the same order, so
		' adding, removing or moving a column in either place shifts every header after it.
		strCaption = "公司名称[3500/0]"
		strCaption &= ",账龄方式[1500/0]"
		strCaption &= ",信用账期[1500/0]"
		strCaption &= ",发票抬头[1500/0]"
		strCaption &= ",收付标志[1500/0]"
		strCaption &= ",实际应收付金额[1800/0]"
		strCaption &= ",本币金额[1800/0]"
		strCaption &= ",银行单可用金额[1800/0]"
		strCaption &= ",银行单已用金额[1800/0]"
		strCaption &= ",无账龄金额[1800/0]"
		strCaption &= ",无账龄占比%[1800/0]"
		strCaption &= ",账龄<=30天金额[1800/0]"
		strCaption &= ",账龄<=30天占比%[1800/0]"
		strCaption &= ",<=30账龄天数[1800/0]"
		strCaption &= ",账龄30-60天金额[1800/0]"
		strCaption &= ",账龄30-60天占比%[1800/0]"
		strCaption &= ",30-60账龄天数[1800/0]"
		strCaption &= ",账龄60-90天金额[1800/0]"
		strCaption &= ",账龄60-90天占比%[1800/0]"
		strCaption &= ",60-90账龄天数[1800/0]"
		strCaption &= ",账龄90-120天金额[1800/0]"
		strCaption &= ",账龄90-120天占比%[1800/0]"
		strCaption &= ",90-120账龄天数[1800/0]"
		strCaption &= ",账龄120-150天金额[1800/0]"
		strCaption &= ",账龄120-150天占比%[1800/0]"
		strCaption &= ",120-150账龄天数[1800/0]"
		strCaption &= ",账龄150-180天金额[1800/0]"
		strCaption &= ",账龄150-180天占比%[1800/0]"
		strCaption &= ",150-180账龄天数[1800/0]"
		strCaption &= ",账龄>180天金额[1800/0]"
		strCaption &= ",账龄>180天占比%[1800/0]"
		strCaption &= ",>180账龄天数[1800/0]"
        ' On the first GET nothing is queried and the list view is only switched off. The report
        ' is produced only after the user posts back, usually from the query control.
        If IsPostBack = False Then
            CtlListViewMy1.Running = False
        Else
            ' StrOther collects the conditions that must go into the HAVING clause. strAttSQL
            ' collects the row-level conditions that go into WHERE.
            Dim StrOther As String = ""
            ' The query control's SQL is split on "And", and each piece is handled on its own. A
            ' piece that is empty after trimming is skipped, so doubled or trailing connectors add
            ' nothing.
            Dim iCount As Integer = G_objService.SB_SeperateGetCount(Me.CtlQuery1.GetQrySQL, "And")
            For ii As Integer = 1 To iCount
                Dim strQrySQL As String = G_objService.SB_MyTrim(G_objService.SB_SeperateGetItem(Me.CtlQuery1.GetQrySQL, ii, "And"))
                If strQrySQL.Length > 0 Then
                    ' Only a condition that begins with exactly this text (IndexOf = 0) tests the
                    ' aggregated balance, so it cannot go in WHERE and is sent to HAVING instead.
                    ' For example, a piece such as the expression followed by "> 1000" goes to
                    ' HAVING, and anything else goes to WHERE. The text must match the query
                    ' control's generated expression character for character, spacing included.
                    If strQrySQL.IndexOf("CONVERT(decimal(18, 2),SUM(ISNULL(SvcAccount.TotalFeeAmount,0)-ISNULL(SvcAccount.OverFeeAmount,0)))") = 0 Then
                        StrOther &= vbCrLf & "And " & strQrySQL
                    Else
                        ' Row-level conditions are joined with " And " even when strAttSQL is
                        ' empty. The fixed WHERE clause already ends with a condition, so the
                        ' leading connector still gives valid SQL.
                        strAttSQL = strAttSQL & vbCrLf & " And " & strQrySQL
                    End If

                End If
            Next
            Dim dtTable As New DataTable
            Dim strSQL As String = ""
            strSQL = ""
            ' The SELECT list returns 32 columns in caption order: 0 company name, 1 PaymentType
            ' label, 2 credit period, 3 invoice object name, 4 credit/debit label, 5 to 8 amounts,
            ' 9 and 10 not-yet-due amount and percentage, then amount, percentage and days for
            ' each bucket at 11, 14, 17, 20, 23, 26 and 29. The totals code below reads these
            ' positions by number.
            strSQL &= vbCrLf & "Select"
            strSQL &= vbCrLf & "	 CRMBase.CRMBaseNameC	"
            strSQL &= vbCrLf & "	 ,SysConst.Language0	"
            strSQL &= vbCrLf & "	 ,CRMBase.CreditPeriod	"
            strSQL &= vbCrLf & "	 ,SvcInvoice.ObjectName"
            strSQL &= vbCrLf & "	 ,AccountConst.Language0"
            ' Column 5 is the group's open balance (TotalFeeAmount minus OverFeeAmount) minus the
            ' bank amount computed by the same subquery as column 7. For example, an open balance
            ' of 1000 with 300 of bank amount gives 700. The subquery matches FinBankCash by
            ' object name and credit/debit type, which are both GROUP BY columns, so it is
            ' evaluated once per result group, not once per invoice.
            strSQL &= vbCrLf & "	 ,CONVERT(decimal(18, 2),SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))-isnull((select sum(FinBankCash.BankAmount-FinBankCash.OverFeeAmount) BankAmount from FinBankCash where  CdtDbtObjectName =  SvcInvoice.ObjectName And FinBankCash.CdtDbtType =SvcAccount.CreditDebitType),0)"
            strSQL &= vbCrLf & "	 ,CONVERT(decimal(18, 2),SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))"
            ' Column 7 sums BankAmount minus OverFeeAmount from FinBankCash for the same object
            ' name and credit/debit type. ISNULL turns "no bank rows" into 0, so columns 5 and 7
            ' are never NULL.
            strSQL &= vbCrLf & "	 ,isnull((select sum(FinBankCash.BankAmount-FinBankCash.OverFeeAmount) BankAmount from FinBankCash where  CdtDbtObjectName =  SvcInvoice.ObjectName And FinBankCash.CdtDbtType =SvcAccount.CreditDebitType),0)"
            ' Column 8 sums only FinBankCash.OverFeeAmount for the same object name and
            ' credit/debit type, with 0 when there are no matching rows.
            strSQL &= vbCrLf & "	 ,isnull((select sum( FinBankCash.OverFeeAmount) BankAmount from FinBankCash where  CdtDbtObjectName =  SvcInvoice.ObjectName And FinBankCash.CdtDbtType =SvcAccount.CreditDebitType),0)"

            ' The inner CASE is the due date, repeated in every bucket below. PaymentType 1 gives
            ' the last day of the invoice month: integer -1 as a datetime is the day before the
            ' base date, and adding the month count to it lands on a month end. PaymentType 3 uses
            ' integer 30, the last day of the base month, and so lands on the last day of the
            ' month after the invoice. PaymentType 2 is the invoice date plus CreditPeriod days.
            ' Any other PaymentType gives NULL. This column sums lines whose due date is today or
            ' later (datediff ≤ 0).
            strSQL &= vbCrLf & "	,CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=0 Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)) '无账龄'"
            ' Each percentage is the bucket sum divided by the group's total open balance, times
            ' 100, rounded to decimal(18,2) and returned as text with "%" appended. The HAVING
            ' clause keeps that total non-zero, so the division always has a non-zero divisor.
            ' Because these columns are strings, the totals loop skips them.
            strSQL &= vbCrLf & "	,CONVERT(varchar(100),convert(decimal(18, 2),(SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=0 Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)/SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))*100))+'%'  '无账龄%'"

            strSQL &= vbCrLf & ""
            ' Each bucket covers the days past due in a half-open range: here greater than 0 and
            ' at most 30. Lines from one invoice due 45 days ago fall only in the 30-60 bucket.
            ' When PaymentType gives a NULL due date, every bucket test is unknown, so that amount
            ' counts in column 6 but in no bucket.
            strSQL &= vbCrLf & "	,CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=30  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>0  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)) '账龄<=30天'"
            strSQL &= vbCrLf & "	,CONVERT(varchar(100),convert(decimal(18, 2),(SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=30 And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>0 Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)/SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))*100))+'%' '账龄<=30天%'"
            ' The days column is filled only when the bucket sum is positive. A bucket with a zero
            ' or net negative sum shows 0.
            strSQL &= vbCrLf & "    ,Case when CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=30  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>0  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end))>0 then "
            ' For rows inside the bucket, the days are counted from SvcInvoice.InvoiceDate, not
            ' from the due date. Rows outside the bucket use GETDATE() and count as 0, so MAX
            ' returns the age of the oldest invoice in the bucket. For example, invoices 50 and 70
            ' days old in this bucket give 70.
            strSQL &= vbCrLf & "    max(datediff(day,(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=30  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>0  Then SvcInvoice.InvoiceDate Else GETDATE() end),GETDATE())) Else 0 End '<=30账龄天数'"
            strSQL &= vbCrLf & ""
            ' The same pattern continues for 30-60, 60-90, 90-120, 120-150 and 150-180 days. Only
            ' the two limits change between the amount, percentage and days expressions, and each
            ' bucket's lower limit must equal the previous bucket's upper limit so that no day is
            ' counted twice or missed.
            strSQL &= vbCrLf & "	,CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=60  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>30  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)) '账龄30-60天'"
            strSQL &= vbCrLf & "	,CONVERT(varchar(100),convert(decimal(18, 2),(SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=60 And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>30 Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)/SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))*100))+'%' '账龄30-60天%'"

            strSQL &= vbCrLf & "    ,Case when CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=60  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>30  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end))>0 then "
            strSQL &= vbCrLf & "    max(datediff(day,(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=60  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>30  Then SvcInvoice.InvoiceDate Else GETDATE() end),GETDATE())) Else 0 End '30-60账龄天数'"
            strSQL &= vbCrLf & "	"
            strSQL &= vbCrLf & "	,CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=90  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>60  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)) '账龄60-90天'"
            strSQL &= vbCrLf & "	,CONVERT(varchar(100),convert(decimal(18, 2),(SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=90 And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>60 Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)/SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))*100))+'%' '账龄60-90天%'"
            strSQL &= vbCrLf & "    ,Case when CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=90  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>60  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end))>0 then "
            strSQL &= vbCrLf & "    max(DateDiff(Day, (Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, DateDiff(Month, -1, SvcInvoice.InvoiceDate), -1) When CRMBase.PaymentType = 3 Then dateadd(month, DateDiff(Month, -1, SvcInvoice.InvoiceDate), 30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=90  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 Then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>60  Then SvcInvoice.InvoiceDate Else GETDATE() End),GETDATE())) Else 0 End '60-90账龄天数'"
            strSQL &= vbCrLf & "	"
            strSQL &= vbCrLf & "	,CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=120  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>90  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)) '账龄90-120天'"
            strSQL &= vbCrLf & "	,CONVERT(varchar(100),convert(decimal(18, 2),(SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=120 And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>90 Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)/SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))*100))+'%' '账龄90-120天%'"
            strSQL &= vbCrLf & "    ,Case when CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=120  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>90  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end))>0 then "
            strSQL &= vbCrLf & "    max(DateDiff(Day, (Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, DateDiff(Month, -1, SvcInvoice.InvoiceDate), -1) When CRMBase.PaymentType = 3 Then dateadd(month, DateDiff(Month, -1, SvcInvoice.InvoiceDate), 30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=120  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 Then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>90  Then SvcInvoice.InvoiceDate Else GETDATE() End),GETDATE())) Else 0 End '90-120账龄天数'"
            strSQL &= vbCrLf & "	"
            strSQL &= vbCrLf & "	,CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=150  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>120  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)) '账龄120-150天'"
            strSQL &= vbCrLf & "	,CONVERT(varchar(100),convert(decimal(18, 2),(SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=150 And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>120 Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)/SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))*100))+'%' '账龄120-150天%'"
            strSQL &= vbCrLf & "    ,Case when CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=150  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>120  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end))>0 then "
            strSQL &= vbCrLf & "    max(DateDiff(Day, (Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, DateDiff(Month, -1, SvcInvoice.InvoiceDate), -1) When CRMBase.PaymentType = 3 Then dateadd(month, DateDiff(Month, -1, SvcInvoice.InvoiceDate), 30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=150  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 Then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>120  Then SvcInvoice.InvoiceDate Else GETDATE() End),GETDATE())) Else 0 End '120-150账龄天数'"
            strSQL &= vbCrLf & "	"
            strSQL &= vbCrLf & "	,CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=180  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>150  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)) '账龄150-180天'"
            strSQL &= vbCrLf & "	,CONVERT(varchar(100),convert(decimal(18, 2),(SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=180 And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>150 Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)/SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))*100))+'%' '账龄150-180天%'"
            strSQL &= vbCrLf & "    ,Case when CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=180  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>150  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end))>0 then "
            strSQL &= vbCrLf & "    max(DateDiff(Day, (Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, DateDiff(Month, -1, SvcInvoice.InvoiceDate), -1) When CRMBase.PaymentType = 3 Then dateadd(month, DateDiff(Month, -1, SvcInvoice.InvoiceDate), 30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())<=180  And datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 Then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>150  Then SvcInvoice.InvoiceDate Else GETDATE() End),GETDATE())) Else 0 End '150-180账龄天数'"
            strSQL &= vbCrLf & "	"
            ' The last bucket has no upper limit and takes every line more than 180 days past due.
            ' Together with the not-yet-due column, the buckets cover every line whose due date is
            ' not NULL.
            strSQL &= vbCrLf & "	,CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>180  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)) '账龄>180天'"
            strSQL &= vbCrLf & "	,CONVERT(varchar(100),convert(decimal(18, 2),(SUM(Case When   datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>180 Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end)/SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))*100))+'%' '账龄>180天%'"
            strSQL &= vbCrLf & "    ,Case when CONVERT(decimal(18, 2),SUM(Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 then dateadd(month, datediff(month, -1, SvcInvoice.InvoiceDate),30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>180  Then SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount Else 0 end))>0 then "
            ' The days for the open-ended bucket are computed like the others: MAX of the days
            ' since invoice date over lines more than 180 days past due, and 0 when that bucket's
            ' sum is not positive.
            strSQL &= vbCrLf & "    max(DateDiff(Day, (Case When datediff(day, (Case When CRMBase.PaymentType = 1 Then  dateadd(month, DateDiff(Month, -1, SvcInvoice.InvoiceDate), -1) When  CRMBase.PaymentType = 3 Then dateadd(month, DateDiff(Month, -1, SvcInvoice.InvoiceDate), 30) When CRMBase.PaymentType = 2 Then dateadd(DAY,CRMBase.CreditPeriod,dateadd(month,0,SvcInvoice.InvoiceDate)) End ),GETDATE())>180  Then SvcInvoice.InvoiceDate Else GETDATE() End),GETDATE())) Else 0 End '>180账龄天数'"


            strSQL &= vbCrLf & "    From "
            strSQL &= vbCrLf & "	SvcInvoice "
            ' Invoices are linked to customers by name. Because SvcInvoice.ObjectName equals
            ' CRMBaseNameC through this join, the two always carry the same value within a group.
            strSQL &= vbCrLf & "	Inner Join CRMBase On SvcInvoice.ObjectName=CRMBase.CRMBaseNameC "
            ' Account lines with OverFlag = 1 are excluded in the join itself, so they add nothing
            ' to any sum, bucket or totals row.
            strSQL &= vbCrLf & "	Inner Join SvcAccount On SvcInvoice.InvoiceID = SvcAccount.InvoID "
            strSQL &= vbCrLf & "	And SvcAccount.OverFlag <> 1 "
            ' The ConvertIdx filters sit in the ON clauses, which keeps both lookups as outer
            ' joins. If they were moved to WHERE, a group with no matching label row would
            ' disappear from the report instead of showing a NULL label.
            strSQL &= vbCrLf & "	Left Join SysConst On CRMBase.PaymentType = SysConst.ConstValue "
            strSQL &= vbCrLf & "	And SysConst.ConvertIdx = 911100 "
            strSQL &= vbCrLf & "	Left Join SysConst As AccountConst On SvcAccount.CreditDebitType = AccountConst.ConstValue"
            strSQL &= vbCrLf & "	And AccountConst.ConvertIdx = 7100000"
            strSQL &= vbCrLf & "	"
            strSQL &= vbCrLf & "Where	"
            ' Lines with a zero fee or a zero open balance are dropped. The open-balance test also
            ' drops rows where either amount is NULL, because the comparison is then unknown. That
            ' is why the plain SUMs in the SELECT list agree with the ISNULL sum in HAVING.
            strSQL &= vbCrLf & "	SvcAccount.TotalFeeAmount <> 0 "
            strSQL &= vbCrLf & "	And SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount <> 0   "
            ' Only invoices with FirstSHFlag = 1, a date after 1900-01-01 and a customer with
            ' ValidFlag = 1 are included. The date test keeps invoices without a real date out of
            ' every due-date calculation.
            strSQL &= vbCrLf & "	And SvcInvoice.FirstSHFlag = 1  "
            strSQL &= vbCrLf & "	And SvcInvoice.InvoiceDate >'1900-01-01' "
            strSQL &= vbCrLf & "	And CRMBase.ValidFlag = 1"
            ' The AttSQL text and the row-level query-control conditions are inserted here, after
            ' the fixed conditions and before GROUP BY, so they filter individual invoice lines
            ' before any grouping.
            strSQL &= vbCrLf & "	" & strAttSQL & ""
            strSQL &= vbCrLf & "Group by 	"
            ' Grouping includes CreditDebitType, so one customer can produce several rows, one for
            ' each credit/debit type. The correlated bank subqueries depend on exactly these
            ' grouped columns.
            strSQL &= vbCrLf & "	CRMBase.CRMBaseNameC,SysConst.Language0,CRMBase.CreditPeriod,SvcInvoice.ObjectName,SvcAccount.CreditDebitType,AccountConst.Language0"
            ' Groups whose open balance nets to zero are removed. This also keeps every percentage
            ' column from dividing by zero.
            strSQL &= vbCrLf & "Having  SUM(ISNULL(SvcAccount.TotalFeeAmount,0)-ISNULL(SvcAccount.OverFeeAmount,0)) <> 0"
            ' The aggregate conditions collected from the query control follow here, each starting
            ' with "And", so they extend the HAVING clause.
            strSQL &= vbCrLf & "    " & StrOther & ""

            ' The assembled statement is run through the service's select helper, and the result
            ' is used as a DataTable.
            dtTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)

            ' The totals row is added only when the query returned rows. With no rows, the list
            ' view is switched off, the same as on the first load.
            If dtTable.Rows.Count > 0 Then
                Dim ii As Integer
                ' There are twelve running totals: columns 5 to 9 and the amount column of each of
                ' the seven buckets. Percentage and days columns are left out because the
                ' percentages are strings and adding the day counts would give no useful total.
                Dim colSum(11) As Decimal
                For ii = 0 To dtTable.Rows.Count - 1
                    ' Every value read here comes from a SUM or an ISNULL that cannot be NULL for
                    ' a returned group, so the conversion always receives a number. The Double
                    ' result is widened back into the Decimal total.
                    colSum(0) += CDbl(dtTable.Rows(ii).Item(5))
                    colSum(1) += CDbl(dtTable.Rows(ii).Item(6))
                    colSum(2) += CDbl(dtTable.Rows(ii).Item(7))
                    colSum(3) += CDbl(dtTable.Rows(ii).Item(8))
                    colSum(4) += CDbl(dtTable.Rows(ii).Item(9))
                    ' The bucket amount columns are every third column starting at 11 (11, 14, 17,
                    ' 20, 23, 26, 29). Changing the SELECT list changes these positions.
                    colSum(5) += CDbl(dtTable.Rows(ii).Item(11))
                    colSum(6) += CDbl(dtTable.Rows(ii).Item(14))
                    colSum(7) += CDbl(dtTable.Rows(ii).Item(17))
                    colSum(8) += CDbl(dtTable.Rows(ii).Item(20))
                    colSum(9) += CDbl(dtTable.Rows(ii).Item(23))
                    colSum(10) += CDbl(dtTable.Rows(ii).Item(26))
                    colSum(11) += CDbl(dtTable.Rows(ii).Item(29))
                Next

                ' The totals row is built from the table's own schema. Only the label and the
                ' twelve amount columns are set, so the descriptive, percentage and days cells
                ' stay DBNull.
                Dim dtNewRow As DataRow = dtTable.NewRow
                dtNewRow(0) = "合计："
                dtNewRow(5) = colSum(0)
                dtNewRow(6) = colSum(1)
                dtNewRow(7) = colSum(2)
                dtNewRow(8) = colSum(3)
                dtNewRow(9) = colSum(4)
                dtNewRow(11) = colSum(5)
                dtNewRow(14) = colSum(6)
                dtNewRow(17) = colSum(7)
                dtNewRow(20) = colSum(8)
                dtNewRow(23) = colSum(9)
                dtNewRow(26) = colSum(10)
                dtNewRow(29) = colSum(11)
                ' The row is added after all data rows, so it appears last in the list.
                dtTable.Rows.Add(dtNewRow)
                ' The finished table, including the totals row, is handed to the list view.
                CtlListViewMy1.SetData(dtTable, True)
            Else
                CtlListViewMy1.Running = False
            End If
        End If
        ' The captions are assigned on every request, including the first load and the
        ' empty-result case, so the headers are set even when no rows are shown.
        CtlListViewMy1.CaptionString = strCaption
	End Sub

End Class
