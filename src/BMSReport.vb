''' <summary>
''' The figures of the billing reports (BMSOperatingStatement, BMSsalesMarginPlan,
''' BMSReport_FinalSubject_Balance, BMSReport_FinalSubject_Detail and their later copies): profit
''' against the sales plan (SvcSalesPlan) per profit centre, and the subject balance and detail
''' ledgers, from the vouchers' lines (FinVoucherFee of FinVoucher). A table's columns are named as
''' the pages' captions ("name[width/align]") name them; Shape keeps those a caption lists.
''' </summary>
Public Module BMSReport

    ''' <summary>The columns of oTable that strCaption names, in its order.</summary>
    Public Function Shape(ByVal oTable As DataTable, ByVal strCaption As String) As DataTable
        Dim aNames As New List(Of String)
        For Each strCap As String In strCaption.Split(","c)
            aNames.Add(strCap.Split("["c)(0).Trim())
        Next
        Return oTable.DefaultView.ToTable(False, aNames.ToArray())
    End Function

    ''' <summary>
    ''' Sets the page's query (QueryIndex of the address, else lQryIdx). On a postback, the conditions
    ''' posted to it as fnSplit (the page's GET_QryEle) reads them; else Nothing, and the list stays empty.
    ''' </summary>
    Public Function QryConditions(ByVal oPage As System.Web.UI.Page, ByVal oQuery As AWWebSvrCtl.CustomControls.CtlQuery, ByVal oList As AWWebSvrCtl.CustomControls.CtlListViewMy,
                                  ByVal lQryIdx As Integer, ByVal fnSplit As Func(Of String, Dictionary(Of String, String))) As Dictionary(Of String, String)
        Dim lIdx As Integer = CInt(Val(oPage.Request.QueryString("QueryIndex") & ""))
        oQuery.QryIdx = If(lIdx > 0, lIdx, lQryIdx)
        If Not oPage.IsPostBack Then
            oList.Running = False
            Return Nothing
        End If
        Return fnSplit(oQuery.GetQrySQL())
    End Function

    ''' <summary>The value of a GET_QryEle entry once its operator is gone, without its quotes ("" when absent).</summary>
    Public Function QryValue(ByVal dis As Dictionary(Of String, String), ByVal strKey As String, ByVal fnOperand As Func(Of String, String)) As String
        If Not dis.ContainsKey(strKey) Then Return ""
        Return fnOperand(dis(strKey)).Replace("'", "").Trim()
    End Function

    ''' <summary>The period the query's dates strFromKey and strToKey give: up to today and from the first day of its year when it gives none.</summary>
    Public Sub QryPeriod(ByVal dis As Dictionary(Of String, String), ByVal fnOperand As Func(Of String, String), ByVal strFromKey As String,
                         ByVal strToKey As String, ByRef dFrom As Date, ByRef dTo As Date)
        If Not Date.TryParse(QryValue(dis, strToKey, fnOperand), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dTo) Then dTo = Today
        If Not Date.TryParse(QryValue(dis, strFromKey, fnOperand), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dFrom) Then dFrom = New Date(dTo.Year, 1, 1)
        dFrom = dFrom.Date : dTo = dTo.Date
    End Sub

    ''' <summary>Shows the columns of oTable that strCaption names under its captions.</summary>
    Public Sub Show(ByVal oList As AWWebSvrCtl.CustomControls.CtlListViewMy, ByVal oTable As DataTable, ByVal strCaption As String)
        oList.SetData(Shape(oTable, strCaption), False)
        oList.CaptionString = strCaption
    End Sub

    ' A line's amount on its subject's side: FinItemCDType 0 is debit less credit, else credit less debit.
    Private Const SignedFee As String = "(Case When MTFinItem.FinItemCDType = 0 Then coalesce(VouDebitFee, 0) - coalesce(VouCreditFee, 0) Else coalesce(VouCreditFee, 0) - coalesce(VouDebitFee, 0) End)"

    ''' <summary>
    ''' Income (subjects 5101, 5102), cost (5401, 5402) and period expenses (5501-5503) of the
    ''' written-off vouchers from dFrom to dTo against the plans of those months, per profit centre
    ''' (and month when bByMonth); strVouSQL and strPlanSQL narrow the lines and the plans, as does
    ''' strCenter (one profit centre, all when empty). Gross profit is income less cost, profit that
    ''' less the expenses; a rate is the share of the plan reached, in percent. A last row strTotal
    ''' (when given) adds up the rows.
    ''' </summary>
    Public Function ProfitPlan(ByVal oSvc As AWSysBase.SysServer, ByVal dFrom As Date, ByVal dTo As Date, ByVal strVouSQL As String,
                               ByVal strPlanSQL As String, ByVal bByMonth As Boolean, ByVal strTotal As String, Optional ByVal strCenter As String = "") As DataTable
        If strCenter = "" Then strCenter = "%"
        Dim oAct As DataTable = oSvc.DB_CmdTable("Select coalesce(FinVoucherFee.VouCostCenterNo, ''), " & If(bByMonth, "to_char(FinVoucher.VoucherDate, 'YYYY-MM')", "''") & "," &
            " sum(Case When FinFeeTypeNo Like '5101%' Or FinFeeTypeNo Like '5102%' Then " & SignedFee & " Else 0 End)," &
            " sum(Case When FinFeeTypeNo Like '5401%' Or FinFeeTypeNo Like '5402%' Then " & SignedFee & " Else 0 End)," &
            " sum(Case When FinFeeTypeNo Like '5501%' Or FinFeeTypeNo Like '5502%' Or FinFeeTypeNo Like '5503%' Then " & SignedFee & " Else 0 End)" &
            " From FinVoucherFee Inner Join FinVoucher On FinVoucher.VoucherID = FinVoucherFee.VoucherID Inner Join MTFinItem On MTFinItem.FinItemNo = FinVoucherFee.FinFeeTypeNo" &
            " Where FinVoucher.VOverFlag = 1 And FinVoucher.VoucherDate >= ? And FinVoucher.VoucherDate < ? And coalesce(FinVoucherFee.VouCostCenterNo, '') Like ? " & strVouSQL &
            " Group By 1, 2", dFrom, dTo.AddDays(1), strCenter)
        Dim strMonth As String = "make_date(cast(SalesPlanYear As integer), cast(SalesPlanMonth As integer), 1)"
        Dim oPlan As DataTable = oSvc.DB_CmdTable("Select coalesce(SalesPlansessionNo, ''), " & If(bByMonth, "to_char(" & strMonth & ", 'YYYY-MM')", "''") & "," &
            " sum(coalesce(SalesPlanAmount, 0)), sum(coalesce(SalesPlanMarginAcount, 0)) From SvcSalesPlan" &
            " Where coalesce(validflag, 1) <> 0 And " & strMonth & " Between ? And ? And coalesce(SalesPlansessionNo, '') Like ? " & strPlanSQL &
            " Group By 1, 2", New Date(dFrom.Year, dFrom.Month, 1), dTo, strCenter)

        Dim oOut As New DataTable
        oOut.Columns.Add("利润中心") : oOut.Columns.Add("月份")
        For Each strCol As String In Split("计划收入,收入,收入完成率%,成本,毛利,计划毛利,毛利完成率%,期间费用,利润", ",")
            oOut.Columns.Add(strCol, GetType(Decimal))
        Next
        Dim oRows As New SortedDictionary(Of String, DataRow)
        For Each oSrc As DataRow In oAct.Rows
            Dim oRow As DataRow = CentreRow(oOut, oRows, oSrc)
            oRow("收入") = oSrc(2) : oRow("成本") = oSrc(3) : oRow("期间费用") = oSrc(4)
        Next
        For Each oSrc As DataRow In oPlan.Rows
            Dim oRow As DataRow = CentreRow(oOut, oRows, oSrc)
            oRow("计划收入") = oSrc(2) : oRow("计划毛利") = oSrc(3)
        Next
        For Each oRow As DataRow In oRows.Values
            oOut.Rows.Add(oRow)
        Next
        If strTotal <> "" AndAlso oOut.Rows.Count > 0 Then
            Dim oSum As DataRow = oOut.NewRow()
            oSum("利润中心") = strTotal : oSum("月份") = ""
            For Each strCol As String In Split("计划收入,收入,成本,计划毛利,期间费用", ",")
                oSum(strCol) = oOut.Compute("Sum([" & strCol & "])", "")
            Next
            oOut.Rows.Add(oSum)
        End If
        For Each oRow As DataRow In oOut.Rows
            oRow("毛利") = CDec(oRow("收入")) - CDec(oRow("成本"))
            oRow("利润") = CDec(oRow("毛利")) - CDec(oRow("期间费用"))
            oRow("收入完成率%") = Rate(oRow("收入"), oRow("计划收入"))
            oRow("毛利完成率%") = Rate(oRow("毛利"), oRow("计划毛利"))
            For i As Integer = 2 To oOut.Columns.Count - 1
                If Not IsDBNull(oRow(i)) Then oRow(i) = Money(oRow(i))
            Next
        Next
        Return oOut
    End Function

    Private Function CentreRow(ByVal oOut As DataTable, ByVal oRows As SortedDictionary(Of String, DataRow), ByVal oSrc As DataRow) As DataRow
        Dim strKey As String = CStr(oSrc(0)) & "|" & CStr(oSrc(1))
        If Not oRows.ContainsKey(strKey) Then
            Dim oRow As DataRow = oOut.NewRow()
            oRow("利润中心") = oSrc(0) : oRow("月份") = oSrc(1)
            For Each strCol As String In Split("计划收入,收入,成本,计划毛利,期间费用", ",")
                oRow(strCol) = 0.00D
            Next
            oRows(strKey) = oRow
        End If
        Return oRows(strKey)
    End Function

    ''' <summary>An amount to the cent, shown with two decimals.</summary>
    Private Function Money(ByVal oAmount As Object) As Decimal
        Return Decimal.Parse(CDec(oAmount).ToString("0.00", Globalization.CultureInfo.InvariantCulture), Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function Rate(ByVal oValue As Object, ByVal oPlan As Object) As Object
        If CDec(oPlan) = 0 Then Return DBNull.Value
        Return Money(CDec(oValue) / CDec(oPlan) * 100)
    End Function

    ' The vouchers' lines up to a date (the first ?), with IsOpen marking those before the period
    ' (the second ?): local amounts, the rate to the voucher's own currency (1 for RMB, constant 0
    ' of type 61) and the auxiliary accounts (profit centre, party, branch, department, person, project).
    Private Const Lines As String = "(Select FinVoucherFee.VoucherFeeID, FinVoucherFee.VoucherID, coalesce(FinVoucherFee.FinFeeTypeNo, '') As FinFeeTypeNo," &
        " coalesce(FinVoucherFee.FeeNote, '') As FeeNote, FinVoucher.VoucherDate, coalesce(FinVoucher.VoucherCode, '') As VoucherCode," &
        " coalesce(FinVoucherFee.VouDebitFee, 0) As Dr, coalesce(FinVoucherFee.VouCreditFee, 0) As Cr, coalesce(SysConst.Language0, '') As Curr," &
        " Case When coalesce(FinVoucher.VInitCurrType, 0) <> 0 And FinVoucher.USDExchangRate > 0 Then FinVoucher.USDExchangRate Else 1 End As Rate," &
        " coalesce(FinVoucherFee.VouCostCenterNo, '') As Aux1, coalesce(FinVoucherFee.VouObjectNo, '') As Aux2, coalesce(FinVoucher.DepartmentNo, '') As Aux3," &
        " coalesce(FinVoucherFee.VouSessionNo, '') As Aux4, coalesce(FinVoucherFee.VouUserNo, '') As Aux5, '' As Aux6," &
        " Case When FinVoucher.VoucherDate < ? Then 1 Else 0 End As IsOpen" &
        " From FinVoucherFee Inner Join FinVoucher On FinVoucher.VoucherID = FinVoucherFee.VoucherID" &
        " Left Join SysConst On SysConst.ConstTypeID = 61 And SysConst.ConstValue = coalesce(FinVoucher.VInitCurrType, 0)" &
        " Where FinVoucher.VoucherDate < ?) L"
    Private ReadOnly AuxCols() As String = {"利润中心辅助", "往来辅助", "分公司辅助", "部门辅助", "人员辅助", "项目辅助"}

    Private Function NewTable(ByVal strCols As String) As DataTable
        Dim oOut As New DataTable
        For Each strCol As String In Split(strCols, ",")
            oOut.Columns.Add(strCol, If(strCol.Contains("金额"), GetType(Decimal), GetType(Object)))
        Next
        For Each strCol As String In AuxCols
            oOut.Columns.Add(strCol)
        Next
        Return oOut
    End Function

    ''' <summary>The part of oAmount (debit less credit) on one side: the debit side takes what is above 0, the credit side what is below.</summary>
    Private Function Side(ByVal oAmount As Object, ByVal bDebit As Boolean) As Decimal
        Dim d As Decimal = Money(oAmount)
        Return If(bDebit, Math.Max(d, Money(0)), Math.Max(-d, Money(0)))
    End Function

    ''' <summary>
    ''' Shows the subject balances (or with bDetail the lines) of the period (BeginDate, EndDate) and
    ''' the subjects (FinVoucherFee.FinFeeTypeNo, code like; all when not given) of the conditions dis,
    ''' in the columns strCaption names: the currency and the auxiliary accounts split the balances
    ''' when it names them.
    ''' </summary>
    Public Sub ShowLedger(ByVal oSvc As AWSysBase.SysServer, ByVal oList As AWWebSvrCtl.CustomControls.CtlListViewMy, ByVal dis As Dictionary(Of String, String),
                          ByVal fnOperand As Func(Of String, String), ByVal strCaption As String, ByVal bDetail As Boolean)
        Dim dFrom, dTo As Date
        QryPeriod(dis, fnOperand, "begindate", "enddate", dFrom, dTo)
        Dim strItem As String = QryValue(dis, "finvoucherfee.finfeetypeno", fnOperand)
        If strItem = "" Then strItem = "%"
        Show(oList, If(bDetail, SubjectDetail(oSvc, dFrom, dTo, strItem), SubjectBalance(oSvc, dFrom, dTo, strItem, strCaption.Contains("币制"), strCaption.Contains("辅助"))), strCaption)
    End Sub

    ''' <summary>
    ''' Subject balances from dFrom to dTo: each subject (MTFinItem, its code like strItem) with the
    ''' lines of it and of the subjects below it (codes that begin with its code); its level counts
    ''' two digits a level after the first four. Opening is all before dFrom, closing opening and
    ''' period together, each on the side it stands. bCurr splits the rows by the voucher's
    ''' currency, bAux by the auxiliary accounts as well.
    ''' </summary>
    Private Function SubjectBalance(ByVal oSvc As AWSysBase.SysServer, ByVal dFrom As Date, ByVal dTo As Date, ByVal strItem As String,
                                   ByVal bCurr As Boolean, ByVal bAux As Boolean) As DataTable
        Dim strAux As String = If(bAux, ", L.Aux1, L.Aux2, L.Aux3, L.Aux4, L.Aux5, L.Aux6", "")
        Dim strDims As String = "MTFinItem.FinItemNo, MTFinItem.FinItemNameC" & If(bCurr, ", L.Curr", "") & strAux
        Dim oSum As DataTable = oSvc.DB_CmdTable("Select MTFinItem.FinItemNo, coalesce(MTFinItem.FinItemNameC, ''), " & If(bCurr, "L.Curr", "''") & strAux & "," &
            " sum(Case When L.IsOpen = 1 Then L.Dr - L.Cr Else 0 End), sum(Case When L.IsOpen = 1 Then (L.Dr - L.Cr) / L.Rate Else 0 End)," &
            " sum(Case When L.IsOpen = 0 Then L.Dr Else 0 End), sum(Case When L.IsOpen = 0 Then L.Dr / L.Rate Else 0 End)," &
            " sum(Case When L.IsOpen = 0 Then L.Cr Else 0 End), sum(Case When L.IsOpen = 0 Then L.Cr / L.Rate Else 0 End)" &
            " From " & Lines & " Inner Join MTFinItem On L.FinFeeTypeNo Like (MTFinItem.FinItemNo || '%')" &
            " Where MTFinItem.FinItemNo Like ? Group By " & strDims & " Order By " & strDims, dFrom, dTo.AddDays(1), strItem)
        Dim oOut As DataTable = NewTable("科目级次,科目编码,科目名称,币制," &
            "期初借方原币发生金额,期初借方发生金额,期初贷方原币发生金额,期初贷方发生金额,本期借方原币发生金额,本期借方发生金额,本期贷方原币发生金额,本期贷方发生金额," &
            "期末借方原币发生金额,期末借方发生金额,期末贷方原币发生金额,期末贷方发生金额")
        Dim n As Integer = If(bAux, 9, 3)
        For Each oSrc As DataRow In oSum.Rows
            Dim oRow As DataRow = oOut.NewRow()
            oRow(0) = (Len(CStr(oSrc(0))) - 2) \ 2 : oRow(1) = oSrc(0) : oRow(2) = oSrc(1) : oRow(3) = oSrc(2)
            For i As Integer = 0 To If(bAux, 5, -1)
                oRow(AuxCols(i)) = oSrc(3 + i)
            Next
            Dim dOpen As Decimal = CDec(oSrc(n)), dOpenOrig As Decimal = CDec(oSrc(n + 1))
            Dim dEnd As Decimal = dOpen + CDec(oSrc(n + 2)) - CDec(oSrc(n + 4))
            Dim dEndOrig As Decimal = dOpenOrig + CDec(oSrc(n + 3)) - CDec(oSrc(n + 5))
            Dim aAmounts() As Decimal = {Side(dOpenOrig, True), Side(dOpen, True), Side(dOpenOrig, False), Side(dOpen, False),
                Money(oSrc(n + 3)), Money(oSrc(n + 2)), Money(oSrc(n + 5)), Money(oSrc(n + 4)),
                Side(dEndOrig, True), Side(dEnd, True), Side(dEndOrig, False), Side(dEnd, False)}
            For i As Integer = 0 To 11
                oRow(4 + i) = aAmounts(i)
            Next
            oOut.Rows.Add(oRow)
        Next
        Return oOut
    End Function

    ''' <summary>
    ''' The lines from dFrom to dTo of the subjects whose code is like strItem, by subject and date,
    ''' each with the subject's balance after it (all its lines before counted), the other subjects
    ''' of its voucher and its auxiliary accounts.
    ''' </summary>
    Private Function SubjectDetail(ByVal oSvc As AWSysBase.SysServer, ByVal dFrom As Date, ByVal dTo As Date, ByVal strItem As String) As DataTable
        Dim strRun As String = " Over (Partition By L.FinFeeTypeNo Order By L.VoucherDate, L.VoucherFeeID)"
        Dim oSrc As DataTable = oSvc.DB_CmdTable("Select L.VoucherDate, L.FinFeeTypeNo, L.VoucherCode, L.FeeNote, L.Rate, L.Curr, L.Dr, L.Cr," &
            " sum(L.Dr - L.Cr)" & strRun & ", sum((L.Dr - L.Cr) / L.Rate)" & strRun & "," &
            " (Select string_agg(Distinct o.FinFeeTypeNo, ',') From FinVoucherFee o Where o.VoucherID = L.VoucherID And o.FinFeeTypeNo <> L.FinFeeTypeNo)," &
            " L.Aux1, L.Aux2, L.Aux3, L.Aux4, L.Aux5, L.Aux6, L.IsOpen" &
            " From " & Lines & " Where L.FinFeeTypeNo Like ? Order By L.FinFeeTypeNo, L.VoucherDate, L.VoucherFeeID", dFrom, dTo.AddDays(1), strItem)
        Dim oOut As DataTable = NewTable("凭证时间,科目编号,凭证编号,摘要,汇率,币种,借方原币金额,借方金额,贷方原币金额,贷方金额," &
            "余额借方原币金额,余额借方金额,余额贷方原币金额,余额贷方金额,对方科目")
        For Each oLine As DataRow In oSrc.Rows
            If CInt(oLine(17)) = 1 Then Continue For
            Dim dRate As Decimal = CDec(oLine(4))
            oOut.Rows.Add(oLine(0), oLine(1), oLine(2), oLine(3), Math.Round(dRate, 4), oLine(5),
                Money(CDec(oLine(6)) / dRate), Money(oLine(6)), Money(CDec(oLine(7)) / dRate), Money(oLine(7)),
                Side(oLine(9), True), Side(oLine(8), True), Side(oLine(9), False), Side(oLine(8), False), oLine(10),
                oLine(11), oLine(12), oLine(13), oLine(14), oLine(15), oLine(16))
        Next
        Return oOut
    End Function
End Module
