Imports NPOI.HSSF.UserModel

' Finance Excel exports. Rows come from ReportsCData.sql (cost centre RC01, customer RCOBJ01, the
' voucher of March 2024), loaded once before the first test, and from what each test inserts.
Public Class ReportsCTests
    ''' <summary>
    ''' Random "RC" plus seven-digit codes name each test's job, so its filter picks only its own
    ''' rows.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    Shared Sub New()
        ' Runs once for the class, before its first test. The whole text of ReportsCData.sql, read
        ' from the test assembly's folder, goes to the database in one call.
        PageDriver.Scalar(IO.File.ReadAllText(IO.Path.Combine(AppContext.BaseDirectory, "ReportsCData.sql")))
    End Sub

    Private Shared Function Book(ByVal d As PageDriver, ByVal path As String) As HSSFWorkbook
        ' Downloads the page's bytes and reads them as a binary .xls workbook with NPOI's HSSF. A
        ' response that is not such a workbook makes the constructor throw, so every use doubles
        ' as a check that a workbook came back.
        Return New HSSFWorkbook(New IO.MemoryStream(d.Download(path)))
    End Function

    ' page, debit/credit, account type, over flag (2 = part written off: 400 of 1000), locked, job closed,
    ' and the total the first sheet shows for that one account
    <Theory>
    <InlineData("JobCostCenterExl", 1, 0, 0, True, 1, 1000.0)>
    <InlineData("JobCostCenterExl2", 0, 0, 0, True, 1, 1000.0)>
    <InlineData("JobCostCenterExl3", 1, 0, 2, False, 1, 400.0)>
    <InlineData("JobCostCenterExl4", 0, 0, 2, False, 1, 400.0)>
    <InlineData("JobCostCenterExl5", 1, 2, 0, True, 1, 1000.0)>
    <InlineData("JobCostCenterExl5", 1, 2, 0, True, 0, 1000.0)>
    <InlineData("JobCostCenterExl6", 1, 2, 2, False, 1, 400.0)>
    <InlineData("JobCostCenterExl7", 0, 2, 0, True, 1, 1000.0)>
    <InlineData("JobCostCenterExl8", 0, 2, 2, False, 1, 400.0)>
    <InlineData("JobUncollectedExl", 1, 0, 0, True, 1, 1000.0)>
    <InlineData("UnlockedJobExl", 0, 0, 1, True, 0, 7000.0)>
    Public Sub JobExportsTotalTheAccountsTheyCover(page As String, cdt As Integer, accType As Integer, overFlag As Integer, locked As Boolean, closed As Integer, total As Double)
        Dim m As String = "RC" & Rnd.Next(1000000, 9999999)
        ' OverFlag 2 puts 400 of the 1000 in OverFeeAmount, 1 puts all 1000, and 0 none.
        Dim over As Integer = If(overFlag = 2, 400, If(overFlag = 1, 1000, 0))
        ' One statement: the CTE inserts the bill and passes its key to the insert of one account
        ' at rate 7 on cost centre RC01 and customer RCOBJ01. closed fills MBLCloseFlag, and a
        ' locked account gets LockFeeDate 2024-03-10, otherwise 1900-01-01.
        PageDriver.Scalar("with h as (insert into SvcHBill (MasterCode, OrderCustomerID, ImExType, MakingDate, ETDDate, MBLCloseFlag, MBLCloseDate, DeleteFlag) values (@p0, 920001, 0, '2024-03-05', '2024-03-06', @p1, '2024-03-20', 0) returning HBillID) " &
            "insert into SvcAccount (HBillID, FeeTypeNo, CreditDebitType, ConfirmFlag, AccountType, InnerFeeType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, OverFlag, LockFeeDate, Costcenter, FeeObjectNo) " &
            "select HBillID, 'RCF', @p2, 1, @p3, 0, 1, 7, 1000, @p4, @p5, @p6, 'RC01', 'RCOBJ01' from h", m, closed, cdt, accType, over, overFlag, If(locked, #3/10/2024#, #1/1/1900#))
        ' The StrSQL filter on m keeps every other job's accounts out of the totals.
        Dim wb = Book(PageDriver.Login(), page & ".aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'"))
        ' Row index 2 is the third row. LastCellNum is one past the last cell's index, hence the -
        ' 1.
        Dim r = wb.GetSheetAt(0).GetRow(2)
        ' The last cell holds the account's total. UnlockedJobExl, with all 1000 in OverFeeAmount,
        ' shows 1000 × 7 = 7000.
        Assert.Equal(total, r.GetCell(r.LastCellNum - 1).NumericCellValue)
        Dim detail = wb.GetSheet("费用详情表")
        ' The detail sheet's third row must start with the job code.
        Assert.Equal(m, detail.GetRow(2).GetCell(0).StringCellValue)
    End Sub

    ' a payable of a job made before October 2018 is in the sheet of its currency, as it is in the local-currency and detail sheets
    <Fact>
    Public Sub JobCostCenterExl2GivesTheCurrencyOfAnOlderJobItsSheet()
        Dim m As String = "RC" & Rnd.Next(1000000, 9999999)
        ' A locked payable on a closed job made 2018-09-05, at rate 7.
        PageDriver.Scalar("with h as (insert into SvcHBill (MasterCode, OrderCustomerID, ImExType, MakingDate, ETDDate, MBLCloseFlag, MBLCloseDate, DeleteFlag) values (@p0, 920001, 0, '2018-09-05', '2018-09-06', 1, '2018-09-20', 0) returning HBillID) " &
            "insert into SvcAccount (HBillID, FeeTypeNo, CreditDebitType, ConfirmFlag, AccountType, InnerFeeType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, OverFlag, LockFeeDate, Costcenter, FeeObjectNo) " &
            "select HBillID, 'RCF', 0, 1, 0, 0, 1, 7, 1000, 0, 0, '2024-03-10', 'RC01', 'RCOBJ01' from h", m)
        ' GetSheet returns null for an absent name, hence the NotNull check before reading.
        Dim s = Book(PageDriver.Login(), "JobCostCenterExl2.aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'")).GetSheet("USD")
        Assert.NotNull(s)
        ' 1000 is the amount before the rate of 7 is applied.
        Assert.Equal(1000.0, s.GetRow(2).GetCell(s.GetRow(2).LastCellNum - 1).NumericCellValue)
    End Sub

    ' a cost centre with no profit centre still gets a sheet, with one row for a month of accounts
    <Fact>
    Public Sub UnlockedJobExlNamesASheetWithoutAProfitCentreAndSumsAMonthOnOneRow()
        Dim m As String = "RC" & Rnd.Next(1000000, 9999999)
        ' Costcenter is m itself, so the sheet is named m. The cross join with two timestamps
        ' gives the bill two accounts, on 5 and 20 March 2024.
        PageDriver.Scalar("with h as (insert into SvcHBill (MasterCode, OrderCustomerID, ImExType, MakingDate, ETDDate, MBLCloseFlag, DeleteFlag) values (@p0, 920001, 0, '2024-03-05', '2024-03-06', 0, 0) returning HBillID) " &
            "insert into SvcAccount (HBillID, FeeTypeNo, CreditDebitType, ConfirmFlag, AccountType, InnerFeeType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, Costcenter, FeeObjectNo, MakingDate) " &
            "select HBillID, 'RCF', 0, 1, 0, 0, 1, 7, 1000, 1000, @p0, 'RCOBJ01', v.d from h, (values (timestamp '2024-03-05'), (timestamp '2024-03-20')) v(d)", m)
        Dim s = Book(PageDriver.Login(), "UnlockedJobExl.aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'")).GetSheet(m)
        ' Both accounts fall in March 2024 and share the one row labelled 2403. The next row is
        ' already the total.
        Assert.Equal("2403", s.GetRow(2).GetCell(0).StringCellValue)
        Assert.Equal("合计：", s.GetRow(3).GetCell(0).StringCellValue)
    End Sub

    ' the download is the workbook alone: no script or page markup after it
    <Theory>
    <InlineData("JobCostCenterExl")>
    <InlineData("JobCostCenterExl2")>
    <InlineData("JobCostCenterExl3")>
    <InlineData("JobCostCenterExl4")>
    <InlineData("JobCostCenterExl5")>
    <InlineData("JobCostCenterExl6")>
    <InlineData("JobCostCenterExl7")>
    <InlineData("JobCostCenterExl8")>
    <InlineData("JobUncollectedExl")>
    <InlineData("UnlockedJobExl")>
    Public Sub JobExportsSendTheWorkbookAlone(page As String)
        ' Uses job RCJOB001. The bytes are decoded as ASCII only to search them: non-ASCII bytes
        ' turn into "?", while an ASCII "</html>" would still be found.
        Dim b = PageDriver.Login().Download(page & ".aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='RCJOB001'"))
        Assert.DoesNotContain("</html>", Text.Encoding.ASCII.GetString(b))
    End Sub

    ' the detail sheet shows its title
    <Theory>
    <InlineData("JobCostCenterExl2")>
    <InlineData("JobCostCenterExl3")>
    <InlineData("JobCostCenterExl5")>
    <InlineData("JobCostCenterExl7")>
    <InlineData("JobCostCenterExl8")>
    <InlineData("JobUncollectedExl")>
    Public Sub JobExportsTitleTheDetailSheet(page As String)
        Dim wb = Book(PageDriver.Login(), page & ".aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='RCJOB001'"))
        ' The title sits in the first cell of the detail sheet's first row.
        Assert.Equal("费用数据明细表", wb.GetSheet("费用详情表").GetRow(0).GetCell(0).StringCellValue)
    End Sub

    ' a payable shows in the payable columns of the detail sheet, not in the receivable ones
    <Theory>
    <InlineData("JobCostCenterExl7", 0, "2024-03-10")>
    <InlineData("JobCostCenterExl8", 2, "1900-01-01")>
    Public Sub JobExportsShowAPayableOnlyAsPayable(page As String, overFlag As Integer, lockDate As String)
        Dim m As String = "RC" & Rnd.Next(1000000, 9999999)
        ' A payable (CreditDebitType 0) of 1000 with AccountType 2 and 400 in OverFeeAmount.
        ' lockDate arrives as text and is cast with ::timestamp.
        PageDriver.Scalar("with h as (insert into SvcHBill (MasterCode, OrderCustomerID, ImExType, MakingDate, ETDDate, MBLCloseFlag, MBLCloseDate, DeleteFlag) values (@p0, 920001, 0, '2024-03-05', '2024-03-06', 1, '2024-03-20', 0) returning HBillID) " &
            "insert into SvcAccount (HBillID, FeeTypeNo, CreditDebitType, ConfirmFlag, AccountType, InnerFeeType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, OverFlag, LockFeeDate, Costcenter, FeeObjectNo) " &
            "select HBillID, 'RCF', 0, 1, 2, 0, 1, 7, 1000, 400, @p1, @p2::timestamp, 'RC01', 'RCOBJ01' from h", m, overFlag, lockDate)
        Dim detail = Book(PageDriver.Login(), page & ".aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'")).GetSheet("费用详情表")
        ' Row 1 holds the headings, whose texts locate the 应收 and 应付 columns by name.
        Dim head = detail.GetRow(1).Cells.Select(Function(c) c.ToString()).ToList()
        ' Val reads an empty cell as 0, so an empty receivable cell passes as well as a 0 does.
        Assert.Equal(0.0, Val(detail.GetRow(2).GetCell(head.IndexOf("应收")).ToString()))
        Assert.Equal(1000.0, Val(detail.GetRow(2).GetCell(head.IndexOf("应付")).ToString()))
    End Sub

    <Fact>
    Public Sub JobUncollectedExlTotalsWhatIsLeftToCollect()
        Dim m As String = "RC" & Rnd.Next(1000000, 9999999)
        ' A locked receivable of 1000 with 400 in OverFeeAmount, on a closed job.
        PageDriver.Scalar("with h as (insert into SvcHBill (MasterCode, OrderCustomerID, ImExType, MakingDate, ETDDate, MBLCloseFlag, MBLCloseDate, DeleteFlag) values (@p0, 920001, 0, '2024-03-05', '2024-03-06', 1, '2024-03-20', 0) returning HBillID) " &
            "insert into SvcAccount (HBillID, FeeTypeNo, CreditDebitType, ConfirmFlag, AccountType, InnerFeeType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, OverFlag, LockFeeDate, Costcenter, FeeObjectNo) " &
            "select HBillID, 'RCF', 1, 1, 0, 0, 1, 7, 1000, 400, 0, '2024-03-10', 'RC01', 'RCOBJ01' from h", m)
        Dim s = Book(PageDriver.Login(), "JobUncollectedExl.aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'")).GetSheetAt(0)
        ' 1000 - 400 = 600 appears on the job's row and again on the total row below it.
        Assert.Equal(600.0, s.GetRow(2).GetCell(s.GetRow(2).LastCellNum - 1).NumericCellValue)
        Assert.Equal(600.0, s.GetRow(3).GetCell(s.GetRow(3).LastCellNum - 1).NumericCellValue)   ' 合计
    End Sub

    ' in local currency a credit (negative) amount keeps its sign in the total and the grand total
    <Theory>
    <InlineData("JobCostCenterExl3", 1)>
    <InlineData("JobCostCenterExl4", 0)>
    Public Sub JobExportsKeepTheSignOfANegativeTotal(page As String, cdt As Integer)
        Dim m As String = "RC" & Rnd.Next(1000000, 9999999)
        ' Both amounts are negative: -1000, with -400 in OverFeeAmount and OverFlag 2. cdt makes
        ' the account a receivable or a payable.
        PageDriver.Scalar("with h as (insert into SvcHBill (MasterCode, OrderCustomerID, ImExType, MakingDate, ETDDate, MBLCloseFlag, MBLCloseDate, DeleteFlag) values (@p0, 920001, 0, '2024-03-05', '2024-03-06', 1, '2024-03-20', 0) returning HBillID) " &
            "insert into SvcAccount (HBillID, FeeTypeNo, CreditDebitType, ConfirmFlag, AccountType, InnerFeeType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, OverFlag, LockFeeDate, Costcenter, FeeObjectNo) " &
            "select HBillID, 'RCF', @p1, 1, 0, 0, 1, 7, -1000, -400, 2, '1900-01-01', 'RC01', 'RCOBJ01' from h", m, cdt)
        Dim s = Book(PageDriver.Login(), page & ".aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'")).GetSheet("本位币")
        ' At rate 7, -400 × 7 = -2800 on the row, and the total row keeps the same negative
        ' figure.
        Assert.Equal(-2800.0, s.GetRow(2).GetCell(s.GetRow(2).LastCellNum - 1).NumericCellValue)
        Assert.Equal(-2800.0, s.GetRow(3).GetCell(s.GetRow(3).LastCellNum - 1).NumericCellValue)   ' 合计
    End Sub

    ' voucher reports of March 2024: sheet, row, cell and what it shows from the seeded voucher
    <Theory>
    <InlineData("HospitalityDetail", 2, 3, "300.00")>
    <InlineData("HospitalityDetail", 3, 3, "300.00")>
    <InlineData("HospitalityDetailcopy", 4, 3, "300.00")>
    <InlineData("NonoperatingRsAndEs", 3, 2, "70.00")>
    <InlineData("OtherReceivables", 3, 4, "200")>
    <InlineData("RevenueReport", 2, 3, "5000.00")>
    <InlineData("HospitalityDetailNew", 4, 3, "500.00", "202404")>
    Public Sub VoucherReportsShowTheMonth(page As String, row As Integer, cell As Integer, shown As String, Optional period As String = "202403")
        ' MatchSQL is the period as yyyyMM, and HospitalityDetailNew is asked for April 2024. Rows
        ' and cells are zero-based, and the cell is compared through ToString, as text.
        Dim wb = Book(PageDriver.Login(), page & ".aspx?MatchSQL=" & period)
        Assert.Equal(shown, wb.GetSheetAt(0).GetRow(row).GetCell(cell).ToString())
    End Sub

    <Fact>
    Public Sub HospitalityDetailNewListsSection072UnderManagement()
        ' Section 072 and a February 2023 voucher with VOverFlag 1 and one fee line of 120 on that
        ' section, all under fixed keys. "On conflict do nothing" lets reruns pass without adding
        ' rows.
        PageDriver.Scalar("insert into MTSection (SectionNo, SectionNameC) values ('072', 'RC管理072') on conflict do nothing; " &
            "insert into FinVoucher (VoucherID, VoucherDate, VOverFlag) values (920072, '2023-02-10', 1) on conflict do nothing; " &
            "insert into FinVoucherFee (VoucherFeeID, VoucherID, FinFeeTypeNo, FeeNote, VouDebitFee, VouCreditFee, VouSessionNo) values (920072, 920072, '550208', 'RC管理招待', 120, 0, '072') on conflict do nothing")
        Dim s = Book(PageDriver.Login(), "HospitalityDetailNew.aspx?MatchSQL=202302").GetSheetAt(0)
        ' Finds the first row whose second cell reads 管理部门. The ?. operators step over absent rows
        ' and cells, and First throws if no row has that heading.
        Dim r = Enumerable.Range(0, s.LastRowNum + 1).First(Function(i) s.GetRow(i)?.GetCell(1)?.ToString() = "管理部门")
        ' The fee's note must sit in the row right below that heading.
        Assert.Equal("RC管理招待", s.GetRow(r + 1).GetCell(1).ToString())
    End Sub

    <Fact>
    Public Sub NonoperatingRsAndEsLeavesOutUnpostedExpenses()
        ' A June 2019 voucher with VOverFlag 0 and a debit of 90 on item 5601.
        PageDriver.Scalar("insert into FinVoucher (VoucherID, VoucherDate, VOverFlag) values (920010, '2019-06-10', 0) on conflict do nothing; " &
            "insert into FinVoucherFee (VoucherFeeID, VoucherID, FinFeeTypeNo, FeeNote, VouDebitFee, VouCreditFee) values (920010, 920010, '5601', 'RC未过账', 90, 0) on conflict do nothing")
        Dim s = Book(PageDriver.Login(), "NonoperatingRsAndEs.aspx?MatchSQL=201906").GetSheetAt(0)
        Assert.Equal("本月合计", s.GetRow(7).GetCell(1).StringCellValue)
        ' The checked figure must be 0, so the 90 is not counted.
        Assert.Equal(0.0, s.GetRow(8).GetCell(2).NumericCellValue)
    End Sub

    <Fact>
    Public Sub OtherReceivablesSubtotalAddsTheReceivables()
        Dim s = Book(PageDriver.Login(), "OtherReceivables.aspx?MatchSQL=202403").GetSheetAt(0)
        ' Data starts at row 3, and the loop adds cell 4 of each row until the first absent row.
        Dim r = 3, sum = 0.0
        While s.GetRow(r) IsNot Nothing
            sum += s.GetRow(r).GetCell(4).NumericCellValue : r += 1
        End While
        ' The subtotal row comes one row after that gap, hence r + 1.
        Assert.Equal("小计", s.GetRow(r + 1).GetCell(1).StringCellValue)
        ' The subtotal is a formula. HSSFFormulaEvaluator computes its value so it can be compared
        ' with the sum read cell by cell.
        Assert.Equal(sum, New HSSFFormulaEvaluator(s.Workbook).Evaluate(s.GetRow(r + 1).GetCell(4)).NumberValue)
    End Sub

    <Fact>
    Public Sub InternalCheckListsOnlyInternalPartiesInLocalCurrency()
        Dim m As String = "RC" & Rnd.Next(1000000, 9999999)
        ' The cross join gives one bill two receivables of 100 at rate 7, one for RCINT01 and one
        ' for RCOBJ01.
        PageDriver.Scalar("with h as (insert into SvcHBill (MasterCode, DeleteFlag) values (@p0, 0) returning HBillID) " &
            "insert into SvcAccount (HBillID, CreditDebitType, AccountType, InnerFeeType, ExchangeRate, TotalFeeAmount, Costcenter, FeeObjectNo) " &
            "select HBillID, 1, 0, 0, 7, 100, 'RC01', o from h, (values ('RCINT01'), ('RCOBJ01')) v(o)", m)
        Dim s = Book(PageDriver.Login(), "InternalCheck.aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'")).GetSheetAt(0)
        Assert.Equal("RC内部公司", s.GetRow(2).GetCell(0).StringCellValue)
        ' 100 × 7 = 700. Parsing ToString accepts the figure whether it is stored as text or as a
        ' number, and the next test narrows this.
        Assert.Equal(700.0, Double.Parse(s.GetRow(2).GetCell(1).ToString()))
        Assert.Equal(m, s.GetRow(2).GetCell(4).StringCellValue)
        Assert.Null(s.GetRow(3))   ' RCOBJ01 is no internal party
    End Sub

    <Fact>
    Public Sub InternalCheckWritesTheAmountAsANumber()
        Dim m As String = "RC" & Rnd.Next(1000000, 9999999)
        PageDriver.Scalar("with h as (insert into SvcHBill (MasterCode, DeleteFlag) values (@p0, 0) returning HBillID) " &
            "insert into SvcAccount (HBillID, CreditDebitType, AccountType, InnerFeeType, ExchangeRate, TotalFeeAmount, Costcenter, FeeObjectNo) " &
            "select HBillID, 1, 0, 0, 7, 100, 'RC01', 'RCINT01' from h", m)
        Dim s = Book(PageDriver.Login(), "InternalCheck.aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'")).GetSheetAt(0)
        ' NumericCellValue fails on a text cell, so this read requires the amount to be stored as
        ' a number.
        Assert.Equal(700.0, s.GetRow(2).GetCell(1).NumericCellValue)
    End Sub

    <Fact>
    Public Sub BusinessAnalysisShowsWhatIsLeftOfCollectedForPaymentAccounts()
        Dim m As String = "RC" & Rnd.Next(1000000, 9999999)
        ' Three chained inserts: the bill; its receivable with AccountType 4 at rate 7 for @p1 and
        ' with @p2 in OverFeeAmount; and a SysAccOverLog row for that account with OverFee @p2.
        Dim strBill As String = "with h as (insert into SvcHBill (MasterCode, OrderCustomerID, ImExType, ETDDate, MBLCloseFlag, DeleteFlag) values (@p0, 920001, 0, '2024-03-06', 1, 0) returning HBillID), " &
            "a as (insert into SvcAccount (HBillID, FeeTypeNo, CreditDebitType, ConfirmFlag, AccountType, InnerFeeType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, Costcenter, FeeObjectNo) " &
            "select HBillID, 'RCF', 1, 1, 4, 0, 1, 7, @p1, @p2, 'RC01', 'RCOBJ01' from h returning AccountID) insert into SysAccOverLog (AccountID, OverFee) select AccountID, @p2 from a"
        ' Job m: 1000 with 300 logged, leaving 700.
        PageDriver.Scalar(strBill, m, 1000, 300)
        ' This job's code is m plus X, and the filter compares MasterCode for equality, so its 500
        ' stays out.
        PageDriver.Scalar(strBill, m & "X", 500, 0)   ' another job, not asked for
        Dim s = Book(PageDriver.Login(), "BusinessAnalysis.aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'")).GetSheet("USD")
        Dim r = s.GetRow(2)
        Assert.Equal("RC利润中心", r.GetCell(0).StringCellValue)
        ' 1000 - 300 = 700 on the USD sheet, not 700 × 7.
        Assert.Equal(700.0, Double.Parse(r.GetCell(r.LastCellNum - 1).ToString()))
        r = s.GetRow(s.LastRowNum)
        Assert.Equal("合计：", r.GetCell(0).StringCellValue)
        ' The last row is the total and must also be 700, so the other job's 500 is not in it.
        Assert.Equal(700.0, Double.Parse(r.GetCell(r.LastCellNum - 1).ToString()))
    End Sub

    <Fact>
    Public Sub BusinessAnalysisTotalsOnlyTheRowsItShows()
        Dim m As String = "RC" & Rnd.Next(1000000, 9999999)
        Dim strBill As String = "with h as (insert into SvcHBill (MasterCode, OrderCustomerID, ImExType, ETDDate, MBLCloseFlag, DeleteFlag) values (@p0, 920001, 0, '2024-03-06', 1, 0) returning HBillID), " &
            "a as (insert into SvcAccount (HBillID, FeeTypeNo, CreditDebitType, ConfirmFlag, AccountType, InnerFeeType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, Costcenter, FeeObjectNo) " &
            "select HBillID, 'RCF', c, 1, 4, 0, 1, 7, v, 0, 'RC01', 'RCOBJ01' from h, (values {0}) x(c, v) returning AccountID) insert into SysAccOverLog (AccountID, OverFee) select AccountID, 0 from a"
        PageDriver.Scalar(String.Format(strBill, "(1, 700)"), m)
        PageDriver.Scalar(String.Format(strBill, "(1, 500), (0, 200)"), m)   ' still owed both ways: in no row of the report
        Dim s = Book(PageDriver.Login(), "BusinessAnalysis.aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'")).GetSheet("USD")
        ' dTotal starts at -1, so a sheet without a 合计： row fails unless its rows sum to -1.
        Dim dRows As Double = 0, dTotal As Double = -1
        ' Every row from index 2 on is either a data row, which is added up, or the total row.
        For i As Integer = 2 To s.LastRowNum
            Dim r = s.GetRow(i), v = Double.Parse(r.GetCell(r.LastCellNum - 1).ToString())
            If r.GetCell(0).StringCellValue = "合计：" Then dTotal = v Else dRows += v
        Next
        Assert.Equal(dRows, dTotal)
    End Sub

    ' template reports (blank stand-in templates in src/SysExclTemple): the figures land in the cells the code names
    <Fact>
    Public Sub TemplateReportsFillTheMonth()
        Dim d = PageDriver.Login()
        ' MatchSQL takes yyyy-MM here. The third sheet's rows 5 and 10 must hold 1000 and 600 in
        ' column 7.
        Dim dept = Book(d, "FinLogisticsDepartmentFee.aspx?MatchSQL=2024-05").GetSheetAt(2)   ' cost centre 051, May = column 7
        Assert.Equal(1000.0, dept.GetRow(5).GetCell(7).NumericCellValue)
        Assert.Equal(600.0, dept.GetRow(10).GetCell(7).NumericCellValue)
        Assert.Equal(750.0, Book(d, "FinancialReports.aspx?MatchSQL=2024-03").GetSheetAt(0).GetRow(3).GetCell(1).NumericCellValue)
        Assert.Equal(800.0, Book(d, "NoteCostExl.aspx?MatchSQL=2024-03").GetSheetAt(0).GetRow(2).GetCell(3).NumericCellValue)   ' salaries 55020101
        Assert.Equal(0.0, Book(d, "FinancialAnalysis.aspx?MatchSQL=2024-03").GetSheetAt(0).GetRow(4).GetCell(1).NumericCellValue)
        Dim cost = Book(d, "FMSCompanyCost.aspx?MatchSQL=2024-05")
        ' FMSCompanyCostCountsEachFeeLineOnceOnItsSubjectsSide reads all 18 sheets.
        Assert.Equal(18, cost.NumberOfSheets)
        ' Zero-based row 22 is sheet row 23 and cell 12 is column M, so the formula sums columns D
        ' to L of its own row.
        Assert.Equal("SUM(D23:L23)", cost.GetSheetAt(0).GetRow(22).GetCell(12).CellFormula)   ' May's block
    End Sub

    <Theory>
    <InlineData(4)>
    <InlineData(10)>
    Public Sub FMSCompanyCostTotalsEachSheetOnTheMonthsOwnRow(ByVal lSheet As Integer)
        Dim r = Book(PageDriver.Login(), "FMSCompanyCost.aspx?MatchSQL=2024-05").GetSheetAt(lSheet).GetRow(22)   ' May's block
        ' Cell 25 is column Z, summing N to Y. Joining the two formulas into one string shows both
        ' when the check fails.
        Assert.Equal("SUM(D23:L23)|SUM(N23:Y23)", r.GetCell(12).CellFormula & "|" & r.GetCell(25).CellFormula)
    End Sub

    ' one salaries line (subject on the debit side) in a profit centre of each sheet, among subjects of both sides:
    ' each sheet's May cell holds that line once
    <Fact>
    Public Sub FMSCompanyCostCountsEachFeeLineOnceOnItsSubjectsSide()
        ' y is a year from 2500 to 2899, away from the seeded months. k makes new item codes:
        ' 55020101 plus k with FinItemCDType 0 and 5101 plus k with 1.
        Dim y = Rnd.Next(2500, 2900), k = Rnd.Next(100000, 999999).ToString()
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, FinItemCDType) values (@p0, '工资', 0), (@p1, '收入', 1)", "55020101" & k, "5101" & k)
        Dim v = PageDriver.Scalar("insert into FinVoucher (VoucherDate) values (cast(@p0 as timestamp)) returning VoucherID", y & "-05-10")
        ' unnest over the split list yields one fee line of 100 on the 55020101 item for each of
        ' the sixteen session codes. The 5101 item gets no line.
        PageDriver.Scalar("insert into FinVoucherFee (VoucherID, FinFeeTypeNo, VouDebitFee, VouCreditFee, VouSessionNo) select @p0, @p1, 100, 0, s" &
                          " from unnest(string_to_array('016,026,001,003,027,028,032,007,066,061,071,060,062,008,064,025', ',')) s", v, "55020101" & k)
        Dim b = Book(PageDriver.Login(), "FMSCompanyCost.aspx?MatchSQL=" & y & "-05")
        For i As Integer = 0 To 17
            ' Each of the 18 sheets must hold 100 in cell 3 (column D) of row 23. Putting the
            ' sheet number in both strings makes a failure name the sheet.
            Assert.Equal("sheet " & i & ": 100", "sheet " & i & ": " & b.GetSheetAt(i).GetRow(22).GetCell(3).NumericCellValue)
        Next
    End Sub

    <Fact>
    Public Sub FMSCompanyCostFillsTheSeventhSheet()
        Dim r = Book(PageDriver.Login(), "FMSCompanyCost.aspx?MatchSQL=2024-05").GetSheetAt(6).GetRow(22)   ' May's block
        ' GetSheetAt(6) is the seventh sheet, counting from zero.
        Assert.Equal("SUM(D23:L23)", r.GetCell(12).CellFormula)
    End Sub

    <Fact>
    Public Sub ReviewNoRecRejectsACustomerOnceAndOnlyWithAReason()
        Dim k As String = "RC" & Rnd.Next(1000000, 9999999)
        ' A customer of its own with ReviewFlag 0.
        PageDriver.Scalar("insert into CRMBase (CRMBaseNo, CRMBaseNameC, MakingPersonNo, ReviewFlag) values (@p0, @p0, 'admin', 0)", k)
        Dim d = PageDriver.Login()
        d.Open("ReviewNoRec.aspx?MainKey=" & k)
        ' Post returns the HTML, and an empty reason must bring back the prompt 请输入拒绝原因.
        Assert.Contains("请输入拒绝原因", d.Post("BtnSave", PageDriver.Fields("txtReviewnote", "")))
        d.Post("BtnSave", PageDriver.Fields("txtReviewnote", "资料不全"))
        ' With a reason, the customer gets ReviewFlag 2 and the reason as its Reviewnote.
        Assert.Equal(2, CInt(PageDriver.Scalar("select ReviewFlag from CRMBase where CRMBaseNo=@p0", k)))
        Assert.Equal("资料不全", CStr(PageDriver.Scalar("select Reviewnote from CRMBase where CRMBaseNo=@p0", k)))
        ' Opening the page again for a customer already rejected shows 无需再次进行该操作.
        Assert.Contains("无需再次进行该操作", d.Open("ReviewNoRec.aspx?MainKey=" & k))
    End Sub

    <Fact>
    Public Sub PicViewShowsOnlyTheKeysPicturesUnderTheirUploadFolder()
        Dim k As String = "RC" & Rnd.Next(1000000, 9999999)
        ' Three pictures for one key: a.jpg with PicFromType 3, and b.pdf and c.png with 1. The
        ' stored paths use a backslash.
        PageDriver.Scalar("insert into CRMPic (CRMBaseNo, PicFileName, PicPath, PicFromType) values (@p0, 'a.jpg', 'crm\a.jpg', 3), (@p0, 'b.pdf', 'crm\b.pdf', 1), (@p0, 'c.png', 'crm\c.png', 1)", k)
        Dim h = PageDriver.Login().Open("SvcInMainLstPicViewNew.aspx?PicType=1&Mainkey=" & k)
        ' The src uses forward slashes. a.jpg is under /UpLoadFileApp, while c.png, with
        ' PicFromType 1, is under /UpLoadFiles.
        Assert.Contains("src='/UpLoadFileApp/crm/a.jpg'", h)   ' taken by phone: folder 10214
        Assert.Contains("src='/UpLoadFiles/crm/c.png'", h)
        ' The PDF is left out of the view.
        Assert.DoesNotContain("b.pdf", h)
    End Sub
End Class
