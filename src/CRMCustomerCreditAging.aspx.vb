''' <summary>
''' Builds a credit-aging grid for customer credit records on postback, one row per undeleted, valid
''' credit record that matches the query filter, followed by a totals row. Page_Load runs three
''' queries: invoice and account balances grouped per customer and debit type, bank cash available
''' per credit record, and the credit records that drive the output. It walks the credit recordset
''' and, for each record, scans both tables in memory to pick that customer's amounts and compute
''' the remaining credit limit. The finished DataTable goes to CtlListViewMy1; on first load the
''' list is only captioned and left not running.
''' </summary>
Public Class CRMCustomerCreditAging
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Twelve comma-separated column headers, each with a bracketed pair of numbers, in the same
    ''' order as the twelve columns built into dtvLocal below; it is assigned to the list on every
    ''' load.
    ''' </summary>
    Dim strCaption As String
    Protected JsonString As String = ""
    ''' <summary>
    ''' Each request reads the filter from the query string, and only on postback runs the queries
    ''' and fills the grid; the caption is set on both paths.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strClause As String
        ' The AttSQL query-string value passes through SB_CheckAttSQL and becomes the start of the
        ' extra Where text appended to the driving credit query only; the two lookup queries do
        ' not use it.
        strClause = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        ' A missing or non-numeric QueryIndex that SB_MyVal turns into 0 or less leaves
        ' CtlQuery1's current QryIdx untouched.
        Dim intQueryIndex As Integer = CInt(G_objService.SB_MyVal(Request.QueryString("QueryIndex")))
        If intQueryIndex > 0 Then CtlQuery1.QryIdx = intQueryIndex

        CtlListViewMy1.DoNewUpdate = 936
        strCaption = "客商名称[3500/0],账龄方式[1500/0],授信编号[1800/0],授信固定额度[1800/0],授信到期时间[1800/0],授信剩余额度[1800/0],发票抬头[1500/0],收付标志[1500/0],实际应收付金额[1800/0],本币金额[1800/0],银行单可用金额[1800/0],银行单已用金额[1800/0]"
        If Not IsPostBack Then
            ' First load shows an empty, captioned list; data is only queried once the user posts
            ' back the query form.
            CtlListViewMy1.Running = False
        Else
            ' Conditions from the query control are appended after the AttSQL text, so both
            ' filters apply together to the driving credit query.
            If CtlQuery1.GetQrySQL.Length > 0 Then
                strClause += CtlQuery1.GetQrySQL
            End If

            Dim ADOAccountRecordset As ADODB.Recordset
            Dim dtvLocal As DataTable
            dtvLocal = New DataTable
            Dim dtvAccount As DataTable
            dtvAccount = New DataTable()
            Dim strAccount As String
            strAccount = ""
            strAccount = ""
            ' Per customer, credit number, object name and debit type, sums open account amounts
            ' (TotalFeeAmount minus OverFeeAmount) from account lines whose OverFlag is not 1, on
            ' invoices with FirstSHFlag 1 and a real InvoiceDate.
            strAccount = strAccount + vbCrLf & "Select"
            strAccount = strAccount + vbCrLf & "	 CRMBase.CRMBaseNameC	"
            strAccount = strAccount + vbCrLf & "	 ,SysConst.Language0	"
            strAccount = strAccount + vbCrLf & "	 ,CRMCreditTB.CRMCreditNo	"
            strAccount = strAccount + vbCrLf & "	 ,isnull(CRMCreditTB.CreditLimit,0)	"
            strAccount = strAccount + vbCrLf & "	 ,CRMCreditTB.CreditDeadline	"
            strAccount = strAccount + vbCrLf & "	 ,Case When AccountConst.Language0='应收' then CONVERT(decimal(18, 2),isnull(CRMCreditTB.CreditLimit,0)-SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))-isnull((select sum(FinBankCash.BankAmount-FinBankCash.OverFeeAmount) BankAmount from FinBankCash where  CdtDbtObjectName =  SvcInvoice.ObjectName And FinBankCash.CdtDbtType =SvcAccount.CreditDebitType),0) Else CONVERT(decimal(18, 2),isnull(CRMCreditTB.CreditLimit,0)+SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))-isnull((select sum(FinBankCash.BankAmount-FinBankCash.OverFeeAmount) BankAmount from FinBankCash where  CdtDbtObjectName =  SvcInvoice.ObjectName And FinBankCash.CdtDbtType =SvcAccount.CreditDebitType),0) End "
            strAccount = strAccount + vbCrLf & "	 ,CRMBase.CreditPeriod	"
            strAccount = strAccount + vbCrLf & "	 ,SvcInvoice.ObjectName"
            strAccount = strAccount + vbCrLf & "	 ,AccountConst.Language0 CreditDebitTypeC"
            ' Net amount: the grouped account sum minus the bank cash still available (BankAmount
            ' minus OverFeeAmount) for the same object name and debit type; with no bank rows the
            ' isnull makes the subtraction zero.
            strAccount = strAccount + vbCrLf & "	 ,CONVERT(decimal(18, 2),SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount))-isnull((select sum(FinBankCash.BankAmount-FinBankCash.OverFeeAmount) BankAmount from FinBankCash where  CdtDbtObjectName =  SvcInvoice.ObjectName And FinBankCash.CdtDbtType =SvcAccount.CreditDebitType),0) ActualPayAmount"
            strAccount = strAccount + vbCrLf & "	 ,CONVERT(decimal(18, 2),SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)) CurrencyAmount"
            strAccount = strAccount + vbCrLf & "	 ,isnull((select sum(FinBankCash.BankAmount-FinBankCash.OverFeeAmount) BankAmount from FinBankCash where  CdtDbtObjectName =  SvcInvoice.ObjectName And FinBankCash.CdtDbtType =SvcAccount.CreditDebitType),0) BankAvailableAmount"
            ' Used bank cash for the same object and debit type, summing only OverFeeAmount.
            strAccount = strAccount + vbCrLf & "	 ,isnull((select sum( FinBankCash.OverFeeAmount) BankAmount from FinBankCash where  CdtDbtObjectName =  SvcInvoice.ObjectName And FinBankCash.CdtDbtType =SvcAccount.CreditDebitType),0) BankUsedAmount"
            strAccount = strAccount + vbCrLf & "    From "
            strAccount = strAccount + vbCrLf & "	SvcInvoice "
            strAccount = strAccount + vbCrLf & "	Inner Join CRMBase On SvcInvoice.ObjectName=CRMBase.CRMBaseNameC "
            strAccount = strAccount + vbCrLf & "	left join CRMCreditTB on CRMBase.CRMBaseNo=CRMCreditTB.CRMBaseNo "
            strAccount = strAccount + vbCrLf & "	Inner Join SvcAccount On SvcInvoice.InvoiceID = SvcAccount.InvoID "
            strAccount = strAccount + vbCrLf & "	And SvcAccount.OverFlag <> 1 "
            strAccount = strAccount + vbCrLf & "	Left Join SysConst On CRMBase.PaymentType = SysConst.ConstValue "
            strAccount = strAccount + vbCrLf & "	And SysConst.ConvertIdx = 911100 "
            strAccount = strAccount + vbCrLf & "	Left Join SysConst As AccountConst On SvcAccount.CreditDebitType = AccountConst.ConstValue"
            strAccount = strAccount + vbCrLf & "	And AccountConst.ConvertIdx = 7100000"
            strAccount = strAccount + vbCrLf & "	"
            strAccount = strAccount + vbCrLf & "Where CRMBase.ValidFlag = 1"
            strAccount = strAccount + vbCrLf & "	And SvcInvoice.FirstSHFlag = 1  "
            strAccount = strAccount + vbCrLf & "	And SvcInvoice.InvoiceDate >'1900-01-01' "
            ' This condition is on the left-joined credit table, so customers with no credit
            ' record drop out of the result entirely.
            strAccount = strAccount + vbCrLf & "    And CRMCreditTB.CRMBaseNo in(select CRMBaseNo from CRMCreditTB where DeleteFlag=0 and ValidFlag=1)"
            strAccount = strAccount + vbCrLf & "Group by 	"
            ' The grouping includes the debit type, so one customer can yield separate receivable
            ' and payable rows in dtvAccount.
            strAccount = strAccount + vbCrLf & "	CRMBase.CRMBaseNameC,CRMCreditTB.CRMCreditNo,CRMCreditTB.CreditLimit,CRMCreditTB.CreditDeadline,SysConst.Language0,CRMBase.CreditPeriod,SvcInvoice.ObjectName,SvcAccount.CreditDebitType,AccountConst.Language0"
            strAccount = strAccount + vbCrLf & "    Order by CRMCreditTB.CRMCreditNo"

            dtvAccount = G_objService.DB_ExecSelectSQLTable(strAccount, False)
            ' Per credit record, the customer's total available bank cash, matched through
            ' CRMBase.ObjectNo rather than by name as in the account query.
            Dim strAvailable As String = "select CRMBase.CRMBaseNameC,SysConst.Language0,CRMCreditTB.CRMCreditNo,isnull(CRMCreditTB.CreditLimit,0) CreditLimit,CRMCreditTB.CreditDeadline,CRMCreditTB.CRMBaseCSFlag,isnull(SumFinBankCash.AvailAmount,0) AvailableAmount from CRMCreditTB"
            strAvailable += vbCrLf & " inner join CRMBase on CRMBase.CRMBaseNo=CRMCreditTB.CRMBaseNo Left Join SysConst On CRMBase.PaymentType = SysConst.ConstValue And SysConst.ConvertIdx = 911100"
            strAvailable += vbCrLf & " left join (select CdtDbtObjectNo,Sum(FinBankCash.BankAmount-FinBankCash.OverFeeAmount) AvailAmount from FinBankCash group by CdtDbtObjectNo) SumFinBankCash on CRMBase.ObjectNo=SumFinBankCash.CdtDbtObjectNo"
            strAvailable += vbCrLf & " where CRMCreditTB.DeleteFlag=0 and CRMCreditTB.ValidFlag=1 Order by CRMCreditTB.CRMCreditNo"
            Dim dtvAvailable As DataTable = G_objService.DB_ExecSelectSQLTable(strAvailable, False)
            '==========================================================================
            ' 添加DataTable列头
            '===========================================================================
            dtvLocal.Columns.Add("CRMBaseNameC", GetType(System.String))
            ' Column positions matter: the totals block further down addresses columns 5, 8, 9, 10
            ' and 11 by index.
            dtvLocal.Columns.Add("PaymentTypeC", GetType(System.String))
            dtvLocal.Columns.Add("CRMCreditNo", GetType(System.String))
            dtvLocal.Columns.Add("CreditLimit", GetType(System.Double))
            dtvLocal.Columns.Add("CreditDeadline", GetType(System.String))
            dtvLocal.Columns.Add("CreditLimitRamaining", GetType(System.Double))
            dtvLocal.Columns.Add("ObjectNameC", GetType(System.String))
            dtvLocal.Columns.Add("CreditDebitTypeC", GetType(System.String))
            dtvLocal.Columns.Add("ActualPayAmount", GetType(System.Double))
            dtvLocal.Columns.Add("CurrencyAmount", GetType(System.Double))
            dtvLocal.Columns.Add("BankAvailableAmount", GetType(System.Double))
            dtvLocal.Columns.Add("BankUsedAmount", GetType(System.Double))
            Dim strSQL As String
            ' The driving query: one output row per undeleted, valid credit record, narrowed by
            ' strClause; CRMBaseCSFlag is read only when the debit type is neither label.
            strSQL = "select CRMBase.CRMBaseNameC,SysConst.Language0,CRMCreditTB.CRMCreditNo,isnull(CRMCreditTB.CreditLimit,0) CreditLimit,CRMCreditTB.CreditDeadline,CRMCreditTB.CRMBaseCSFlag from CRMCreditTB"
            strSQL += vbCrLf & " inner join CRMBase on CRMBase.CRMBaseNo=CRMCreditTB.CRMBaseNo Left Join SysConst On CRMBase.PaymentType = SysConst.ConstValue And SysConst.ConvertIdx = 911100"
            strSQL += vbCrLf & " where CRMCreditTB.DeleteFlag=0 and CRMCreditTB.ValidFlag=1 " & strClause
            strSQL += vbCrLf & " Order by CRMCreditTB.CRMCreditNo"

            ADOAccountRecordset = G_objService.DB_ExecSelectSQL(strSQL, False)
            Dim dblActualPayAmount As Double = 0
            Dim dblCurrencyAmount As Double = 0
            Dim strInvoiceName As String = ""
            Dim strCreditDebitType As String = ""
            Dim dblActualPayAmountAll As Double = 0
            Dim dblBankAvailableAmount As Double = 0
            Dim dblBankUsedAmount As Double = 0
            Dim douAvailableAmount As Double = 0
            Dim strObjectName As String = ""
            '----------------------------------------------------------------------------
            '依次读出合同信息
            '----------------------------------------------------------------------------
            Dim dblLimitRamaining As Double = 0
            ' For each credit record, both lookup tables are scanned in full, so work grows with
            ' credit records times table rows.
            Do While Not ADOAccountRecordset.EOF
                ' All per-record accumulators start from zero so amounts from the previous credit
                ' record never carry over.
                dblActualPayAmountAll = 0
                dblCurrencyAmount = 0
                dblBankAvailableAmount = 0
                dblBankUsedAmount = 0
                strInvoiceName = ""
                strCreditDebitType = ""
                dblActualPayAmount = 0
                dblCurrencyAmount = 0
                dblBankAvailableAmount = 0
                dblBankUsedAmount = 0
                douAvailableAmount = 0
                strObjectName = ""
                For introwdtvAccount As Integer = 0 To dtvAccount.Rows.Count - 1
                    ' When several account rows share this customer name (for example both a
                    ' receivable and a payable row), each match overwrites the previous one, so
                    ' the last matching row's amounts are shown.
                    If G_objService.SB_MyTrim(dtvAccount.Rows(introwdtvAccount)("CRMBaseNameC")) = G_objService.SB_MyTrim(ADOAccountRecordset("CRMBaseNameC").Value) Then
                        strInvoiceName = G_objService.SB_MyTrim(dtvAccount.Rows(introwdtvAccount)("ObjectName"))
                        strCreditDebitType = G_objService.SB_MyTrim(dtvAccount.Rows(introwdtvAccount)("CreditDebitTypeC"))
                        dblActualPayAmount = G_objService.SB_MyVal(dtvAccount.Rows(introwdtvAccount)("ActualPayAmount"))
                        dblCurrencyAmount = G_objService.SB_MyVal(dtvAccount.Rows(introwdtvAccount)("CurrencyAmount"))
                        dblBankAvailableAmount = G_objService.SB_MyVal(dtvAccount.Rows(introwdtvAccount)("BankAvailableAmount"))
                        dblBankUsedAmount = G_objService.SB_MyVal(dtvAccount.Rows(introwdtvAccount)("BankUsedAmount"))
                    End If
                    ' The remaining-limit base sums ActualPayAmount over every account row
                    ' carrying this credit number, independently of the name match above.
                    If G_objService.SB_MyTrim(dtvAccount.Rows(introwdtvAccount)("CRMCreditNo")) = G_objService.SB_MyTrim(ADOAccountRecordset("CRMCreditNo").Value) Then
                        dblActualPayAmountAll += G_objService.SB_MyVal(dtvAccount.Rows(introwdtvAccount)("ActualPayAmount"))
                    End If
                    ' Every account row's object name is appended, not only this customer's, so
                    ' strObjectName lists all invoiced object names and is the same for every
                    ' credit record.
                    strObjectName += G_objService.SB_MyTrim(dtvAccount.Rows(introwdtvAccount)("ObjectName")) + ","
                Next
                ' Drops the trailing comma; with no account rows the string stays empty.
                If strObjectName <> "" Then strObjectName = strObjectName.Substring(0, strObjectName.Length - 1)

                If dtvAvailable.Rows.Count > 0 Then
                    For i As Integer = 0 To dtvAvailable.Rows.Count - 1
                        If G_objService.SB_MyTrim(dtvAvailable.Rows(i)("CRMBaseNameC")) = G_objService.SB_MyTrim(ADOAccountRecordset("CRMBaseNameC").Value) Then
                            ' Bank availability from the credit-level table replaces the value
                            ' taken from the account row for any row whose customer name matches.
                            dblBankAvailableAmount = G_objService.SB_MyVal(dtvAvailable.Rows(i)("AvailableAmount"))
                            ' IndexOf is a substring test, so a name contained inside another
                            ' listed name counts as present. For a customer with no invoices the
                            ' amount due is shown as the negative of its available cash, e.g.
                            ' available 5000 gives ActualPayAmount -5000.
                            If strObjectName.IndexOf(G_objService.SB_MyTrim(dtvAvailable.Rows(i)("CRMBaseNameC"))) < 0 Then
                                dblCurrencyAmount = 0
                                dblActualPayAmount = dblCurrencyAmount - dblBankAvailableAmount
                            End If
                        End If
                        ' Available cash is deducted from the remaining limit only for customers
                        ' without any invoiced rows; customers with invoices already have bank
                        ' cash netted inside ActualPayAmount.
                        If G_objService.SB_MyTrim(dtvAvailable.Rows(i)("CRMCreditNo")) = G_objService.SB_MyTrim(ADOAccountRecordset("CRMCreditNo").Value) Then
                            If strObjectName.IndexOf(G_objService.SB_MyTrim(dtvAvailable.Rows(i)("CRMBaseNameC"))) < 0 Then
                                douAvailableAmount += G_objService.SB_MyVal(dtvAvailable.Rows(i)("AvailableAmount"))
                            End If
                        End If
                    Next
                End If

                ' A credit record with no matching account row is shown under the customer's own
                ' name and labelled "应付", so it takes the payable branch below.
                If strInvoiceName.Length = 0 Then
                    strInvoiceName = G_objService.SB_MyTrim(ADOAccountRecordset("CRMBaseNameC").Value)
                    strCreditDebitType = "应付"

                End If
                ' Receivable reduces the limit, payable raises it. Example: limit 100000,
                ' dblActualPayAmountAll 30000, douAvailableAmount 0 gives 70000 for "应收" and
                ' 130000 for "应付"; a customer without invoices, limit 100000 and 5000 available
                ' gives 100000 + 0 - 5000 = 95000.
                If strCreditDebitType = "应收" Then
                    dblLimitRamaining = G_objService.SB_MyVal(ADOAccountRecordset("CreditLimit").Value) - dblActualPayAmountAll - douAvailableAmount
                ElseIf strCreditDebitType = "应付" Then
                    dblLimitRamaining = G_objService.SB_MyVal(ADOAccountRecordset("CreditLimit").Value) + dblActualPayAmountAll - douAvailableAmount
                Else
                    ' For any other debit-type label, CRMBaseCSFlag 1 applies the payable formula
                    ' and any other value the receivable one.
                    If G_objService.SB_MyVal(ADOAccountRecordset("CRMBaseCSFlag").Value) = 1 Then
                        dblLimitRamaining = G_objService.SB_MyVal(ADOAccountRecordset("CreditLimit").Value) + dblActualPayAmountAll - douAvailableAmount
                    Else
                        dblLimitRamaining = G_objService.SB_MyVal(ADOAccountRecordset("CreditLimit").Value) - dblActualPayAmountAll - douAvailableAmount
                    End If
                End If

                Dim drvNew As DataRow
                drvNew = dtvLocal.NewRow
                '==========================================================================================================
                ' 添加各列数据
                '==========================================================================================================
                drvNew("CRMBaseNameC") = G_objService.SB_MyTrim(ADOAccountRecordset("CRMBaseNameC").Value)
                drvNew("PaymentTypeC") = G_objService.SB_MyTrim(ADOAccountRecordset("Language0").Value)
                drvNew("CRMCreditNo") = G_objService.SB_MyTrim(ADOAccountRecordset("CRMCreditNo").Value)
                drvNew("CreditLimit") = G_objService.SB_MyVal(ADOAccountRecordset("CreditLimit").Value)
                drvNew("CreditDeadline") = G_objService.SB_MyTrim(ADOAccountRecordset("CreditDeadline").Value)
                ' The remaining limit is computed per credit record, while the amount columns come
                ' from the last matching customer row, so they can describe different debit types.
                drvNew("CreditLimitRamaining") = dblLimitRamaining
                drvNew("ObjectNameC") = strInvoiceName
                drvNew("CreditDebitTypeC") = strCreditDebitType
                drvNew("ActualPayAmount") = dblActualPayAmount
                drvNew("CurrencyAmount") = dblCurrencyAmount
                drvNew("BankAvailableAmount") = dblBankAvailableAmount
                drvNew("BankUsedAmount") = dblBankUsedAmount
                dtvLocal.Rows.Add(drvNew)

                ' MoveNext must stay at the end of the loop body, or the Do While would never
                ' reach EOF.
                ADOAccountRecordset.MoveNext()
            Loop
            ADOAccountRecordset.Close()

            ' The totals row is added only when at least one credit record produced a row;
            ' otherwise the list is switched off as on first load.
            If dtvLocal.Rows.Count > 0 Then
                Dim dblAllValue(5) As Decimal
                For IntRow As Integer = 0 To dtvLocal.Rows.Count - 1
                    ' Sums the remaining limit, net amount, currency amount, available bank cash
                    ' and used bank cash; the credit limit column is not totalled.
                    dblAllValue(0) += Convert.ToDouble(dtvLocal.Rows(IntRow)(5))
                    dblAllValue(1) += Convert.ToDouble(dtvLocal.Rows(IntRow)(8))
                    dblAllValue(2) += Convert.ToDouble(dtvLocal.Rows(IntRow)(9))
                    dblAllValue(3) += Convert.ToDouble(dtvLocal.Rows(IntRow)(10))
                    dblAllValue(4) += Convert.ToDouble(dtvLocal.Rows(IntRow)(11))
                Next
                Dim drvNew As DataRow
                drvNew = dtvLocal.NewRow
                ' The label goes into the customer-name column; the text columns of this row stay
                ' empty.
                drvNew(0) = "合计："
                drvNew(5) = dblAllValue(0)
                drvNew(8) = dblAllValue(1)
                drvNew(9) = dblAllValue(2)
                drvNew(10) = dblAllValue(3)
                drvNew(11) = dblAllValue(4)
                dtvLocal.Rows.Add(drvNew)
                ' The totals row is added last, so it appears after the credit rows, which keep
                ' their credit-number order from the driving query.
                CtlListViewMy1.SetData(dtvLocal, True)
            Else
                Me.CtlListViewMy1.Running = False
            End If

        End If
        ' Caption is applied after both branches, so the first, empty load also shows the column
        ' headers.
        CtlListViewMy1.CaptionString = strCaption

    End Sub
End Class
