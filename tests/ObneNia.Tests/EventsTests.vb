' Pages whose Load, save button or called members did nothing: the pre-customs bill and its lines,
' the trucking order, the billing reports and the accident feedback mail.
Public Class EventsTests
    ''' <summary>
    ''' Shared by all tests of the class, giving the seven-digit suffixes that keep each run's codes
    ''' apart.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>
    ''' Runs the SQL through the page driver and returns its single value as Integer.
    ''' </summary>
    Private Shared Function NewId(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function

    <Fact>
    Public Sub PreCustomsBillAndItsLinesOpenSaveAndReopenOnTheirKey()
        Dim k = Rnd.Next(1000000, 9999999).ToString()
        ' The row is made directly with text, date and number values, so the first open shows that
        ' the page loads each kind into its box.
        Dim b = NewId("insert into SvcPreCusBill (PreCustomsCode, InvoiceCode, InvoiceDate, GrossWT) values (@p0, 'INV1', '2024-05-06', 120.5) returning PreCusBillID", "PC" & k)
        Dim d = PageDriver.Login()
        d.Open("DeclarePreCustomRec.aspx?MainKey=" & b)
        Assert.Equal("PC" & k, d.Value("txtPreCustomsCode"))
        Assert.Equal("2024-05-06", d.Value("dtInvoiceDate"))
        Assert.Equal(120.5D, CDec(d.Value("nmGrossWT")))
        ' Saving two fields leaves the others as stored, as the invoice code check shows, and the
        ' page shows the saved values again.
        d.Post("BtnSave", PageDriver.Fields("txtTermsOfTrade", "FOB", "nmPalletQty", "7"))
        Assert.Equal("FOB", d.Value("txtTermsOfTrade"))
        Assert.Equal("FOB", CStr(PageDriver.Scalar("select TermsOfTrade from SvcPreCusBill where PreCusBillID=@p0", b)))
        Assert.Equal(7D, CDec(PageDriver.Scalar("select PalletQty from SvcPreCusBill where PreCusBillID=@p0", b)))
        Assert.Equal("INV1", CStr(PageDriver.Scalar("select InvoiceCode from SvcPreCusBill where PreCusBillID=@p0", b)))
        d.Open("DeclarePreCustomRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtPreCustomsCode", "PN" & k))
        ' A new record's save lands on a URL carrying its own new key.
        Assert.Contains("MainKey=" & PageDriver.Scalar("select PreCusBillID from SvcPreCusBill where PreCustomsCode=@p0", "PN" & k).ToString(), d.Url)
        ' Open returns the page's HTML. A key 100000000 beyond the row finds nothing, and the page
        ' reports Load Data Error!.
        Assert.Contains("Load Data Error!", d.Open("DeclarePreCustomRec.aspx?MainKey=" & (b + 100000000)))

        ' FatherKey ties the new line to the bill. After the save the URL carries the line's own
        ' key, and the second save updates that row, setting the amount while keeping the
        ' quantity.
        d.Open("DeclarePreCustomDetailRec.aspx?FatherKey=" & b)
        d.Post("BtnSave", PageDriver.Fields("txtMaterialCode", "M" & k, "nmOrderQty", "12"))
        Dim l = NewId("select PreCusDetailID from SvcPreCusDetail where PreCusBillID=@p0", b)
        Assert.Contains("MainKey=" & l, d.Url)
        Assert.Equal("M" & k, d.Value("txtMaterialCode"))
        d.Post("BtnSave", PageDriver.Fields("nmAmount", "99.5"))
        Assert.Equal(99.5D, CDec(PageDriver.Scalar("select Amount from SvcPreCusDetail where PreCusDetailID=@p0", l)))
        Assert.Equal(12D, CDec(PageDriver.Scalar("select OrderQty from SvcPreCusDetail where PreCusDetailID=@p0", l)))
        Assert.Contains("Load Data Error!", d.Open("DeclarePreCustomDetailRec.aspx?MainKey=" & (l + 100000000)))
    End Sub

    <Fact>
    Public Sub TruckBillRecShowsSavesAndReopensTheWholeOrder()
        Dim k = Rnd.Next(1000000, 9999999).ToString()
        ' Code, address, quantity, date and car type are set in the row and must appear in their
        ' boxes, with car type 2 as the selected value of ctCarType.
        Dim t = NewId("insert into SvcTruckBill (TruckBillCode, GettingAddress, TrkQtyCount, GetBegDate, TruckCarType) values (@p0, '浦东仓', 5, '2024-04-01', 2) returning TruckBillID", "TK" & k)
        Dim d = PageDriver.Login()
        d.Open("SvcTruckBillRec.aspx?MainKey=" & t)
        Assert.Equal("浦东仓", d.Value("txtGettingAddress"))
        Assert.Equal(5D, CDec(d.Value("nmTrkQtyCount")))
        Assert.Equal("2024-04-01", d.Value("dtGetBegDate"))
        Assert.Equal("2", d.Value("ctCarType"))
        ' The link man box saves to GetContactor. Fields not posted, such as the getting address
        ' and the code, keep their stored values.
        d.Post("BtnSave", PageDriver.Fields("txtTrkLinkMan", "张三", "txtDeliveryDestination", "昆山", "nmFeeWeightCount", "88.5", "dtTrkResultDate", "2024-04-03"))
        Assert.Equal("张三", CStr(PageDriver.Scalar("select GetContactor from SvcTruckBill where TruckBillID=@p0", t)))
        Assert.Equal("昆山", CStr(PageDriver.Scalar("select DeliveryDestination from SvcTruckBill where TruckBillID=@p0", t)))
        Assert.Equal(88.5D, CDec(PageDriver.Scalar("select FeeWeightCount from SvcTruckBill where TruckBillID=@p0", t)))
        Assert.Equal(#4/3/2024#, CDate(PageDriver.Scalar("select TrkResultDate from SvcTruckBill where TruckBillID=@p0", t)))
        Assert.Equal("浦东仓", CStr(PageDriver.Scalar("select GettingAddress from SvcTruckBill where TruckBillID=@p0", t)))
        Assert.Equal("TK" & k, CStr(PageDriver.Scalar("select TruckBillCode from SvcTruckBill where TruckBillID=@p0", t)))
        ' a new order takes the next code and opens again on its key, as saved
        d.Open("SvcTruckBillRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtSendingAddress", "S" & k))
        Dim n = NewId("select TruckBillID from SvcTruckBill where SendingAddress=@p0", "S" & k)
        Assert.Contains("MainKey=" & n, d.Url)
        Assert.Equal("S" & k, d.Value("txtSendingAddress"))
        ' The new order's code begins with TK, and its maker is the logged-in user.
        Assert.StartsWith("TK", d.Value("txtTruckBillCode"))
        Assert.Equal("admin", d.Value("mtMakingPersonNo"))
        Assert.Contains("Load Data Error!", d.Open("SvcTruckBillRec.aspx?MainKey=" & (t + 100000000)))
    End Sub

    <Fact>
    Public Sub UnusualFeedbackMailsTheOpinionThroughTheConfiguredMailServer()
        Dim k = Rnd.Next(1000000, 9999999).ToString()
        Dim c = NewId("insert into SvcOrderCustomer (CustomerNo) values ('C-UF') returning OrderCustomerID")
        Dim o = NewId("insert into SvcOrderBill (OrderBillCode, OrderCustomerID) values (@p0, @p1) returning OrderBillID", "JOB" & k, c)
        Dim b = NewId("insert into TrkCarBill (CarBillFlowNo) values ('CB-UF') returning TrkCarBillID")
        ' The accident carries a unique mail address in AcdToCompany2 and status 5, and the order
        ' behind it supplies the code the mail must quote.
        Dim a = NewId("insert into TrkAccident (OrderBillID, TrkCarBillID, AcdToCompany2, AcdStatusType, VehicleNo) values (@p0, @p1, @p2, 5, '沪A12345') returning TrkAccidentID", o, b, "qc" & k & "@example.com")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSUnusualFeedback.aspx?Type=2&MainKey=" & a)
        d.Post("BtnSave", PageDriver.Fields("txtUnusualFeedback", "退货重发"))
        ' Submitting the opinion moves the status from 5 to 10 and mails it. The mail is found by
        ' its recipient and holds both the order code and the opinion.
        Assert.Contains("alert('提交意见成功！')", d.Html)
        Assert.Equal(10, CInt(PageDriver.Scalar("select AcdStatusType from TrkAccident where TrkAccidentID=@p0", a)))
        Dim mail = PageDriver.Received("SmtpSink").Last(Function(m) m.Contains("qc" & k & "@example.com"))
        Assert.Contains("JOB" & k, mail)
        Assert.Contains("退货重发", mail)
    End Sub

    ' A voucher of date d (written off) with lines (subject, debit, credit, profit centre, party); rate 0 is RMB.
    Private Shared Sub NewVoucher(ByVal d As String, ByVal code As String, ByVal rate As Decimal, ParamArray lines()() As Object)
        ' Any nonzero rate stores currency type 1 along with that rate. Each line's note is 摘要
        ' plus the voucher code, which the detail report shows.
        Dim v = NewId("insert into FinVoucher (VoucherDate, VoucherCode, VOverFlag, VInitCurrType, USDExchangRate) values (cast(@p0 as timestamp), @p1, 1, @p2, @p3) returning VoucherID",
                      d, code, If(rate = 0, 0, 1), rate)
        For Each l In lines
            PageDriver.Scalar("insert into FinVoucherFee (VoucherID, FinFeeTypeNo, VouDebitFee, VouCreditFee, VouCostCenterNo, VouObjectNo, FeeNote) values (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
                              v, l(0), l(1), l(2), l(3), l(4), "摘要" & code)
        Next
    End Sub

    Private Shared Function Rows(ByVal html As String) As String
        ' Each <tr> on one line becomes one text line, with every td or th tag replaced by a bar,
        ' so cells read |a||b| and an empty cell between two values gives four bars. Rows are
        ' joined by line feeds.
        Return String.Join(vbLf, Regex.Matches(html, "<tr>(.*?)</tr>").Select(Function(m) Regex.Replace(m.Groups(1).Value, "</?t[dh]>", "|")))
    End Function

    <Fact>
    Public Sub OperatingStatementsAndMarginPlanSetEachCentresProfitAgainstItsPlan()
        ' Years 2200 to 2899 and the k suffix keep this test's vouchers and subjects apart from
        ' other data.
        Dim y = Rnd.Next(2200, 2900), k = Rnd.Next(100000, 999999).ToString()
        ' The department user 110000005 is made with its password, and on conflict keeps a second
        ' run from failing.
        PageDriver.Scalar("insert into MTEmployee (EmployeeNo, EmployeeNameC, Password, PreviligeID, ValidFlag) values ('110000005', '大客户部', 'bms', 1, 1) on conflict do nothing")
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, FinItemCDType) values (@p0, '收入', 1), (@p1, '成本', 0), (@p2, '费用', 0)", "5101" & k, "5401" & k, "5502" & k)
        ' In March centre 055 has income 1000 (a credit on the income subject), cost 600 and
        ' expense 100, and centre 056 has income 500. The May voucher lies outside the range.
        NewVoucher(y & "-03-10", "V1" & k, 0, {"5101" & k, 0, 1000, "055", ""}, {"5401" & k, 600, 0, "055", ""}, {"5502" & k, 100, 0, "055", ""}, {"5101" & k, 0, 500, "056", ""})
        NewVoucher(y & "-05-02", "V2" & k, 0, {"5101" & k, 0, 9999, "055", ""})
        PageDriver.Scalar("insert into SvcSalesPlan (SalesPlanYear, SalesPlanMonth, SalesPlansessionNo, SalesPlanAmount, SalesPlanMarginAcount) values (@p0, 3, '055', 2000, 500)", y)
        Dim march = PageDriver.Fields("CtlQuery1$f84001002", y & "-03-01", "CtlQuery1$f84001003", y & "-03-31")
        For Each page In {"BMSOperatingStatement", "BMSOperatingStatementNew"}
            Dim d = PageDriver.Login("110000005", "bms")
            d.Open(page & ".aspx")
            Dim all = Rows(d.Post("", march))
            ' For 055, with plan 2000 and margin plan 500, income 1000 is 50.00 percent of plan.
            ' The margin 1000−600 = 400 is 80.00 percent of 500, and 400 less the expense of 100
            ' leaves 300. 056 has no plan, so its rates are blank. The group row shows 1500 at
            ' 75.00 percent, a margin of 900 at 180.00 percent, and a profit of 800.
            Assert.Contains("|055||2000.00||1000.00||50.00||600.00||400.00||500.00||80.00||100.00||300.00|", all)
            Assert.Contains("|056||0.00||500.00||||0.00||500.00||0.00||||0.00||500.00|", all)
            Assert.Contains("|集团||2000.00||1500.00||75.00||600.00||900.00||500.00||180.00||100.00||800.00|", all)
            ' Filtering on 055 drops 056, and the group row then sums 055 alone.
            march("CtlQuery1$f84001001") = "055"
            Dim one = Rows(d.Post("", march))
            Assert.DoesNotContain("|056|", one)
            Assert.Contains("|集团||2000.00||1000.00|", one)
            ' A centre other than the user's own is refused with a message.
            march("CtlQuery1$f84001001") = "099"
            Assert.Contains("您只可查看集团数据以及大客户部", d.Post("", march))
            ' Removing the filter matters because march is reused by the next page of the loop.
            ' The default admin login is refused for these reports.
            march.Remove("CtlQuery1$f84001001")
            d = PageDriver.Login()
            d.Open(page & ".aspx")
            Assert.Contains("您无权查看该表的数据", d.Post("", march))
        Next
        Dim p = PageDriver.Login()
        p.Open("BMSsalesMarginPlan.aspx")
        ' The margin plan page lists 055 by month for year y: March as above, and May with plan 0,
        ' income 9999 and blank rates.
        Dim plan = Rows(p.Post("", PageDriver.Fields("CtlQuery1$f84004001", y.ToString(), "CtlQuery1$f84004002", "055")))
        Assert.Contains("|055||" & y & "-03||2000.00||1000.00||50.00||500.00||400.00||80.00|", plan)
        Assert.Contains("|055||" & y & "-05||0.00||9999.00||||0.00||9999.00|||", plan)
        Assert.DoesNotContain("|056|", plan)
    End Sub

    <Fact>
    Public Sub SubjectBalanceAndDetailCarryTheOpeningIntoThePeriod()
        Dim y = Rnd.Next(2200, 2900), k = Rnd.Next(100000, 999999).ToString()
        ' Parent p has the children c and o, whose codes append 01 and 02.
        Dim p = "11" & k, c = p & "01", o = p & "02"
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, FinItemCDType) values (@p0, '应收', 0), (@p1, '应收客户', 0), (@p2, '应收其他', 0)", p, c, o)
        ' The January USD voucher at rate 7 debits c with 700, which becomes March's opening. The
        ' April voucher lies after the range.
        NewVoucher(y & "-01-15", "VA" & k, 7, {c, 700, 0, "055", "OBJ1"}, {o, 0, 700, "055", "OBJ1"})
        NewVoucher(y & "-03-10", "VB" & k, 0, {c, 0, 200, "055", "OBJ1"}, {o, 200, 0, "055", "OBJ1"})
        NewVoucher(y & "-03-20", "VC" & k, 0, {c, 50, 0, "056", ""}, {o, 0, 50, "056", ""})
        NewVoucher(y & "-04-01", "VD" & k, 0, {c, 1, 0, "056", ""}, {o, 0, 1, "056", ""})
        Dim d = PageDriver.Login()
        Dim march = PageDriver.Fields("CtlQuery1$f84002001", y & "-03-01", "CtlQuery1$f84002002", y & "-03-31", "CtlQuery1$f84002003", c)
        ' level, code, name, then opening, period and closing, debit and credit
        d.Open("BMSReport_FinalSubject_Balance.aspx")
        ' For c in March the opening is 700 debit, the period has a debit of 50 (VC) and a credit
        ' of 200 (VB), and the closing is 700+50−200 = 550 debit.
        Assert.Contains("|4||" & c & "||应收客户||700.00||0.00||50.00||200.00||550.00||0.00|", Rows(d.Post("", march)))
        ' the later copy keeps the currency: the USD voucher's 100 (700 at 7) opens, the RMB ones move
        d.Open("BMSReport_FinalSubject_Balance_New1.aspx")
        ' With f84002005 set to 1 each currency gets a row with original and local columns. The
        ' RMB row opens at 0, and its 50 debit less 200 credit closes as 150 on the credit side.
        march("CtlQuery1$f84002005") = "1"
        Dim cur = Rows(d.Post("", march))
        Assert.Contains("|" & c & "||应收客户||RMB||0.00||0.00||0.00||0.00||50.00||50.00||200.00||200.00||0.00||0.00||150.00||150.00|", cur)
        Assert.Contains("|" & c & "||应收客户||USD||100.00||700.00||0.00||0.00||0.00||0.00||0.00||0.00||100.00||700.00||0.00||0.00|", cur)
        ' the parent holds both children; by auxiliary account, one row each
        march("CtlQuery1$f84002003") = p : march("CtlQuery1$f84002004") = "1"
        ' By account and party, parent p's 055/OBJ1 row sums c's 200 credit and o's 200 debit and
        ' closes at 0, while c's 056 row keeps its 50 debit.
        Dim aux = Rows(d.Post("", march))
        Assert.Contains("|3||" & p & "||应收||RMB||0.00||0.00||0.00||0.00||200.00||200.00||200.00||200.00||0.00||0.00||0.00||0.00||055||OBJ1|", aux)
        Assert.Contains("|4||" & c & "||应收客户||RMB||0.00||0.00||0.00||0.00||50.00||50.00||0.00||0.00||50.00||50.00||0.00||0.00||056||", aux)

        ' each line of March with the balance after it, and the other subject of its voucher
        d.Open("BMSReport_FinalSubject_Detail.aspx")
        ' With the currency split off, each March line shows the balance after it: 700 less VB's
        ' 200 gives 500, then VC's 50 gives 550. o appears as the other subject of each voucher,
        ' and the January and April vouchers list no line.
        Dim lines = Rows(d.Post("", PageDriver.Fields("CtlQuery1$f84002001", y & "-03-01", "CtlQuery1$f84002002", y & "-03-31", "CtlQuery1$f84002003", c, "CtlQuery1$f84002005", "0")))
        Assert.Contains("|" & y & "-03-10||" & c & "||VB" & k & "||摘要VB" & k & "||1||0.00||200.00||500.00||0.00||" & o & "||055||OBJ1|", lines)
        Assert.Contains("|" & y & "-03-20||" & c & "||VC" & k & "||摘要VC" & k & "||1||50.00||0.00||550.00||0.00||" & o & "||056|", lines)
        Assert.DoesNotContain("VA" & k, lines)
        Assert.DoesNotContain("VD" & k, lines)
    End Sub
End Class
