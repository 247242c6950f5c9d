' Reports A: billing and finance reports and small records over the fee, invoice and voucher tables, driven through the running site.
Public Class ReportsATests
    ''' <summary>
    ''' Shared by every test in the class. The random parts it feeds into codes and order ids keep
    ''' one run's rows apart from rows that earlier runs left in the same database, because no test
    ''' here deletes what it inserts.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function NewObject() As String
        Dim o As String = "R" & Rnd.Next(1000000, 9999999)
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values (@p0, @p0)", o)
        Return o
    End Function

    <Fact>
    Public Sub ReportPagesOpenAndRunTheirQuery()
        ' Each page gets the filter " and 1=0", which no row satisfies, so its query runs over an
        ' empty result. The page must still render the query control, whose field names begin with
        ' CtlQuery1, and the postback must produce no text containing "Exception".
        Dim d = PageDriver.Login()
        For Each p In {"BMSOperatingStatement", "BMSOperatingStatementNew", "BMSReport_FinalSubject_Balance", "BMSReport_FinalSubject_Balance_New1",
                       "BMSReport_FinalSubject_Detail", "BMSsalesMarginPlan", "AgingSchedule", "BusinessDepartment", "StandingBookReport", "SupplierBusiness"}
            ' EscapeDataString encodes the spaces and the "=", so the whole filter arrives as the
            ' one AttSQL value.
            d.Open(p & ".aspx?AttSQL=" & Uri.EscapeDataString(" and 1=0"))
            Assert.Contains("name=""CtlQuery1", d.Html)
            d.Post()
            Assert.DoesNotContain("Exception", d.Html)
        Next
        ' The fee page only has to render a form.
        d.Open("FeeTrigFee_Add.aspx")
        Assert.Contains("<form", d.Html)
    End Sub

    ' a filter that a request brings is run only when it is plain conditions " And field op value"
    <Theory>
    <InlineData("AgingSchedule", "AttSQL", False)>
    <InlineData("BusinessDepartment", "AttSQL", False)>
    <InlineData("FMSLockSheet", "AttSQL", False)>
    <InlineData("FMSNodeState", "AttSQL", False)>
    <InlineData("FMSBusinessdepartment", "AttSQL", False)>
    <InlineData("FMSTicketSelling", "AttSQL", False)>
    <InlineData("FMSBalanceSheetDetail", "AttSQL", False)>
    <InlineData("CRMCustomerCreditAging", "AttSQL", False)>
    <InlineData("FMSBusinessprofit", "AttSQL", False)>
    <InlineData("FMSSubjectDetail", "AttSQL", False)>
    <InlineData("TMS/TMSEDIReserveFactory", "AttSQL", False)>
    <InlineData("FMSJOBProfitCenter", "AttSQL", False)>
    <InlineData("FMSCWReceivableCope", "AttSQL", False)>
    <InlineData("TMS/TMSStockSiteReport", "AttSQL", False)>
    <InlineData("SupplierBusiness", "AttSQL", False)>
    <InlineData("FMSBalanceSheet", "AttSQL", False)>
    <InlineData("TMS/ApnFeePrftRefno", "AttSQL", False)>
    <InlineData("FMSCustomerprofit", "AttSQL", False)>
    <InlineData("StandingBookReport", "AttSQL", False)>
    <InlineData("CRMCustomerAging", "AttSQL", False)>
    <InlineData("FMACWRecivable2", "AttSQL", False)>
    <InlineData("FMSREcivable", "AttSQL", False)>
    <InlineData("FMSYWZLMX", "AttSQL", False)>
    <InlineData("TMS/TMSFeeFinanceProfit", "AttSQL", False)>
    <InlineData("SvcOrderLstPic", "AttSQL", True)>
    <InlineData("MTSubListAttach", "AttSQL", True)>
    <InlineData("FinFlatAccountfee", "AttSQL", True)>
    <InlineData("GetDataFormList", "AttSQL", True)>
    <InlineData("GetDataPrint", "PrtAttSQL", True)>
    <InlineData("JobCostCenterExl", "StrSQL", False)>
    <InlineData("JobCostCenterExl2", "StrSQL", False)>
    <InlineData("JobCostCenterExl3", "StrSQL", False)>
    <InlineData("JobCostCenterExl4", "StrSQL", False)>
    <InlineData("JobCostCenterExl5", "StrSQL", False)>
    <InlineData("JobCostCenterExl6", "StrSQL", False)>
    <InlineData("JobCostCenterExl7", "StrSQL", False)>
    <InlineData("JobCostCenterExl8", "StrSQL", False)>
    <InlineData("BusinessAnalysis", "StrSQL", False)>
    <InlineData("UnlockedJobExl", "StrSQL", False)>
    <InlineData("InternalCheck", "StrSQL", False)>
    <InlineData("JobUncollectedExl", "StrSQL", False)>
    <InlineData("TsManagementImport", "StrSQL", False)>
    <InlineData("JobCostCenterExl", "MatchSQL", False)>
    <InlineData("JobCostCenterExl2", "MatchSQL", False)>
    <InlineData("JobCostCenterExl3", "MatchSQL", False)>
    <InlineData("JobCostCenterExl4", "MatchSQL", False)>
    <InlineData("JobCostCenterExl5", "MatchSQL", False)>
    <InlineData("JobCostCenterExl6", "MatchSQL", False)>
    <InlineData("JobCostCenterExl7", "MatchSQL", False)>
    <InlineData("JobCostCenterExl8", "MatchSQL", False)>
    <InlineData("BusinessAnalysis", "MatchSQL", True)>
    <InlineData("UnlockedJobExl", "MatchSQL", True)>
    <InlineData("InternalCheck", "MatchSQL", True)>
    <InlineData("JobUncollectedExl", "MatchSQL", True)>
    <InlineData("TsManagementImport", "MatchSQL", True)>
    Public Sub ReportsAndExportsRefuseAFilterThatIsNotPlainConditions(page As String, param As String, base64 As Boolean)
        ' The filter starts like a plain condition but adds a second one joined by "or". Each case
        ' row gives the page, the query-string key that carries its filter (AttSQL, PrtAttSQL,
        ' StrSQL or MatchSQL) and whether that key is read as Base64. Pages such as
        ' JobCostCenterExl appear under two keys, so each key is checked on its own.
        Dim f As String = " and SvcHBill.MasterCode='A' or SvcHBill.MasterCode='B'"
        Dim d = PageDriver.Login()
        ' For Base64 keys the text is UTF-8 encoded and then Base64 encoded before URL escaping,
        ' so the page must decode it and still refuse it. The refusal comes out of Open as an
        ' HttpRequestException, and its message must carry 查询条件无效.
        Dim ex = Assert.Throws(Of HttpRequestException)(Function() d.Open(page & ".aspx?" & param & "=" & Uri.EscapeDataString(If(base64, Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(f)), f))))
        Assert.Contains("查询条件无效", ex.Message)
    End Sub

    <Fact>
    Public Sub ReportQueryMayBoundOneColumnFromBelowAndAbove()
        ' Seeds query definition 84090 with two field rows, 84090001 and 84090002. Both are on
        ' FinVoucher.VoucherDate, with SQLOperator 3 and 5, so one column is bounded twice. The
        ' fixed keys and "on conflict do nothing" let the seed run on every test run without
        ' duplicating rows.
        PageDriver.Scalar("insert into SysFormList (FormListIndex, FormListName, ListSQL, KeyField, RecURL, OrderSQL) values (84090, '凭证日期区间', '', '', '', '') on conflict do nothing")
        PageDriver.Scalar("insert into SysDBField (DBFieldIndex, TableName, FieldName, DataType, ConstTypeID) values (84090001, 'FinVoucher', 'FinVoucher.VoucherDate', 4, 0), (84090002, 'FinVoucher', 'FinVoucher.VoucherDate', 4, 0) on conflict do nothing")
        PageDriver.Scalar("insert into SysListDetail (FormListIndex, DBFieldIndex, OrderIndex, Width, SQLOperator, DefaultSet) values (84090, 84090001, 1, 1500, 3, ''), (84090, 84090002, 2, 1500, 5, '') on conflict do nothing")
        Dim d = PageDriver.Login()
        For Each p In {"BMSOperatingStatementNew", "BMSOperatingStatement", "BMSReport_FinalSubject_Balance", "BMSReport_FinalSubject_Balance_New1", "BMSReport_FinalSubject_Detail", "BMSsalesMarginPlan"}
            ' QueryIndex picks the seeded definition.
            d.Open(p & ".aspx?QueryIndex=84090")
            ' Each query field is posted as CtlQuery1$f followed by its DBFieldIndex, so the two
            ' January 2030 dates reach the two seeded rows.
            d.Post("", PageDriver.Fields("CtlQuery1$f84090001", "2030-01-01", "CtlQuery1$f84090002", "2030-01-31"))
            ' After the post with both bounds on the one column, the page must still come back
            ' with its query control.
            Assert.Contains("name=""CtlQuery1", d.Html)
        Next
    End Sub

    <Fact>
    Public Sub BMSInvoiceFeeTaxRecShowsAndSavesTheTaxDifference()
        Dim d = PageDriver.Login()
        ' The fee row is created directly with a tax difference of 1.5, and its generated key is
        ' passed as InvoiceFee.
        Dim id = PageDriver.Scalar("insert into SvcInvoiceFee (TaxDifference) values (1.5) returning InvoiceFeeID")
        d.Open("BMSInvoiceFeeTaxRec.aspx?InvoiceFee=" & id.ToString())
        ' CDec compares the value as a number, so a field rendered as 1.50 still equals 1.5.
        Assert.Equal(1.5D, CDec(d.Value("nmTaxDifference")))
        ' A negative value is kept as entered: the database must hold -2.25 afterwards.
        d.Post("BtnSave", PageDriver.Fields("nmTaxDifference", "-2.25"))
        Assert.Contains("保存成功", d.Html)
        Assert.Equal(-2.25D, CDec(PageDriver.Scalar("select TaxDifference from SvcInvoiceFee where InvoiceFeeID=@p0", id)))
        ' Without the InvoiceFee parameter the page shows a message instead of a record.
        d.Open("BMSInvoiceFeeTaxRec.aspx")
        Assert.Contains("未获取到发票费用ID", d.Html)
    End Sub

    <Fact>
    Public Sub FinreplaceRecReplacesTheTextInTheChosenLinesOnly()
        Dim d = PageDriver.Login()
        Dim v = PageDriver.Scalar("insert into FinVoucher (VoucherDate) values (now()) returning VoucherID")
        ' The doubled quote in SQL stores the note ab-ab's, which holds "ab" twice plus a quote of
        ' its own.
        Dim f1 = PageDriver.Scalar("insert into FinVoucherFee (VoucherID, FeeNote) values (@p0, 'ab-ab''s') returning VoucherFeeID", v)
        Dim f2 = PageDriver.Scalar("insert into FinVoucherFee (VoucherID, FeeNote) values (@p0, 'ab') returning VoucherFeeID", v)
        d.Open("FinreplaceRec.aspx?VoucherID=" & v.ToString() & "&MainKey=" & f1.ToString())
        ' MainKey names only f1, so only its note changes. Every "ab" in it becomes x'y, giving
        ' x'y-x'y's, and the quotes in both the old note and the new text survive. f2's "ab" must
        ' stay.
        d.Post("BtnSave", PageDriver.Fields("txtOldcode", "ab", "txtNewcode", "x'y"))
        Assert.Equal("x'y-x'y's", CStr(PageDriver.Scalar("select FeeNote from FinVoucherFee where VoucherFeeID=@p0", f1)))
        Assert.Equal("ab", CStr(PageDriver.Scalar("select FeeNote from FinVoucherFee where VoucherFeeID=@p0", f2)))
        ' a key list that is not digits and commas changes nothing
        d.Open("FinreplaceRec.aspx?VoucherID=" & v.ToString() & "&MainKey=" & f2.ToString() & "%20or%201=1")
        ' Had this key list been used, f2's note would become "z". Its staying "ab" shows the save
        ' changed nothing.
        d.Post("BtnSave", PageDriver.Fields("txtOldcode", "ab", "txtNewcode", "z"))
        Assert.Equal("ab", CStr(PageDriver.Scalar("select FeeNote from FinVoucherFee where VoucherFeeID=@p0", f2)))
    End Sub

    <Fact>
    Public Sub AgingSchedulePutsAnOpenInvoiceInItsAgeBand()
        Dim d = PageDriver.Login(), o = NewObject()
        ' The invoice is dated 45 days back. Its one receivable (CreditDebitType 1) is 731.37 with
        ' 100 in OverFeeAmount, which leaves 731.37 - 100 = 631.37 open. In the expected row the
        ' second band takes all of it, a share of 631.37 / 631.37 = 100.00%.
        Dim inv = PageDriver.Scalar("insert into SvcInvoice (ObjectName, InvoiceDate, FirstSHFlag) values (@p0, now() - interval '45 days', 1) returning InvoiceID", o)
        PageDriver.Scalar("insert into SvcAccount (InvoID, FeeObjectNo, CreditDebitType, TotalFeeAmount, OverFeeAmount) values (@p0, @p1, 1, 731.37, 100)", inv, o)
        d.Open("AgingSchedule.aspx")
        d.Post()
        ' the customer is the row's key, not shown: total, then amount and share of each band
        Assert.Contains("<td>631.37</td><td>0.00</td><td>0.00%</td><td>631.37</td><td>100.00%</td><td>0.00</td>", d.Html)
    End Sub

    <Fact>
    Public Sub StandingBookReportSetsIncomeAgainstCostOfTheSameOrderAndFee()
        Dim d = PageDriver.Login(), c = NewObject(), s = NewObject()
        ' Income (CreditDebitType 1) of 300 with tax 30 goes to customer c, with 300 in
        ' OverFeeAmount. A cost (0) of 100 with tax 10 goes to supplier s, with 0 in
        ' OverFeeAmount. Both share order -7 and fee type F1.
        PageDriver.Scalar("insert into SvcAccount (OrderBillID, FeeTypeNo, FeeObjectNo, CreditDebitType, InnerType, TotalFeeAmount, TaxAmount, OverFeeAmount, MakingDate) values (-7, 'F1', @p0, 1, 100, 300, 30, 300, '2026-03-05')", c)
        PageDriver.Scalar("insert into SvcAccount (OrderBillID, FeeTypeNo, FeeObjectNo, CreditDebitType, InnerType, TotalFeeAmount, TaxAmount, OverFeeAmount, MakingDate) values (-7, 'F1', @p0, 0, 100, 100, 10, 0, '2026-03-20')", s)
        d.Open("StandingBookReport.aspx")
        d.Post()
        ' The expected figures are 300 - 100 = 200, then less tax 300 - 30 = 270, 100 - 10 = 90
        ' and 270 - 90 = 180, and 200 / 300 = 66.67. [.0]* lets the after-tax figures carry
        ' trailing decimals. Because the order id is fixed, the random c and s are what single out
        ' this run's row.
        Assert.Matches("<td>" & c & "</td><td>" & s & "</td><td>[^<]*</td><td>300</td><td>100</td><td>200</td><td>270[.0]*</td><td>90[.0]*</td><td>180[.0]*</td><td>66\.67</td><td>已收</td><td>未付</td>", d.Html)
    End Sub

    <Fact>
    Public Sub StandingBookReportCountsAnIncomeOnceAgainstTwoCostsOfItsFee()
        ' o is a random negative order id from -999999 to -1001, so the three accounts below share
        ' an order with no other run's rows.
        Dim d = PageDriver.Login(), c = NewObject(), s = NewObject(), o = -Rnd.Next(1000, 999999)
        PageDriver.Scalar("insert into SvcAccount (OrderBillID, FeeTypeNo, FeeObjectNo, CreditDebitType, InnerType, TotalFeeAmount, TaxAmount, OverFeeAmount, MakingDate) values (@p1, 'F1', @p0, 1, 100, 300, 30, 0, '2026-04-05')", c, o)
        ' Two costs, 100 and 50, sit on the same order and fee type as the one income of 300.
        PageDriver.Scalar("insert into SvcAccount (OrderBillID, FeeTypeNo, FeeObjectNo, CreditDebitType, InnerType, TotalFeeAmount, TaxAmount, OverFeeAmount, MakingDate) values (@p1, 'F1', @p0, 0, 100, 100, 10, 0, '2026-04-20'), (@p1, 'F1', @p0, 0, 100, 50, 5, 0, '2026-04-21')", s, o)
        d.Open("StandingBookReport.aspx")
        d.Post()
        ' The income must stay 300 rather than 600 from pairing with each cost. The costs sum to
        ' 150, leaving 300 - 150 = 150.
        Assert.Matches("<td>" & c & "</td><td>" & s & "</td><td>[^<]*</td><td>300</td><td>150</td><td>150</td>", d.Html)
    End Sub

    <Fact>
    Public Sub DepartmentAndCarrierStatisticsCountAnOrderAndTotalEveryColumn()
        Dim d = PageDriver.Login(), sec = "RS" & Rnd.Next(1000000, 9999999), car = NewObject()
        PageDriver.Scalar("insert into MTSection (SectionNo, SectionNameC) values (@p0, @p0)", sec)
        ' The quantity (10, 200, 3), customer, shipper and port rows come first, because the order
        ' bill points to each by its generated key.
        Dim q = PageDriver.Scalar("insert into SvcOrderQuantity (QuantityCount, WeightCount, VolumnCount) values (10, 200, 3) returning OrderQuantityID")
        Dim c = PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values ('x') returning OrderCustomerID")
        Dim sh = PageDriver.Scalar("insert into SvcOrderShipper default values returning OrderShipperID")
        Dim pt = PageDriver.Scalar("insert into SvcOrderPort default values returning OrderPortID")
        Dim ob = PageDriver.Scalar("insert into SvcOrderBill (OrderCustomerID, OrderQuantityID, OrderShipperID, OrderPortID, SectionNo, OBLInnerType, SingleType, SubPayModeType, VanType, StatusOrderBillType) values (@p0, @p1, @p2, @p3, @p4, 182, 2, 1, 0, 200) returning OrderBillID", c, q, sh, pt, sec)
        ' A receivable of 500 and a payable of 120 on the order. The department row shows 620 =
        ' 500 + 120 and then 500.
        PageDriver.Scalar("insert into SvcAccount (OrderBillID, CreditDebitType, TotalFeeAmount) values (@p0, 1, 500), (@p0, 0, 120)", ob)
        Dim cb = PageDriver.Scalar("insert into TrkCarBill (TruckCarrierNo) values (@p0) returning TrkCarBillID", car)
        ' The transport bill is the only link between the carrier's car bill and the order, and
        ' SupplierBusiness filters on that carrier.
        PageDriver.Scalar("insert into TrkTransBill (TrkCarBillID, OrderBillID) values (@p0, @p1)", cb, ob)
        d.Open("BusinessDepartment.aspx?AttSQL=" & Uri.EscapeDataString(" and SvcOrderBill.SectionNo='" & sec & "' "))
        d.Post()
        ' With only this order in the section, the section row and the 合计 row must hold the same
        ' cells. {0} becomes ".0000" on the section row, where 10, 200 and 3 carry four decimals,
        ' and nothing on the total row.
        Dim row = "<td>1</td><td>1</td><td>0</td><td>10{0}</td><td>200{0}</td><td>3{0}</td><td>1</td><td>0</td><td>0</td><td>0</td><td>10{0}</td><td>200{0}</td><td>3{0}</td><td>0</td><td>0</td><td>0</td><td>0</td><td>0</td><td>620</td><td>500</td><td>1</td><td>0</td></tr>"
        Assert.Contains("<td>" & sec & "</td>" & String.Format(row, ".0000"), d.Html)
        Assert.Contains("<td>合计</td>" & String.Format(row, ""), d.Html)
        d.Open("SupplierBusiness.aspx?AttSQL=" & Uri.EscapeDataString(" and TrkCarBill.TruckCarrierNo='" & car & "' "))
        d.Post()
        ' Filtered on the carrier, the total row counts the one order with its 10, 200 and 3 and
        ' only the 120 payable, not the 500 receivable.
        Assert.Contains("<td>合计</td><td>1</td><td>10</td><td>200</td><td>3</td><td>120</td><td>1</td><td>0</td><td>0</td><td>0</td><td>1</td><td>1</td><td>0</td><td>0</td><td>0</td>", d.Html)
    End Sub

    <Fact>
    Public Sub FMACWRecivable2AgesTheOpenFeesOfAJobReceivableOrPayable()
        ' The page is opened with the random OPSessionNo s and the customer code cus, which
        ' together pick out this bill's fees.
        Dim d = PageDriver.Login(), cus = NewObject(), s = "S" & Rnd.Next(1000000, 9999999)
        Dim c = PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values (@p0) returning OrderCustomerID", cus)
        Dim h = PageDriver.Scalar("insert into SvcHBill (MasterCode, AirSeaType, ImExType, DeleteFlag, OPSessionNo, OrderCustomerID) values ('J1', 3, 4, 0, @p0, @p1) returning HBillID", s, c)
        ' Four fees sit on one bill. The first is a receivable of 300 at rate 1 with Receivable
        ' 45. The second is a receivable of 100 with 50 in OverFeeAmount at rate 2, with
        ' Receivable 10. The third is a receivable of 999 with OverFlag 2, and the fourth a
        ' payable of 70 with Receivable 100.
        PageDriver.Scalar("insert into SvcAccount (HBillID, CreditDebitType, OverFlag, InnerFeeType, AccountType, ConfirmFlag, TotalFeeAmount, OverFeeAmount, ExchangeRate, Receivable) values " &
                          "(@p0, 1, 0, 0, 0, 1, 300, 0, 1, 45), (@p0, 1, 0, 0, 0, 1, 100, 50, 2, 10), (@p0, 1, 2, 0, 0, 1, 999, 0, 1, 10), (@p0, 0, 0, 0, 0, 1, 70, 0, 1, 100)", h)
        d.Open("FMACWRecivable2.aspx?OPSessionNo=" & s & "&MainKey=" & cus)
        d.Post()
        ' (100 - 50) × 2 = 100 lands in the first column and 300 × 1 = 300 in the second. The 999
        ' fee with OverFlag 2 and the payable appear in no column.
        Assert.Contains("<td>跨流程</td><td>单项仓储</td><td>100.00</td><td>300.00</td><td>0.00</td><td>0.00</td><td>0.00</td>", d.Html)
        d.Open("FMACWRecivable2.aspx?OPSessionNo=" & s & "&MainKey=" & cus & "&Ctype=2")
        d.Post()
        ' With Ctype=2 only the payable counts: 70 in the fourth column.
        Assert.Contains("<td>跨流程</td><td>单项仓储</td><td>0.00</td><td>0.00</td><td>0.00</td><td>70.00</td><td>0.00</td>", d.Html)
    End Sub

    <Fact>
    Public Sub FinFlatAccountfeeListsTheVoucherLinesOfTheMonthAfterTheClosedOne()
        Dim d = PageDriver.Login(), o = NewObject()
        ' SetValue is read as yyyyMM: the first four characters give the year and the next two the
        ' month.
        Dim closed = CStr(PageDriver.Scalar("select SetValue from SystemSet where SetIndex=10801"))
        ' The open month starts on the first day of the following month. For "202412" that is
        ' 2025-01-01, because AddMonths rolls over the year.
        Dim open = New Date(CInt(closed.Substring(0, 4)), CInt(closed.Substring(4, 2)), 1).AddMonths(1)
        Dim a1 = PageDriver.Scalar("insert into SvcAccount (FeeObjectNo, CreditDebitType, TotalFeeAmount) values (@p0, 1, 88) returning AccountID", o)
        Dim a2 = PageDriver.Scalar("insert into SvcAccount (FeeObjectNo, CreditDebitType, TotalFeeAmount) values (@p0, 0, 77) returning AccountID", o)
        ' v1 falls two days into the open month, and v0 two days before it, inside the closed
        ' month. The N and C suffixes keep their codes apart.
        Dim v1 = PageDriver.Scalar("insert into FinVoucher (VoucherCode, VoucherDate) values (@p0, @p1) returning VoucherID", o & "N", open.AddDays(2))
        Dim v0 = PageDriver.Scalar("insert into FinVoucher (VoucherCode, VoucherDate) values (@p0, @p1) returning VoucherID", o & "C", open.AddDays(-2))
        ' v1 carries receivable a1 (88, note r) and payable a2 (77, note p). v0 carries a1 again
        ' with note old, which must not appear.
        PageDriver.Scalar("insert into FinVoucherFee (VoucherID, AccountID, FeeNote) values (@p0, @p2, 'r'), (@p0, @p3, 'p'), (@p1, @p2, 'old')", v1, v0, a1, a2)
        d.Open("FinFlatAccountfee.aspx")
        ' Splitting on the CtlLVYF list's id puts the markup before that list in lists(0) and the
        ' rest in lists(1). The receivable line must appear before it and the payable line after.
        Dim lists = d.Html.Split("id=""CtlLVYF""")
        Assert.Contains("<td>" & o & "N</td><td>" & open.AddDays(2).ToString("yyyy-MM-dd") & "</td><td>" & o & "</td><td>88</td><td>r</td>", lists(0))
        Assert.Contains("<td>" & o & "</td><td>77</td><td>p</td>", lists(1))
        ' The closed month's voucher code must appear nowhere on the page.
        Assert.DoesNotContain(o & "C", d.Html)
    End Sub
End Class
