' The transport partner's calls through EDIInterface, as the pages make them, answered by the stand-in
' stubs/EDIPartner: the order push, the delivery bill push and withdrawal, the sign sync.
Public Class EDIPartnerTests
    ''' <summary>
    ''' Runs the SQL through the page driver and converts its single value to Integer. It serves
    ''' both insert ... returning and select.
    ''' </summary>
    Private Shared Function NewId(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function

    ''' <summary>What the stand-in kept last of a call whose body holds strText, as JSON.</summary>
    Private Shared Function Sent(ByVal strText As String) As Text.Json.Nodes.JsonNode
        ' The marker appears only in this test's data, so the last caught body containing it is
        ' the call this test caused.
        Return Text.Json.Nodes.JsonNode.Parse(PageDriver.Received("EDIPartner").Last(Function(s) s.Contains(strText)))
    End Function

    ''' <summary>A car bill carrying a new order (coded "DO" &amp; g), flow number "CF" &amp; g, pushed on TMSCarBillRec; gives its key.</summary>
    Private Shared Function PushedCarBill(ByVal d As PageDriver, ByVal g As String) As Integer
        ' The order code, flow number and car code all carry g, which ties the pushed body back to
        ' this test. The trans bill row links the car bill (status 5, type 0) to the order, so the
        ' push carries that order.
        Dim o As Integer = NewId("insert into SvcOrderBill (OrderBillCode) values ('DO'||@p0) returning OrderBillID", g)
        Dim b As Integer = NewId("insert into TrkCarBill (CarBillFlowNo, CarCode, CarBillType, CarBillStatus, CarTypeNo) values ('CF'||@p0, '沪C'||@p0, 0, 5, '0') returning TrkCarBillID", g)
        PageDriver.Scalar("insert into TrkTransBill (TrkCarBillID, OrderBillID) values (@p0, @p1)", b, o)
        d.Open("TMS/TMSCarBillRec.aspx?MainKey=" & b)
        ' The push runs on the reopened page, so the caller afterwards finds the page's reply and
        ' values in d.
        d.Post("BtnGetCBL")
        Return b
    End Function

    <Fact>
    Public Sub OrderRecPushesAnAcceptedOrderOfTheCarrierWithItsPartsAndMarksItPushed()
        Dim g As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The carrier 0388 must exist for the order to name it. On conflict do nothing lets the
        ' line run again on a database that already has it.
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values ('0388', '瑞澜') on conflict do nothing")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSOrderRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", "C-TRK1", "mtFixCarrierNo", "0388", "txtConsignee", "浦东" & g, "nmCargoItemWT", "3.5", "nmCargoItemQty", "7"))
        ' The new order's key is read from the URL that the save lands on.
        Dim o As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        d.Post("BtnCommit")
        Assert.Contains("受理成功并成功推送至瑞澜", d.Html)
        Dim oSent = Sent("浦东" & g)
        ' The pushed JSON has one array per table, with lowercased column names, and the quantity
        ' posted as 7 comes back as 7.0000.
        Assert.Equal(o & "|0388|浦东" & g & "|7.0000", String.Join("|", oSent("SvcOrderBill")(0)("orderbillid"), oSent("SvcOrderCustomer")(0)("fixcarrierno"), oSent("SvcOrderShipper")(0)("consignee"), oSent("SvcOrderQuantity")(0)("quantitycount")))
        ' After the push the order's SingleType is 1, which shows as a checked box on reopening.
        Assert.Equal(1, CInt(PageDriver.Scalar("select SingleType from SvcOrderBill where OrderBillID=@p0", o)))
        d.Open("TMS/TMSOrderRec.aspx?MainKey=" & o)
        Assert.Matches("<input[^>]*name=""CtlSingleType[^""]*""[^>]*checked", d.Html)
    End Sub

    <Fact>
    Public Sub CarBillRecPushesADeliveryBillWithItsOrdersTakesItsCodeAndWithdrawsItOnce()
        Dim g As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim d = PageDriver.Login()
        Dim b As Integer = PushedCarBill(d, g)
        Assert.Contains("推送成功！", d.Html)
        Dim strCode As String = d.Value("txtCarBillCode")
        ' The partner's reply gives the bill a code of DB followed by eight digits, stored on the
        ' car bill together with CarAirSeaType 1.
        Assert.Matches("^DB\d{8}$", strCode)
        Dim oSent = Sent("CF" & g)
        Assert.Equal(b & "|DO" & g, oSent("TrkCarBill")(0)("trkcarbillid").ToString() & "|" & oSent("SvcOrderBill")(0)("orderbillcode").ToString())
        Assert.Equal("1|" & strCode, CStr(PageDriver.Scalar("select CarAirSeaType||'|'||CarBillCode from TrkCarBill where TrkCarBillID=@p0", b)))
        ' pushed: the bill is locked, pushed once
        d.Open("TMS/TMSCarBillRec.aspx?MainKey=" & b)
        Assert.Contains("readonly", Regex.Match(d.Html, "<input[^>]*name=""txtCarCode""[^>]*>").Value)
        ' A second push on the reopened bill is refused, and the car code box is read-only.
        d.Post("BtnGetCBL")
        Assert.Contains("送货单已推送，请勿重复推送", d.Html)
        d.Open("TMS/TMSCarBillRec.aspx?MainKey=" & b)
        ' Withdrawing sends the stored code to the partner and, on success, sets the type to 2 and
        ' clears the code.
        d.Post("BtnDtlCBL")
        Assert.Contains("废弃推送成功", d.Html)
        Assert.Equal("2|", CStr(PageDriver.Scalar("select CarAirSeaType||'|'||CarBillCode from TrkCarBill where TrkCarBillID=@p0", b)))
        Assert.Contains("""carbillcode"":""" & strCode & """", PageDriver.Received("EDIPartner").Last())
        ' the partner holds it no more: withdrawing that code again is its refusal
        PageDriver.Scalar("update TrkCarBill set CarAirSeaType=1, CarBillCode=@p1 where TrkCarBillID=@p0", b, strCode)
        ' Restoring type 1 and the code directly makes the page withdraw a code the partner has
        ' already dropped. Its refusal leaves the stored state as it was.
        d.Open("TMS/TMSCarBillRec.aspx?MainKey=" & b)
        d.Post("BtnDtlCBL")
        Assert.Contains("废弃推送失败，没有送货单" & strCode, d.Html)
        Assert.Equal("1|" & strCode, CStr(PageDriver.Scalar("select CarAirSeaType||'|'||CarBillCode from TrkCarBill where TrkCarBillID=@p0", b)))
    End Sub

    <Fact>
    Public Sub CarBillRecLocksTheBillOnThePostbackAfterItsPush()
        Dim d = PageDriver.Login()
        PushedCarBill(d, Guid.NewGuid().ToString("N").Substring(0, 6))
        ' No reopen comes between the push and this post, so the lock holds on the very next
        ' postback.
        d.Post("BtnGetCBL")
        Assert.Contains("送货单已推送，请勿重复推送", d.Html)
        Assert.Contains("readonly", Regex.Match(d.Html, "<input[^>]*name=""txtCarCode""[^>]*>").Value)
    End Sub

    <Fact>
    Public Sub GetSignNumSyncsTheDeliveriesThePartnerTookInTheRange()
        Dim d = PageDriver.Login()
        PushedCarBill(d, Guid.NewGuid().ToString("N").Substring(0, 6))
        Dim strCode As String = d.Value("txtCarBillCode")
        Dim strToday As String = Date.Today.ToString("yyyy-MM-dd")
        d.Open("TMS/TMSGetSignNum.aspx")
        ' The request body holds just the two dates. The partner's answer is logged in SysEDIOpHis
        ' under op type 88001, read newest first.
        d.Post("BtnSave", PageDriver.Fields("dtstartDate", strToday, "dtendDate", strToday))
        Assert.Contains("同步入库单成功", d.Html)
        Assert.Equal("{""StartDate"":""" & strToday & """,""EndDate"":""" & strToday & """}", PageDriver.Received("EDIPartner").Last())
        Dim strSQL As String = "select ResultData from SysEDIOpHis where EDIOpTypeIdx=88001 order by EDIOpHisID desc limit 1"
        Assert.Contains("""deliveryCode"":""" & strCode & """", CStr(PageDriver.Scalar(strSQL)))
        ' A range ending yesterday leaves out today's delivery, so its code is absent from the
        ' newest log.
        d.Post("BtnSave", PageDriver.Fields("dtstartDate", "2026-01-01", "dtendDate", Date.Today.AddDays(-1).ToString("yyyy-MM-dd")))
        Assert.Contains("同步入库单成功", d.Html)
        Assert.DoesNotContain(strCode, CStr(PageDriver.Scalar(strSQL)))
    End Sub
End Class
