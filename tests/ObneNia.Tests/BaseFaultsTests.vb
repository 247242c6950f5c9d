' Faults of the shared base, controls, settings and views, each seen through a page that uses it.
Public Class BaseFaultsTests
    ''' <summary>
    ''' Prefix plus six random digits (100000–999999) from a fresh Random, so rows made on unique
    ''' fields by earlier runs against the same database rarely collide.
    ''' </summary>
    Private Shared Function Code(ByVal prefix As String) As String
        Return prefix & New Random().Next(100000, 999999)
    End Function

    <Fact>
    Public Sub AnOutSaleEditedWithStatus2IsUpdatedInPlace()
        Dim n = Code("OE"), d = PageDriver.Login()
        d.Open("WMSOutSaleRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtOutSaleNote", n))
        Dim k = CInt(PageDriver.Scalar("select OutSaleID from WMSOPOutSale where OutSaleNote=@p0", n))
        ' A second save on the same page changes the note and the customer; the count of exactly
        ' one row under key k with both values proves an update in place, not a second insert.
        d.Post("BtnSave", PageDriver.Fields("txtOutSaleNote", n & "b", "txtCustomerToCode", "T2"))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from WMSOPOutSale where OutSaleID=@p0 and OutSaleNote=@p1 and CustomerToCode='T2'", k, n & "b")))
        Assert.Equal(n & "b", d.Value("txtOutSaleNote"))
    End Sub

    <Fact>
    Public Sub AContactOpenedForEditingIsUpdatedNotInsertedAgain()
        Dim d = PageDriver.Login(), obj = Code("O")
        ' Address rows are made directly, and the key comes back through returning; the contact
        ' page takes the address by OBLID, and its save sets AddressContact, which is read back as
        ' c.
        Dim id = CInt(PageDriver.Scalar("insert into TsObjAddress (ObjectNo, AddressName) values (@p0, @p0) returning ObjAddressID", obj))
        d.Open("TsObjAddressReccontact.aspx?OBLID=" & id)
        d.Post("BtnSave", PageDriver.Fields("txtContactName", "李四", "txtContactTel", "021-1"))
        Dim c = CInt(PageDriver.Scalar("select AddressContact from TsObjAddress where ObjAddressID=@p0", id))
        ' Reopened with MainKey=c, the page must show the stored phone number, and its save must
        ' change that same contact row while its name stays.
        d.Open($"TsObjAddressReccontact.aspx?OBLID={id}&MainKey={c}")
        Assert.Equal("021-1", d.Value("txtContactTel"))
        d.Post("BtnSave", PageDriver.Fields("txtContactTel", "021-2"))
        Assert.Equal("021-2", CStr(PageDriver.Scalar("select ContactTel from TsObjAddressContact where TsObjAddressContactID=@p0 and ContactName='李四'", c)))
    End Sub

    <Fact>
    Public Sub AListOffOnOpeningShowsTheRowsOfAPostedQuery()
        Dim d = PageDriver.Login(), car = Code("C")
        PageDriver.Scalar("insert into TrkCarBill (CarTypeNo) values (@p0)", car)
        d.Open("TMS/TMSEDIReserveFactory.aspx")
        Assert.DoesNotContain(car, d.Html)
        ' The list is empty on opening; only posting the query button with field f15000012 set to
        ' the car type brings the inserted row into a table cell.
        d.Post("CtlQuery1$go", PageDriver.Fields("CtlQuery1$f15000012", car))
        Assert.Contains("<td>" & car & "</td>", d.Html)
    End Sub

    <Fact>
    Public Sub AnEditGridRequeriesWhenItsQueryChanges()
        Dim d = PageDriver.Login(), emp = Code("E")
        PageDriver.Scalar("insert into MTEmployee (EmployeeNo, EmployeeNameC) values (@p0, '王五')", emp)
        d.Open("TestEditGridList.aspx")
        ' Before any query the grid's first row holds the admin employee; after querying by the
        ' new employee number the same cells must show that employee, so the grid was filled
        ' again.
        Assert.Equal("admin", d.Value("CtlEditGrid1$0_1"))
        d.Post("CtlQuery1$go", PageDriver.Fields("CtlQuery1$f920201", emp))
        Assert.Equal(emp, d.Value("CtlEditGrid1$0_1"))
        Assert.Equal("王五", d.Value("CtlEditGrid1$0_2"))
    End Sub

    <Fact>
    Public Sub SysApiTakesAJsonPost()
        Dim method = Code("Test.Json"), body = "{""n"":""" & method & """}"
        ' The method name is registered as valid under EDI type 9304; without that row the API has
        ' nothing to match the Method parameter against.
        PageDriver.Scalar("insert into SysEDIOpMTType (EDIOpTypeIdx, EDIOpMethod, MTInOutType, ValidFlag) values (9304, @p0, 1, 1)", method)
        Using c As New HttpClient()
            Dim r = c.PostAsync("http://127.0.0.1:8080/SysApi.aspx?Method=" & method, New StringContent(body, Text.Encoding.UTF8, "application/json")).Result
            Assert.Contains("""Result"":1", r.Content.ReadAsStringAsync().Result)
        End Using
        ' The history must hold the posted JSON exactly as sent, found by the random method name
        ' inside it.
        Assert.Equal(body, CStr(PageDriver.Scalar("select HisData from SysEDIOpHis where EDIOpTypeIdx=9304 and HisData like @p0", "%" & method & "%")))
    End Sub

    <Fact>
    Public Sub AProjectSavedAgainKeepsItsEndDateAndARefusedPublishSaysWhy()
        Dim d = PageDriver.Login(), t = Code("项目")
        d.Open("FRMProject.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtProjectTitle", t, "dtStartDate", "2026-01-01", "dtEndDate", "2026-03-31"))
        ' After the first save the end date must come back as entered; the second save posts no
        ' fields and must not lose it.
        Assert.Equal("2026-03-31", d.Value("dtEndDate"))
        d.Post("BtnSave")
        ' The stored end date is the last second of that day; date_trunc drops fractions of a
        ' second so the value compares equal.
        Assert.Equal(New Date(2026, 3, 31, 23, 59, 59), CDate(PageDriver.Scalar("select date_trunc('second', EndDate) from FRMProject where ProjectTitle=@p0", t)))
        d.Post("BtnPublish")
        ' With no route on the project the publish button is refused, and the message must end up
        ' in the page body.
        Assert.Contains("项目没有线路，不能发布！</div>", d.Html)
    End Sub

    <Fact>
    Public Sub ACustomsDocumentSavedTwiceStaysWithItsHouseBill()
        Dim d = PageDriver.Login(), u = Code("UN")
        Dim h = CInt(PageDriver.Scalar("insert into SvcHBill (MasterCode) values ('4712') returning HBillID"))
        d.Open("FMSCustomDocRec.aspx?HBillID=" & h)
        d.Post("BtnSave", PageDriver.Fields("txtUNO", u))
        Dim k = CInt(PageDriver.Scalar("select OrderCustomDocID from SvcOrderCustomDoc where UNO=@p0", u))
        ' Follows the address the page's script sends the browser to after the save, from the page
        ' name on, dropping any path before it; the second save through it must keep the house
        ' bill.
        d.Open(Regex.Match(d.Html, "location\.href='[^']*/(FMSCustomDocRec\.aspx\?[^']*)'").Groups(1).Value)
        d.Post("BtnSave", PageDriver.Fields("nmTariff", "9"))
        Assert.Equal(h, CInt(PageDriver.Scalar("select HBillID from SvcOrderCustomDoc where OrderCustomDocID=@p0 and Tariff=9", k)))
    End Sub

    <Fact>
    Public Sub DangerousGoodsEnteredOnTheirPageShowInTheBillsList()
        ' The HBLID is a random number with no bill row behind it; the dangerous goods page is
        ' expected to accept it.
        Dim d = PageDriver.Login(), h = New Random().Next(100000, 999999), un = Code("U")
        d.Open("FMSMBLDangerRec.aspx?HBLID=" & h)
        d.Post("BtnSave", PageDriver.Fields("txtUNCode", un, "txtClassCode", "8", "txtProperShpNameC", "硫酸", "txtPackage", "桶"))
        d.Open("FMSMBLDangerList.aspx?HBLID=" & h)
        ' The list row must show name, UN code, class and package in that order; the values hold
        ' no regex characters, so Matches acts as a plain text search here.
        Assert.Matches("<td>硫酸</td><td>" & un & "</td><td>8</td><td>桶</td>", d.Html)
    End Sub

    <Fact>
    Public Sub ViewsDefineTheScriptsTheirCodeWiresAndPostBackWhereTheCodeCountsOnIt()
        Dim d = PageDriver.Login()
        ' An order bill, a cargo item and a stock item are made so the last page in the list opens
        ' on a real TrkStockItemID.
        Dim bill = PageDriver.Scalar("insert into SvcOrderBill default values returning OrderBillID")
        Dim cargo = PageDriver.Scalar("insert into TrkCargoItem (OrderBillID, CargoItemQty) values (@p0, 10) returning TrkCargoItemID", bill)
        Dim item = PageDriver.Scalar("insert into TrkStockItem (TrkCargoItemID) values (@p0) returning TrkStockItemID", cargo)
        For Each p In {"SVCUpdTaxAmountRec.aspx?lMyFeeID=0", "BMSInvoiceFeeRec.aspx", "DRPOutPreItemRec.aspx", "FMSLSOrderItemRec.aspx", "FMSSvcCusdetail.aspx",
                       "FMSMBLDangerRec.aspx", "MTMaterialRec.aspx", "OMSLogiItemRec.aspx", "TMSAccOver.aspx", "TMS/TMSMTCarTypeRec.aspx", "TMS/TMSMTWorkBinRec.aspx",
                       "TMS/TMSStockItemSmallRec.aspx", "TsFeeQuick.aspx", "WMSUseWorkerRec.aspx", "WMSInItemSepRec.aspx", "TMS/TMSCargoItemWagonQuantity.aspx?TrkStockItemID=" & item.ToString()}
            Dim html = d.Open(p)
            ' Collects the names of functions that inline on... attributes call first
            ' (onclick="Name(") and drops if and __doPostBack; each page must wire at least one
            ' and define every one as function Name(.
            Dim wired = Regex.Matches(html, "\son[a-z]+=""([A-Za-z_]\w*)\(").Select(Function(m) m.Groups(1).Value).Where(Function(n) n <> "if" AndAlso n <> "__doPostBack").Distinct().ToList()
            Assert.True(wired.Count > 0, p & " wires no script")
            For Each n In wired
                Assert.True(html.Contains("function " & n & "("), p & " lacks " & n & "()")
            Next
        Next
        Assert.Contains("function ExtMsgAlert(title, text)", d.Open("MTObjectRec.aspx"))
        Assert.Contains("src=""FMSFee.js""", d.Open("BMSFinvoucherRec.aspx"))
        Assert.Contains("function GetExchRate(", d.Open("FMSFee.js"))
        For Each p In {"FMSYWZLMX.aspx", "FRMQuoteReportByRoute.aspx", "FMACWRecivable2.aspx"}
            Assert.Contains("type=""submit""", d.Open(p))
        Next
    End Sub

    <Fact>
    Public Sub AnInvoiceFeesTaxDifferenceSavesFromItsVisibleButtonAndHandsBackItsResult()
        Dim d = PageDriver.Login()
        Dim k = PageDriver.Scalar("insert into SvcInvoiceFee (TaxDifference) values (1) returning InvoiceFeeID")
        d.Open("BMSInvoiceFeeTaxRec.aspx?InvoiceFee=" & k.ToString())
        ' The visible BtnSave1 only clicks the hidden BtnSave through script; &#39; is the single
        ' quote as the page encodes it.
        Assert.Matches("<input type=""button"" id=""BtnSave1"" value=""[^""]+"" onclick=""document.getElementById\(&#39;BtnSave&#39;\).click\(\)""", d.Html)
        ' lOK is -1 before the save and must read 1 after it, which is how the page hands back its
        ' result.
        Assert.Contains("id=""lOK"" value=""-1""", d.Html)
        d.Post("BtnSave", PageDriver.Fields("nmTaxDifference", "3.5"))
        Assert.Equal(3.5D, CDec(PageDriver.Scalar("select TaxDifference from SvcInvoiceFee where InvoiceFeeID=@p0", k)))
        Assert.Contains("id=""lOK"" value=""1""", d.Html)
    End Sub

    <Fact>
    Public Sub TheFreightHandheldMenuLeadsTheLoginOnWithItsLoginType()
        ' A new driver that has not logged in: the menu page takes the user by UID, writes that
        ' user's LoginType 10 into its script, and its link to the handheld page must carry the
        ' same UID.
        Dim d As New PageDriver(), u = Code("H")
        PageDriver.Scalar("insert into MTEmployee (EmployeeNo, EmployeeNameC, LoginType) values (@p0, '手持', 10)", u)
        d.Open("PG_FMS_ALL.aspx?UID=" & u)
        Assert.Contains("var lLoginType = 10;", d.Html)
        Dim link = Regex.Match(d.Html, "href=""(WMSHandle/ScanDriverOPList\.aspx\?UID=[^""]+)""").Groups(1).Value
        Assert.Equal("WMSHandle/ScanDriverOPList.aspx?UID=" & u, link)
        Assert.Contains("<form", d.Open(link))
    End Sub
End Class
