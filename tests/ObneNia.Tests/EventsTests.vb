' Pages whose Load, save button or called members did nothing: the pre-customs bill and its lines,
' the trucking order, the billing reports and the accident feedback mail.
Public Class EventsTests
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function NewId(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function

    <Fact>
    Public Sub PreCustomsBillAndItsLinesOpenSaveAndReopenOnTheirKey()
        Dim k = Rnd.Next(1000000, 9999999).ToString()
        Dim b = NewId("insert into SvcPreCusBill (PreCustomsCode, InvoiceCode, InvoiceDate, GrossWT) values (@p0, 'INV1', '2024-05-06', 120.5) returning PreCusBillID", "PC" & k)
        Dim d = PageDriver.Login()
        d.Open("DeclarePreCustomRec.aspx?MainKey=" & b)
        Assert.Equal("PC" & k, d.Value("txtPreCustomsCode"))
        Assert.Equal("2024-05-06", d.Value("dtInvoiceDate"))
        Assert.Equal(120.5D, CDec(d.Value("nmGrossWT")))
        d.Post("BtnSave", PageDriver.Fields("txtTermsOfTrade", "FOB", "nmPalletQty", "7"))
        Assert.Equal("FOB", d.Value("txtTermsOfTrade"))
        Assert.Equal("FOB", CStr(PageDriver.Scalar("select TermsOfTrade from SvcPreCusBill where PreCusBillID=@p0", b)))
        Assert.Equal(7D, CDec(PageDriver.Scalar("select PalletQty from SvcPreCusBill where PreCusBillID=@p0", b)))
        Assert.Equal("INV1", CStr(PageDriver.Scalar("select InvoiceCode from SvcPreCusBill where PreCusBillID=@p0", b)))
        d.Open("DeclarePreCustomRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtPreCustomsCode", "PN" & k))
        Assert.Contains("MainKey=" & PageDriver.Scalar("select PreCusBillID from SvcPreCusBill where PreCustomsCode=@p0", "PN" & k).ToString(), d.Url)
        Assert.Contains("Load Data Error!", d.Open("DeclarePreCustomRec.aspx?MainKey=" & (b + 100000000)))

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
        Dim t = NewId("insert into SvcTruckBill (TruckBillCode, GettingAddress, TrkQtyCount, GetBegDate, TruckCarType) values (@p0, '浦东仓', 5, '2024-04-01', 2) returning TruckBillID", "TK" & k)
        Dim d = PageDriver.Login()
        d.Open("SvcTruckBillRec.aspx?MainKey=" & t)
        Assert.Equal("浦东仓", d.Value("txtGettingAddress"))
        Assert.Equal(5D, CDec(d.Value("nmTrkQtyCount")))
        Assert.Equal("2024-04-01", d.Value("dtGetBegDate"))
        Assert.Equal("2", d.Value("ctCarType"))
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
        Dim a = NewId("insert into TrkAccident (OrderBillID, TrkCarBillID, AcdToCompany2, AcdStatusType, VehicleNo) values (@p0, @p1, @p2, 5, '沪A12345') returning TrkAccidentID", o, b, "qc" & k & "@example.com")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSUnusualFeedback.aspx?Type=2&MainKey=" & a)
        d.Post("BtnSave", PageDriver.Fields("txtUnusualFeedback", "退货重发"))
        Assert.Contains("alert('提交意见成功！')", d.Html)
        Assert.Equal(10, CInt(PageDriver.Scalar("select AcdStatusType from TrkAccident where TrkAccidentID=@p0", a)))
        Dim mail = PageDriver.Received("SmtpSink").Last(Function(m) m.Contains("qc" & k & "@example.com"))
        Assert.Contains("JOB" & k, mail)
        Assert.Contains("退货重发", mail)
    End Sub
End Class
