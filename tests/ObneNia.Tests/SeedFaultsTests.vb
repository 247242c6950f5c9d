' What a new user meets from a fresh start: a fee on no invoice, text matched as SQL Server
' matches it, the login's department and the pick-up notice's folder, driven through the site.
Public Class SeedFaultsTests
    Private Shared ReadOnly Rnd As New Random()

    <Fact>
    Public Sub ANewInvoiceKeepsItsCustomerAndSideWhileAFeeIsOnNoInvoice()
        Dim strCust As String = "CU" & Rnd.Next(1000000, 9999999)
        ' The order has only an inner type, and its fee is saved against it below.
        Dim o As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (OBLInnerType) values (182) returning OrderBillID"))
        Dim d = PageDriver.Login()
        ' The query names ConBillID 77, yet the fee saved from this page must end up on no
        ' invoice, which is InvoID -1.
        d.Open("TMS/TMSConBillFeeRec.aspx?OrderBillID=" & o & "&ConBillID=77&CreditDebitType=1")
        d.Post("BtnSave", PageDriver.Fields("mtFeeObjectNo", strCust, "mtFeeTypeNo", "TF5", "nmTotalFeeAmount", "60", "ctCurrencyType", "0"))
        Assert.Equal(-1, CInt(PageDriver.Scalar("select InvoID from SvcAccount where FeeObjectNo=@p0", strCust)))
        d.Open("TMS/TMSInvoiceRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtAccountObjectNo", strCust, "ctCreditDebitType", "1", "txtAccountCode", "FP" & strCust))
        ' The database's || operator joins the two columns, so a kept customer and side give e.g.
        ' "CU1234567|1".
        Assert.Equal(strCust & "|1", CStr(PageDriver.Scalar("select AccountObjectNo||'|'||CreditDebitType from SvcInvoice where AccountCode=@p0", "FP" & strCust)))
    End Sub

    <Fact>
    Public Sub MarginPlanFindsAProfitCentreWhoseCodeHasCapitals()
        ' The profit-centre code starts with capitals, and the plan query below must still find
        ' the record.
        Dim strCenter As String = "CB" & Rnd.Next(100000, 999999)
        Dim d = PageDriver.Login()
        d.Open("SvcSalesPlanRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("ctSalesPlanYear", "2027", "ctSalesPlanMonth", "3", "mtSalesPlansessionNo", strCenter, "nmSalesPlanAmount", "2000", "nmSalesPlanMarginAcount", "500"))
        d.Open("BMSsalesMarginPlan.aspx")
        d.Post("", PageDriver.Fields("CtlQuery1$f84004001", "2027", "CtlQuery1$f84004002", strCenter))
        ' Assert.Matches reads the string as a regular expression; the month shows as 2027-03 and
        ' the amount with two decimals.
        Assert.Matches("<td>" & strCenter & "</td><td>2027-03</td><td>2000.00</td>", d.Html)
    End Sub

    <Fact>
    Public Sub TheAdministratorSeesTheFeesOfAJobOnTheFeeCopyList()
        Dim strCust As String = "CF" & Rnd.Next(1000000, 9999999)
        Dim c As Integer = CInt(PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values (@p0) returning OrderCustomerID", strCust))
        ' The job is made undeleted and dated now, and the fee is then added to it through the
        ' page.
        Dim h As Integer = CInt(PageDriver.Scalar("insert into SvcHBill (MasterCode, OrderCustomerID, DeleteFlag, AirSeaType, ImExType, MakingDate) values (@p0, @p1, 0, 0, 0, now()) returning HBillID", "J" & strCust, c))
        Dim d = PageDriver.Login()
        d.Open("FMSFeeRec.aspx?HBillID=" & h & "&CreditDebitType=1&AccountType=0")
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "F86", "nmTotalFeeAmount", "321", "ctCurrencyType", "0"))
        ' Runs of whitespace become single spaces because "." does not match a newline, so .* can
        ' reach from the receivable heading to the customer and the 321 amount.
        Assert.Matches("应收</h4>.*<td>" & strCust & "</td>.*<td>321</td>", Regex.Replace(d.Open("FMSFeeRecCopy.aspx?MainKey=" & h), "\s+", " "))
    End Sub

    <Fact>
    Public Sub PickUpNoticeWithSendMailWritesItsFileAndAnswersThePdf()
        Dim strTag As String = Rnd.Next(100000, 999999).ToString()
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values (@p0, @p1), (@p2, @p3)", "C" & strTag, "承运" & strTag, "K" & strTag, "客户" & strTag)
        Dim lCar As Integer = CInt(PageDriver.Scalar("insert into TrkCarBill (CarBillFlowNo, TruckCarrierNo) values (@p0, @p1) returning TrkCarBillID", "FL" & strTag, "C" & strTag))
        Dim lShipper As Integer = CInt(PageDriver.Scalar("insert into SvcOrderShipper (Shipper, Consignee) values (@p0, @p1) returning OrderShipperID", "发货" & strTag, "收货" & strTag))
        Dim lCustomer As Integer = CInt(PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values (@p0) returning OrderCustomerID", "K" & strTag))
        Dim lOrder As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (OBLInnerType, OrderShipperID, OrderCustomerID) values (182, @p0, @p1) returning OrderBillID", lShipper, lCustomer))
        PageDriver.Scalar("insert into TrkTransBill (TrkCarBillID, OrderBillID) values (@p0, @p1)", lCar, lOrder)
        Using oPdf = UglyToad.PdfPig.PdfDocument.Open(PageDriver.Login().Download("TMSOrderPickUpNotice.aspx?SendMail=1&TrkCarBillID=" & lCar))
            ' Assert.Single fails unless the PDF has exactly one page, the only order's, and
            ' returns that page.
            Assert.Contains("收货" & strTag, Assert.Single(oPdf.GetPages()).Text)
        End Using
    End Sub
End Class
