' Truck fees, car bills, their vouchers and invoices, driven through the running site.
Public Class TruckFeeTests
    ''' <summary>
    ''' One generator shared by every test; Code draws from it to make fresh customer, carrier and
    ''' group numbers.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function NewId(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function

    ''' <summary>
    ''' Appends a seven-digit number from 1000000 to 9999998 to the head, so Code("CR") gives
    ''' something like "CR" plus seven digits. Rows one run makes are thus unlikely to meet rows
    ''' left by another.
    ''' </summary>
    Private Shared Function Code(ByVal strHead As String) As String
        Return strHead & Rnd.Next(1000000, 9999999).ToString()
    End Function

    <Fact>
    Public Sub CarFeeRecSharesACarsFeeOutToItsOrdersByNetWeightTheLastTakingTheCents()
        Dim strCarrier As String = Code("CR")
        Dim b As Integer = NewId("insert into TrkCarBill (TruckCarrierNo) values (@p0) returning TrkCarBillID", strCarrier)
        Dim aOrders As New List(Of Integer)
        ' Three orders weighing 350, 300 and 300 kg; only the 350 kg one gets 50 kg of bad weight,
        ' so each order nets 300.
        For Each w In {350D, 300D, 300D}
            Dim o As Integer = NewId("insert into SvcOrderBill (OBLInnerType) values (182) returning OrderBillID")
            PageDriver.Scalar("insert into TrkTransBill (TrkCarBillID, OrderBillID, TransBillWT, TansBillBadWT) values (@p0, @p1, @p2, @p3)", b, o, w, If(w = 350D, 50D, 0D))
            aOrders.Add(o)
        Next
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCarFeeRec.aspx?CarBillID=" & b)
        Assert.Equal(strCarrier, d.Value("mtFeeObjectNo"))
        ' The page proposes the car's net weight as its unit count: 350 + 300 + 300 − 50 = 900.
        Assert.Equal("900", d.Value("nmUnit"))
        ' 100 over three equal 300 kg shares is 33.333…, which cannot split evenly into cents.
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "TF1", "nmUnitPrice", "0.1", "nmTotalFeeAmount", "100", "ctCurrencyType", "0"))
        Assert.Contains("Save data successfully", d.Html)
        ' Collects the car fee's per-order rows (InnerType 100, tied to the car bill through
        ' SvcOrderFee), sorted by OrderBillID; the test expects that order to match aOrders.
        Dim strFees As String = CStr(PageDriver.Scalar("select string_agg(a.OrderBillID||':'||a.TotalFeeAmount::float8||':'||a.Unit::float8||':'||a.CreditDebitType||':'||a.FeeObjectNo, ',' order by a.OrderBillID) from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.TrkCarBillID=@p0 and a.InnerType=100", b))
        ' The first two orders get 33.33 each and the last takes the rest, 100 − 66.66 = 33.34.
        ' Every row is a payable (0) to the carrier for 300 units.
        Assert.Equal(String.Format("{0}:33.33:300:0:{3},{1}:33.33:300:0:{3},{2}:33.34:300:0:{3}", aOrders(0), aOrders(1), aOrders(2), strCarrier), strFees)
    End Sub

    <Fact>
    Public Sub CarFeeRecGivesTheLastOrderTheRestOfAnEditedUnitCount()
        Dim b As Integer = NewId("insert into TrkCarBill (TruckCarrierNo) values (@p0) returning TrkCarBillID", Code("CR"))
        ' Weights 100, 100 and 200 kg make 400 kg, but the post below overrides the unit count
        ' with 500.
        For Each w In {100D, 100D, 200D}
            PageDriver.Scalar("insert into TrkTransBill (TrkCarBillID, OrderBillID, TransBillWT, TansBillBadWT) values (@p0, @p1, @p2, 0)", b, NewId("insert into SvcOrderBill (OBLInnerType) values (182) returning OrderBillID"), w)
        Next
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCarFeeRec.aspx?CarBillID=" & b)
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "TF1", "nmUnit", "500", "nmTotalFeeAmount", "100", "ctCurrencyType", "0"))
        Assert.Contains("Save data successfully", d.Html)
        ' Units are not scaled to 500/400: the first orders keep their own weights and the last
        ' takes 500 − 100 − 100 = 300.
        Assert.Equal("100,100,300", CStr(PageDriver.Scalar("select string_agg(a.Unit::float8::text, ',' order by a.OrderBillID) from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.TrkCarBillID=@p0 and a.InnerType=100", b)))
    End Sub

    <Fact>
    Public Sub FeeVoucherRecNumbersANewReceiptVoucherAndSavesItOverOnReopening()
        Dim strObj As String = Code("CU")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSFeeVoucherRec.aspx")
        ' A new voucher on this page starts as type 4.
        Assert.Equal("4", d.Value("ctVoucherType"))
        d.Post("BtnSave", PageDriver.Fields("mtVoucherObjNo", strObj, "ctVCdtDbtType", "1", "txtVInitFeeAmount", "250", "ctVInitCurrType", "1", "nmUSDExchangRate", "7", "dtVoucherDate", "2026-11-21"))
        ' The object number is random, so it finds exactly the voucher just saved.
        Dim v As Integer = NewId("select VoucherID from FinVoucher where VoucherObjNo=@p0", strObj)
        ' After the first save the page reopens on the stored voucher's key.
        Assert.EndsWith("TMSFeeVoucherRec.aspx?MainKey=" & v, d.Url)
        ' The first save gives the voucher a number of PZ plus eight digits.
        Assert.Matches("^PZ\d{8}$", d.Value("txtVoucherCode"))
        Assert.Equal("250", d.Value("txtVInitFeeAmount"))
        d.Post("BtnSave", PageDriver.Fields("txtVInitFeeAmount", "260", "txtVoucherNote", "运费"))
        ' count(*) over () counts every voucher of this object. A 1 shows the second save updated
        ' the row rather than adding one, and the type stayed 4.
        Assert.Equal("260|运费|4|1", CStr(PageDriver.Scalar("select VInitFeeAmount::float8||'|'||VoucherNote||'|'||VoucherType||'|'||count(*) over () from FinVoucher where VoucherObjNo=@p0", strObj)))
    End Sub

    <Fact>
    Public Sub FeeVoucherRecKeepsTheNumberItGivesAStoredVoucherWithoutACode()
        ' A stored voucher whose VoucherCode is an empty string.
        Dim v As Integer = NewId("insert into FinVoucher (VoucherObjNo, VoucherCode, VoucherType) values (@p0, '', 4) returning VoucherID", Code("CU"))
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSFeeVoucherRec.aspx?MainKey=" & v)
        ' A save with no changed fields is enough to give it a PZ number.
        d.Post("BtnSave")
        Dim strCode As String = CStr(PageDriver.Scalar("select VoucherCode from FinVoucher where VoucherID=@p0", v))
        Assert.Matches("^PZ\d{8}$", strCode)
        ' A second save keeps that number instead of issuing a new one.
        d.Post("BtnSave")
        Assert.Equal(strCode, CStr(PageDriver.Scalar("select VoucherCode from FinVoucher where VoucherID=@p0", v)))
    End Sub

    ''' <summary>A truck order of customer strCustomer (carrier strCarrier) with one cargo item of 10 pieces and dWT kg in stock; returns the order and its stock item.</summary>
    Private Shared Function NewStockedOrder(ByVal strCustomer As String, ByVal strCarrier As String, ByVal dWT As Decimal) As Integer()
        ' Makes the customer and carrier master records. "on conflict do nothing" lets a second
        ' call with the same pair, as in the car bill test, go through.
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values (@p0, @p0||'公司'), (@p1, @p1||'物流') on conflict do nothing", strCustomer, strCarrier)
        ' The customer record fixes the carrier, which the car bill page later proposes as the
        ' truck carrier.
        Dim c As Integer = NewId("insert into SvcOrderCustomer (CustomerNo, SubCustomerNo, FixCarrierNo, FixShippingDate, FixArriveDate) values (@p0, @p0, @p1, '2026-12-01', '2026-12-03') returning OrderCustomerID", strCustomer, strCarrier)
        Dim o As Integer = NewId("insert into SvcOrderBill (OBLInnerType, OrderCustomerID, MakingDate, StatusOrderBillType, VANType) values (182, @p0, now(), 5, 0) returning OrderBillID", c)
        ' One cargo item of 10 pieces and dWT kg; its stock item below holds all of it in, with
        ' nothing out yet.
        Dim ci As Integer = NewId("insert into TrkCargoItem (OrderBillID, CargoItemQty, CargoItemWT, CargoItemVol) values (@p0, 10, @p1, 2) returning TrkCargoItemID", o, dWT)
        Dim st As Integer = NewId("insert into TrkStock (OrderBillID, StockSiteNo) values (@p0, 'S14') returning TrkStockID", o)
        Dim si As Integer = NewId("insert into TrkStockItem (TrkStockID, TrkCargoItemID, StockItemInQty, StockItemInWT, StockItemInVol, StockItemOutQty, StockItemOutWT, StockItemOutVol) values (@p0, @p1, 10, @p2, 2, 0, 0, 0) returning TrkStockItemID", st, ci, dWT)
        ' Element 0 is the order and element 1 the stock item; the car bill page takes stock item
        ' ids in lKeyID.
        Return {o, si}
    End Function

    <Fact>
    Public Sub CarBillRecCarriesTheTestsOrdersAndItsFeesGoOnAVoucherAnInvoiceAndTheTruckLists()
        Dim strCustomer As String = Code("CU"), strCarrier As String = Code("CR")
        ' Two orders of the same customer and carrier, 300 kg and 200 kg.
        Dim a1 = NewStockedOrder(strCustomer, strCarrier, 300), a2 = NewStockedOrder(strCustomer, strCarrier, 200)
        Dim d = PageDriver.Login()
        ' lKeyID lists the two stock items and dQty loads all 10 pieces of each onto one truck.
        d.Open("TMS/TMSCarBillRec.aspx?cartype=0&lKeyID=" & a1(1) & "," & a2(1) & "&dQty=10,10")
        Assert.Equal(strCarrier, d.Value("mtTruckCarrierNo"))
        d.Post("BtnSave", PageDriver.Fields("txtCarCode", "沪A" & strCarrier, "txtDriverMobile", "13800000014", "nmDistanceStd", "120"))
        ' The new car bill's id is read from the MainKey in the URL the save lands on.
        Dim b As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        Assert.Equal("沪A" & strCarrier, d.Value("txtCarCode"))
        Assert.Equal("120", d.Value("nmDistanceStd"))
        ' Loading every piece carries each order's full weight onto its transport bill: 300 and
        ' 200.
        Assert.Equal(String.Format("{0}:300,{1}:200", a1(0), a2(0)), CStr(PageDriver.Scalar("select string_agg(OrderBillID||':'||TransBillWT::float8, ',' order by OrderBillID) from TrkTransBill where TrkCarBillID=@p0", b)))
        d.Post("BtnSave", PageDriver.Fields("txtCarSealCode", "SEAL14"))
        ' A second save changing only the seal keeps the carrier and leaves the bill stowed
        ' (StowageFlag 1).
        Assert.Equal("SEAL14|" & strCarrier & "|1", CStr(PageDriver.Scalar("select CarSealCode||'|'||TruckCarrierNo||'|'||StowageFlag from TrkCarBill where TrkCarBillID=@p0", b)))

        ' The car bill's own order (kind 800) holds the fees of the car as a whole; no page makes it, so the test gives the car one.
        Dim o800 As Integer = NewId("insert into SvcOrderBill (OBLInnerType, MakingDate) values (800, now()) returning OrderBillID")
        ' Links the kind-800 order to the car bill.
        PageDriver.Scalar("update TrkCarBill set OrderBillID=@p0 where TrkCarBillID=@p1", o800, b)
        d.Open("TMS/TMSFeeRec.aspx?CarBillID=" & b & "&CreditDebitType=0&AccountType=0")
        Assert.Contains("运单费用页面", d.Html)
        ' 0.3 × 500 = 150. The URL asks for account type 0, but the post sets 4, a fee collected
        ' for the customer.
        d.Post("BtnSave", PageDriver.Fields("mtFeeObjectNo", strCarrier, "mtFeeTypeNo", "TF1", "nmUnitPrice", "0.3", "nmUnit", "500", "nmTotalFeeAmount", "150", "ctCurrencyType", "0", "ctAccountType", "4"))
        Dim f1 As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        Assert.Equal("150", d.Value("nmTotalFeeAmount"))
        ' The fee sits on the kind-800 order, is tied to the car bill through SvcOrderFee, and is
        ' a payable (0) to the carrier of inner type 100.
        Assert.Equal(String.Format("{0}|{1}|0|100|{2}", o800, b, strCarrier), CStr(PageDriver.Scalar("select a.OrderBillID||'|'||f.TrkCarBillID||'|'||a.CreditDebitType||'|'||a.InnerType||'|'||a.FeeObjectNo from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where a.AccountID=@p0", f1)))

        Dim g As String = Code("G")
        ' A cost group of type 3 with no customer, class T1.
        PageDriver.Scalar("insert into MTFeeGroup (FeeGroupNo, FeeGroupNameC, FeeGroupType, CustomerNo, ClassNo) values (@p0, '运输成本', 3, '', 'T1')", g)
        ' TF2 is priced 80 with no minimum. TF3 is priced 50 with a minimum fee of 70.
        PageDriver.Scalar("insert into TsInputFee (FeeGroupNo, FeeTypeNo, DefObjectNo, CreditDebitType, AccountType, CurrencyType, UnitPrice, UnitType, MinFee) values (@p0, 'TF2', @p1, 0, 0, 0, 80, 0, 0), (@p0, 'TF3', @p1, 0, 0, 0, 50, 0, 70)", g, strCarrier)
        d.Open("TMS/TMS_HBLFeeQuickGroup.aspx?CarBillID=" & b & "&CreditDebitType=0&otype=2")
        ' Posting the group number without a button fills the grid from the group's fee lines.
        d.Post("", PageDriver.Fields("mtFeeGroupNo", g))
        ' Two rows fill: TF2 at 80, and TF3 at 70, its minimum rather than its price of 50. An
        ' empty third row shows nothing more was added.
        Assert.Equal("TF2|80|TF3|70|", d.Value("CtlGridEdit1$0_2") & "|" & d.Value("CtlGridEdit1$0_10") & "|" & d.Value("CtlGridEdit1$1_2") & "|" & d.Value("CtlGridEdit1$1_10") & "|" & d.Value("CtlGridEdit1$2_2"))
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_10", "80", "CtlGridEdit1$1_10", "70"))
        ' Both group fees are booked on the car's own order and tied to the car bill.
        Assert.Equal(String.Format("TF2:80:{0}:{1},TF3:70:{0}:{1}", o800, b), CStr(PageDriver.Scalar("select string_agg(a.FeeTypeNo||':'||a.TotalFeeAmount::float8||':'||a.OrderBillID||':'||f.TrkCarBillID, ',' order by a.FeeTypeNo) from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.TrkCarBillID=@p0 and a.FeeTypeNo in ('TF2','TF3') and a.FeeObjectNo=@p1 and a.CreditDebitType=0", b, strCarrier)))

        d.Open("TMS/TMSCarFeeRec.aspx?CarBillID=" & b)
        ' The unit count is the orders' net weight, 300 + 200 = 500.
        Assert.Equal("500", d.Value("nmUnit"))
        ' The car fee page shares this 100 cost out to the two orders.
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "TF4", "nmTotalFeeAmount", "100", "ctCurrencyType", "0"))

        ' A fee collected for the customer (AccountType 4) is copied to him as a receivable once finance has confirmed it.
        d.Open("TMS/TMSCopyFeeRec.aspx?OrderFeeID=" & f1 & "&OrderBillID=" & a1(0) & "&CreditDebitType=1&AccountType=4")
        ' An AccountType 4 fee that finance has not confirmed cannot be copied.
        Assert.Contains("该费用不符合代收代付和费用确认的逻辑", d.Html)
        PageDriver.Scalar("update SvcAccount set ConfirmFlag=1 where AccountID=@p0", f1)
        d.Open("TMS/TMSCopyFeeRec.aspx?OrderFeeID=" & f1 & "&OrderBillID=" & a1(0) & "&CreditDebitType=1&AccountType=4")
        ' The copy is offered to the order's customer for the same 150.
        Assert.Equal(strCustomer, d.Value("mtFeeObjectNo"))
        Assert.Equal("150", d.Value("nmTotalFeeAmount"))
        d.Post("BtnSave")
        Assert.Contains("保存成功", d.Html)
        ' The copy is found as a receivable (1) on the first order, billed to the customer.
        Dim f2 As Integer = NewId("select AccountID from SvcAccount where OrderBillID=@p0 and CreditDebitType=1 and FeeObjectNo=@p1", a1(0), strCustomer)
        ' The copy keeps the amount, account type 4, fee type TF1 and inner type 100.
        Assert.Equal("150|4|TF1|100", CStr(PageDriver.Scalar("select a.TotalFeeAmount::float8||'|'||a.AccountType||'|'||f.FeeTypeNo||'|'||a.InnerType from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where a.AccountID=@p0", f2)))
        d.Open("TMS/TMSFeeRec.aspx?MainKey=" & f2)
        Assert.Equal("150|" & strCustomer & "|1", d.Value("nmTotalFeeAmount") & "|" & d.Value("mtFeeObjectNo") & "|" & d.Value("ctCreditDebitType"))

        ' The carrier is paid what the car cost: a payment voucher writes its five fees off.
        Dim strAccs As String = CStr(PageDriver.Scalar("select string_agg(a.AccountID::text, ',' order by a.AccountID) from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.TrkCarBillID=@p0 and a.CreditDebitType=0", b))
        ' The five payables are TF1 150, TF2 80, TF3 70 and the two shares of the 100 car fee, so
        ' 150 + 80 + 70 + 100 = 400.
        d.Open("TMS/TMSFinvoucherRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtVoucherObjNo", strCarrier, "ctVCdtDbtType", "0", "txtVInitFeeAmount", "400", "ctVInitCurrType", "0", "dtVoucherDate", "2026-12-05"))
        Dim v As Integer = NewId("select VoucherID from FinVoucher where VoucherObjNo=@p0", strCarrier)
        ' The write-off page takes the voucher and the comma-separated accounts, and proposes the
        ' whole 400.
        d.Open("TMSAccOver.aspx?VoucherID=" & v & "&AccountIDs=" & strAccs)
        Assert.Equal("400", d.Value("nmOverFeeAmount"))
        d.Post("BtnSave")
        d.Open("TMS/TMSFinvoucherRec.aspx?MainKey=" & v)
        ' The voucher is saved again after the write-off, and the reopened page then shows its
        ' made, credit and written-off totals.
        d.Post("BtnSave")
        d.Open("TMS/TMSFinvoucherRec.aspx?MainKey=" & v)
        Assert.Equal("400|400|400", d.Value("nmVPayMakeAmount") & "|" & d.Value("nmVPayMakeCreditAmount") & "|" & d.Value("nmVOverFeeAmount"))
        ' No amount is left open, and sum(1 − OverFlag) = 0 means every one of the five accounts
        ' is flagged as written off.
        Assert.Equal("0|0", CStr(PageDriver.Scalar("select sum(TotalFeeAmount-OverFeeAmount)::float8||'|'||sum(1-OverFlag) from SvcAccount where AccountID in (" & strAccs & ")")))
        ' OK confirms the voucher, setting both its confirm flag and status to 1.
        d.Post("BtnOK")
        Assert.Equal("1|1", CStr(PageDriver.Scalar("select VConfirmFlag||'|'||VoucherStatus from FinVoucher where VoucherID=@p0", v)))
        d.Open("TMS/TMSFinvoucherRec.aspx?MainKey=" & v)
        ' A confirmed voucher's number can no longer be edited.
        Assert.Contains("readonly", Regex.Match(d.Html, "<input[^>]*name=""txtVoucherCode""[^>]*>").Value)

        ' The customer is invoiced the copied fee; the invoice reads back with its amount and takes its number.
        PageDriver.Scalar("insert into SvcInvoice (InvoiceCode) values ('')")  ' TMSOpAccount takes invoice 1 for none
        ' Invoices the copied receivable; the invoice id is then read back from the account's
        ' InvoID.
        d.Open("SvcInvoiceinfo.aspx?CreditDebitType=1&FeeIDs=" & f2)
        d.Post("BtnSave")
        Dim k As Integer = NewId("select InvoID from SvcAccount where AccountID=@p0", f2)
        d.Open("TMS/TMSInvoiceRec.aspx?MainKey=" & k)
        Assert.Equal("150|" & strCustomer, d.Value("nmTotalFeeAmount") & "|" & d.Value("mtAccountObjectNo"))
        ' Gives the invoice its number, which the reopened page shows.
        d.Post("BtnSave", PageDriver.Fields("txtAccountCode", "FP" & strCustomer))
        d.Open("TMS/TMSInvoiceRec.aspx?MainKey=" & k)
        Assert.Equal("FP" & strCustomer, d.Value("txtAccountCode"))

        ' The truck profit list counts the orders' fees: the car's shared cost and the customer's income.
        d.Open("TMS/TMSFeeFinanceProfit.aspx?AttSQL=" & Uri.EscapeDataString(" And SvcOrderCustomer.CustomerNo='" & strCustomer & "'"))
        ' A bare post runs the list.
        d.Post()
        ' Takes the first table row that mentions the customer and replaces every tag with "|",
        ' leaving its cells between pipes.
        Dim strRow As String = Regex.Replace(Regex.Match(d.Html, "<tr[^>]*>(?:(?!</tr>).)*" & strCustomer & ".*?</tr>", RegexOptions.Singleline).Value, "<[^>]+>", "|")
        ' Expects a cost of 100 (the car fee shared to the orders), income of 150 and a profit of
        ' 150 − 100 = 50. Trailing ".0" digits are allowed.
        Assert.Matches("\|100(\.0+)?\|.*\|150(\.0+)?\|.*\|50(\.0+)?\|", strRow)

        ' A fee of the car's own order opens the car bill, an invoiced fee its invoice.
        d.Open("TMS/TMSOpAccount.aspx?Type=2&AccountID=" & f1)
        Assert.EndsWith("TMS/TMSCarBillRec.aspx?MainKey=" & b, d.Url)
        Assert.Equal("SEAL14", d.Value("txtCarSealCode"))
        ' Type 4 sends an invoiced fee to its invoice.
        d.Open("TMS/TMSOpAccount.aspx?Type=4&AccountID=" & f2)
        Assert.EndsWith("TMS/TMSInvoiceRec.aspx?MainKey=" & k, d.Url)
        Assert.Equal("FP" & strCustomer, d.Value("txtAccountCode"))
    End Sub

    <Fact>
    Public Sub HBLFeeQuickGroupOpensForAnOrderWithAnAgentButNoPort()
        ' The order has an agent but no port.
        Dim o As Integer = NewId("insert into SvcOrderBill (AgentNo) values ('AG-HBL') returning OrderBillID")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMS_HBLFeeQuickGroup.aspx?OrderBillID=" & o & "&CreditDebitType=0")
        ' The page opens with 1 in the first grid row's seventh column.
        Assert.Equal("1", d.Value("CtlGridEdit1$0_7"))
    End Sub

    <Fact>
    Public Sub SpecialFeeRecBooksACarsSpecialFeeButNoCostOnASignedOrder()
        Dim strCarrier As String = Code("CR")
        Dim b As Integer = NewId("insert into TrkCarBill (TruckCarrierNo) values (@p0) returning TrkCarBillID", strCarrier)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSSpecialFeeRec.aspx?CarBillID=" & b & "&CreditDebitType=0&AccountType=0")
        Assert.Contains("运单特殊费用页面", d.Html)
        ' A new special fee starts with cost centre 036, department SGL and project type 1.
        Assert.Equal("036|SGL|1", d.Value("mtCostcenter") & "|" & d.Value("mtDepartmentNo") & "|" & d.Value("ctFinItemProjectType"))
        d.Post("BtnSave", PageDriver.Fields("mtFeeObjectNo", strCarrier, "mtFeeTypeNo", "TF9", "nmTotalFeeAmount", "35", "ctCurrencyType", "0"))
        Assert.Contains("Save Data successfully", d.Html)
        ' The special fee carries the car bill both on the account and through SvcOrderFee, with
        ' no order (coalesce gives 0).
        Assert.Equal(String.Format("35|{0}|{0}|0|036|1", b), CStr(PageDriver.Scalar("select a.TotalFeeAmount::float8||'|'||a.CarBillID||'|'||f.TrkCarBillID||'|'||coalesce(a.OrderBillID,0)||'|'||a.Costcenter||'|'||a.FinItemProjectType from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where a.FeeObjectNo=@p0", strCarrier)))
        ' Status 200 is the signed order that this page refuses.
        Dim o As Integer = NewId("insert into SvcOrderBill (OBLInnerType, StatusOrderBillType) values (182, 200) returning OrderBillID")
        ' The page reads the order from the OrdetBillID parameter.
        d.Open("TMS/TMSSpecialFeeRec.aspx?OrdetBillID=" & o & "&CreditDebitType=1&AccountType=0")
        Assert.Contains("订单已签收,无法添加成本费用", d.Html)
        ' On a signed order the page shows a message and disables Save.
        Assert.Contains("disabled", Regex.Match(d.Html, "<input[^>]*id=""BtnSave""[^>]*>").Value)
    End Sub

    <Fact>
    Public Sub ConBillFeeRecBooksAFeeOnAConsolidatedBillOfTheOrder()
        Dim strCustomer As String = Code("CU")
        Dim o As Integer = NewId("insert into SvcOrderBill (OBLInnerType) values (182) returning OrderBillID")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSConBillFeeRec.aspx?OrderBillID=" & o & "&ConBillID=77&CreditDebitType=1")
        Assert.Equal("1", d.Value("ctCreditDebitType"))
        ' 12 × 5 = 60, booked as a receivable (1) with a note.
        d.Post("BtnSave", PageDriver.Fields("mtFeeObjectNo", strCustomer, "mtFeeTypeNo", "TF5", "nmUnitPrice", "12", "nmUnit", "5", "nmTotalFeeAmount", "60", "ctCurrencyType", "0", "txtOrderFeeNote", "拼车费"))
        Dim k As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        Assert.Equal("60", d.Value("nmTotalFeeAmount"))
        Assert.Equal("拼车费", d.Value("txtOrderFeeNote"))
        ' The fee is on the order, tied to consolidated bill 77, and of inner type 100.
        Assert.Equal(String.Format("{0}|77|60|1|100", o), CStr(PageDriver.Scalar("select a.OrderBillID||'|'||f.ConBillID||'|'||a.TotalFeeAmount::float8||'|'||a.CreditDebitType||'|'||a.InnerType from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where a.AccountID=@p0", k)))
    End Sub

    <Fact>
    Public Sub CarBillCityRecSavesANewCityCarBillAndSavesItOverOnReopening()
        Dim strCar As String = Code("沪B")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCarBillCityRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtCarCode", strCar, "ctCarBillType", "1", "nmCarTotalWT", "800", "dtCarPreDepartDate", "2026-12-08 09:30"))
        ' The new city car bill's id comes from the URL the first save lands on.
        Dim b As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        Assert.Equal("800", d.Value("nmCarTotalWT"))
        ' Once saved, the page shows the car's fee section.
        Assert.Contains("运单费用", d.Html)
        d.Post("BtnSave", PageDriver.Fields("txtDriverMobile", "13900000014"))
        ' The second save changed only the mobile. Everything from the first save survives, and
        ' the maker is the logged-in admin.
        Assert.Equal(strCar & "|1|800|13900000014|2026-12-08 09:30|admin", CStr(PageDriver.Scalar("select CarCode||'|'||CarBillType||'|'||CarTotalWT::float8||'|'||DriverMobile||'|'||to_char(CarPreDepartDate,'YYYY-MM-DD HH24:MI')||'|'||MakingPersonNo from TrkCarBill where TrkCarBillID=@p0", b)))
    End Sub

    <Fact>
    Public Sub FeeInputGrpEntersAFeeGroupOnAnOrderAndBillsItButNeedsADocument()
        Dim strCustomer As String = Code("CU"), g As String = Code("G")
        Dim a = NewStockedOrder(strCustomer, Code("CR"), 100)
        ' A customer-specific group of class T2.
        PageDriver.Scalar("insert into MTFeeGroup (FeeGroupNo, FeeGroupNameC, FeeGroupType, CustomerNo, ClassNo) values (@p0, '运输收入', 3, @p1, 'T2')", g, strCustomer)
        ' TF6 is priced 90; TF7 is priced 0.
        PageDriver.Scalar("insert into TsInputFee (FeeGroupNo, FeeTypeNo, CreditDebitType, AccountType, CurrencyType, UnitPrice, UnitType, MinFee) values (@p0, 'TF6', 1, 0, 0, 90, 0, 0), (@p0, 'TF7', 1, 0, 0, 0, 0, 0)", g)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSFeeInputGrp.aspx?FromType=6")
        ' Without an order id the page reports that the parameter ID cannot be empty.
        Assert.Contains("参数ID不能为空", d.Html)
        d.Open("TMS/TMSFeeInputGrp.aspx?FromType=1&OrderBillID=" & a(0))
        d.Post("", PageDriver.Fields("mtFeeGroupNo", g))
        ' Row 0 shows the customer, TF6 at 90 and class T2; row 1 shows TF7 at 0.
        Assert.Equal(strCustomer & "|TF6|90|T2|TF7|0", d.Value("CtlGridEdit1$0_1") & "|" & d.Value("CtlGridEdit1$0_2") & "|" & d.Value("CtlGridEdit1$0_8") & "|" & d.Value("CtlGridEdit1$0_12") & "|" & d.Value("CtlGridEdit1$1_2") & "|" & d.Value("CtlGridEdit1$1_8"))
        ' Sets row 0's seventh column to 2 and its amount to 180, that is 2 × 90.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_7", "2", "CtlGridEdit1$0_8", "180"))
        Assert.Equal(strCustomer & ":TF6:180:1:T2", CStr(PageDriver.Scalar("select string_agg(a.FeeObjectNo||':'||a.FeeTypeNo||':'||a.TotalFeeAmount::float8||':'||a.CreditDebitType||':'||f.ClassNo, ',') from SvcOrderFee f join SvcAccount a on a.AccountID=f.AccountID where f.OrderBillID=@p0", a(0))))
        ' Only TF6 is stored: the TF7 row, left at 0, makes no fee.
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from SvcOrderFee where OrderBillID=@p0", a(0))))
    End Sub

    <Fact>
    Public Sub OrderSubFeeAddsAFeeLineToAnOrderAndItsCarAndLocksABilledOne()
        Dim strCustomer As String = Code("CU")
        Dim a = NewStockedOrder(strCustomer, Code("CR"), 100)
        ' A car bill in status 5 for the fee to hang on.
        Dim b As Integer = NewId("insert into TrkCarBill (CarBillStatus) values (5) returning TrkCarBillID")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSOrderSubFee.aspx?OrderBillID=" & a(0) & "&TrkCarBillID=" & b & "&CDType=1&AccType=0")
        ' The fee object defaults to the order's customer, and CDType 1 sets the receivable side.
        Assert.Equal(strCustomer & "|1", d.Value("mtFeeObjectNo") & "|" & d.Value("ctCreditDebitType"))
        ' 15 × 4 = 60.
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "TF8", "nmUnitPrice", "15", "nmUnit", "4", "nmFeeAmount", "60", "nmExchangeRate", "1", "txtPrintFeeName", "装卸费"))
        Dim f As Integer = NewId("select OrderFeeID from SvcOrderFee where OrderBillID=@p0", a(0))
        ' The fee line is tied to both the order and the car bill, made by the logged-in admin.
        Assert.Equal(String.Format("{0}|60|TF8|装卸费|{1}|admin", b, strCustomer), CStr(PageDriver.Scalar("select TrkCarBillID||'|'||FeeAmount::float8||'|'||FeeTypeNo||'|'||PrintFeeName||'|'||FeeObjectNo||'|'||MakingPersonNo from SvcOrderFee where OrderFeeID=@p0", f)))
        d.Open("TMS/TMSOrderSubFee.aspx?MainKey=" & f)
        Assert.Equal("60", d.Value("nmFeeAmount"))
        ' 15 × 5 = 75.
        d.Post("BtnSave", PageDriver.Fields("nmUnit", "5", "nmFeeAmount", "75"))
        Assert.Equal(75D, CDec(PageDriver.Scalar("select FeeAmount from SvcOrderFee where OrderFeeID=@p0", f)))
        ' A fee line with an account is billed, and the reopened page makes its amount read-only.
        PageDriver.Scalar("update SvcOrderFee set AccountID=1 where OrderFeeID=@p0", f)
        d.Open("TMS/TMSOrderSubFee.aspx?MainKey=" & f)
        Assert.Contains("readonly", Regex.Match(d.Html, "<input[^>]*name=""nmFeeAmount""[^>]*>").Value)
    End Sub

    <Fact>
    Public Sub CarBillRecCancelsTheCarsAppointmentOnlyWhileItHasOne()
        ' A car bill booked in for 08:00 under code YY14, one booking.
        Dim b As Integer = NewId("insert into TrkCarBill (CarBillStatus, CarTypeNo, ReserveFlag, ReserveDate, ReserveCode, ReserveNum) values (5, '0', 1, '2026-12-10 08:00', 'YY14', 1) returning TrkCarBillID")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCarBillRec.aspx?MainKey=" & b)
        Assert.Equal("YY14", d.Value("txtReserveCode"))
        d.Post("BtnCanReserve")
        Assert.Contains("取消预约成功", d.Html)
        ' Cancelling clears the flag, code and count and nulls the date.
        Assert.Equal("0||0|1", CStr(PageDriver.Scalar("select ReserveFlag||'|'||ReserveCode||'|'||ReserveNum||'|'||(ReserveDate is null)::int from TrkCarBill where TrkCarBillID=@p0", b)))
        ' With no booking left, a second cancel reports that the car bill has no appointment.
        d.Post("BtnCanReserve")
        Assert.Contains("运单未预约", d.Html)
    End Sub

    <Fact>
    Public Sub FeeRecOffersTheInvoiceTaxRatesNinePercentForANewFee()
        Dim o As Integer = NewId("insert into SvcOrderBill (OBLInnerType) values (182) returning OrderBillID")
        Dim d = PageDriver.Login()
        ' Returns the tax select's posted value and the text of its first selected option, read
        ' from the HTML up to </select>.
        Dim fTax = Function() d.Value("ctTaxRateType") & "|" & Regex.Match(d.Html, "name=""ctTaxRateType""(?:(?!</select>).)*?selected=""selected"">([^<]*)<", RegexOptions.Singleline).Groups(1).Value
        d.Open("TMS/TMSFeeRec.aspx?OrdetBillID=" & o & "&CreditDebitType=0&AccountType=0")
        ' A new fee proposes 1090, shown as 9%.
        Assert.Equal("1090|9%", fTax())
        d.Post("BtnSave", PageDriver.Fields("mtFeeObjectNo", Code("CR"), "mtFeeTypeNo", "TF1", "nmTotalFeeAmount", "50", "ctCurrencyType", "0", "ctTaxRateType", "1060"))
        Dim k As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        d.Open("TMS/TMSFeeRec.aspx?MainKey=" & k)
        ' After choosing 1060, the reopened fee shows 1060 as 6%, and the account stores 1060.
        Assert.Equal("1060|6%|1060", fTax() & "|" & CStr(PageDriver.Scalar("select TaxRateType from SvcAccount where AccountID=@p0", k)))
    End Sub
End Class
