' Truck fees, car bills, their vouchers and invoices, driven through the running site.
Public Class TruckFeeTests
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function NewId(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function

    Private Shared Function Code(ByVal strHead As String) As String
        Return strHead & Rnd.Next(1000000, 9999999).ToString()
    End Function

    <Fact>
    Public Sub CarFeeRecSharesACarsFeeOutToItsOrdersByNetWeightTheLastTakingTheCents()
        Dim strCarrier As String = Code("CR")
        Dim b As Integer = NewId("insert into TrkCarBill (TruckCarrierNo) values (@p0) returning TrkCarBillID", strCarrier)
        Dim aOrders As New List(Of Integer)
        For Each w In {350D, 300D, 300D}
            Dim o As Integer = NewId("insert into SvcOrderBill (OBLInnerType) values (182) returning OrderBillID")
            PageDriver.Scalar("insert into TrkTransBill (TrkCarBillID, OrderBillID, TransBillWT, TansBillBadWT) values (@p0, @p1, @p2, @p3)", b, o, w, If(w = 350D, 50D, 0D))
            aOrders.Add(o)
        Next
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCarFeeRec.aspx?CarBillID=" & b)
        Assert.Equal(strCarrier, d.Value("mtFeeObjectNo"))
        Assert.Equal("900", d.Value("nmUnit"))
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "TF1", "nmUnitPrice", "0.1", "nmTotalFeeAmount", "100", "ctCurrencyType", "0"))
        Assert.Contains("Save data successfully", d.Html)
        Dim strFees As String = CStr(PageDriver.Scalar("select string_agg(a.OrderBillID||':'||a.TotalFeeAmount::float8||':'||a.Unit::float8||':'||a.CreditDebitType||':'||a.FeeObjectNo, ',' order by a.OrderBillID) from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.TrkCarBillID=@p0 and a.InnerType=100", b))
        Assert.Equal(String.Format("{0}:33.33:300:0:{3},{1}:33.33:300:0:{3},{2}:33.34:300:0:{3}", aOrders(0), aOrders(1), aOrders(2), strCarrier), strFees)
    End Sub

    <Fact>
    Public Sub FinvoucherRecPaysACarriersTruckFeesWrittenOffOnItAndPostsThem()
        Dim strCarrier As String = Code("CR")
        Dim a1 As Integer = NewId("insert into SvcAccount (FeeObjectNo, CreditDebitType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, InnerType, Costcenter) values (@p0, 0, 0, 1, 60, 0, 100, 'PC14') returning AccountID", strCarrier)
        Dim a2 As Integer = NewId("insert into SvcAccount (FeeObjectNo, CreditDebitType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, InnerType, Costcenter) values (@p0, 0, 0, 1, 40, 0, 100, 'PC14') returning AccountID", strCarrier)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSFinvoucherRec.aspx")
        Assert.Equal("1", d.Value("ctVoucherType"))
        d.Post("BtnSave", PageDriver.Fields("mtVoucherObjNo", strCarrier, "ctVCdtDbtType", "0", "txtVInitFeeAmount", "100", "ctVInitCurrType", "0", "dtVoucherDate", "2026-11-20"))
        Dim v As Integer = NewId("select VoucherID from FinVoucher where VoucherObjNo=@p0", strCarrier)
        Assert.Matches("^PZ\d{8}$", CStr(PageDriver.Scalar("select VoucherCode from FinVoucher where VoucherID=@p0", v)))
        d.Open("TMSAccOver.aspx?VoucherID=" & v & "&AccountIDs=" & a1 & "," & a2)
        Assert.Equal("100", d.Value("nmOverFeeAmount"))
        d.Post("BtnSave")
        Assert.Equal("60|1,40|1", CStr(PageDriver.Scalar("select string_agg(OverFeeAmount::float8||'|'||OverFlag, ',' order by AccountID) from SvcAccount where AccountID in (@p0, @p1)", a1, a2)))
        d.Open("TMS/TMSFinvoucherRec.aspx?MainKey=" & v)
        d.Post("BtnSave")
        d.Open("TMS/TMSFinvoucherRec.aspx?MainKey=" & v)
        Assert.Equal("100|100|0|100", d.Value("nmVPayMakeAmount") & "|" & d.Value("nmVPayMakeCreditAmount") & "|" & d.Value("nmDifference") & "|" & d.Value("nmVOverFeeAmount"))
        d.Post("BtnOK")
        Assert.Equal("1|1", CStr(PageDriver.Scalar("select VConfirmFlag||'|'||VoucherStatus from FinVoucher where VoucherID=@p0", v)))
        d.Open("TMS/TMSFinvoucherRec.aspx?MainKey=" & v)
        Assert.Contains("readonly", Regex.Match(d.Html, "<input[^>]*name=""txtVoucherCode""[^>]*>").Value)
    End Sub

    <Fact>
    Public Sub FeeVoucherRecNumbersANewReceiptVoucherAndSavesItOverOnReopening()
        Dim strObj As String = Code("CU")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSFeeVoucherRec.aspx")
        Assert.Equal("4", d.Value("ctVoucherType"))
        d.Post("BtnSave", PageDriver.Fields("mtVoucherObjNo", strObj, "ctVCdtDbtType", "1", "txtVInitFeeAmount", "250", "ctVInitCurrType", "1", "nmUSDExchangRate", "7", "dtVoucherDate", "2026-11-21"))
        Dim v As Integer = NewId("select VoucherID from FinVoucher where VoucherObjNo=@p0", strObj)
        Assert.EndsWith("TMSFeeVoucherRec.aspx?MainKey=" & v, d.Url)
        Assert.Matches("^PZ\d{8}$", d.Value("txtVoucherCode"))
        Assert.Equal("250", d.Value("txtVInitFeeAmount"))
        d.Post("BtnSave", PageDriver.Fields("txtVInitFeeAmount", "260", "txtVoucherNote", "运费"))
        Assert.Equal("260|运费|4|1", CStr(PageDriver.Scalar("select VInitFeeAmount::float8||'|'||VoucherNote||'|'||VoucherType||'|'||count(*) over () from FinVoucher where VoucherObjNo=@p0", strObj)))
    End Sub
End Class
