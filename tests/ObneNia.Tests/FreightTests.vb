' Freight order model: quotation projects and routes, dangerous goods of a house bill, driven through the running site.
Public Class FreightTests
    ''' <summary>
    ''' The shared Random supplies fresh titles, bill codes and keys on each run, so lookups don't
    ''' match rows left by earlier runs. Next(100000, 999999) gives six digits from 100000 to
    ''' 999998.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    <Fact>
    Public Sub FRMProjectNumbersANewProjectAndPublishesItOnlyWithARoute()
        Dim d = PageDriver.Login()
        ' The random title is how the saved project is found again: the save gives back no key
        ' here, so the project's ID is then selected by this title.
        Dim t As String = "项目" & Rnd.Next(100000, 999999).ToString()
        d.Open("FRMProject.aspx")
        ' Fields takes names and values in alternating pairs. The end date is posted as a plain
        ' day with no time.
        d.Post("BtnSave", PageDriver.Fields("txtProjectTitle", t, "dtStartDate", "2026-01-01", "dtEndDate", "2026-03-31", "dtQuoteExpirationTime", "2026-02-01"))
        Dim k As Integer = CInt(PageDriver.Scalar("select ProjectID from FRMProject where ProjectTitle=@p0", t))
        ' The two digit groups together mean the project number must be "FRM" followed by exactly
        ' twelve digits and nothing else.
        Assert.Matches("^FRM\d{8}\d{4}$", CStr(PageDriver.Scalar("select ProjectNo from FRMProject where ProjectID=@p0", k)))
        ' The saved end date is pushed to the last second of its day, so 2026-03-31 is stored as
        ' 2026-03-31 23:59:59. PostgreSQL's date_trunc drops any fraction of a second so the
        ' comparison can be exact.
        Assert.Equal(New Date(2026, 3, 31, 23, 59, 59), CDate(PageDriver.Scalar("select date_trunc('second', EndDate) from FRMProject where ProjectID=@p0", k)))
        d.Post("BtnPublish")
        ' Publishing a project that has no route leaves its status at 0.
        Assert.Equal(0, CInt(PageDriver.Scalar("select ProjectStatus from FRMProject where ProjectID=@p0", k)))
        d.Open("FRMRouteManagerFormPage.aspx?ProjectID=" & k)
        d.Post("BtnSave", PageDriver.Fields("txtDeparture", "上海", "txtDestination", "汉堡"))
        ' The new route takes the project's end date, 23:59:59 included, as its expiration time.
        Assert.Equal(New Date(2026, 3, 31, 23, 59, 59), CDate(PageDriver.Scalar("select date_trunc('second', ExpirationTime) from FRMRoute where ProjectID=@p0 and Destination='汉堡'", k)))
        d.Open("FRMProject.aspx?MainKey=" & k)
        d.Post("BtnPublish")
        ' With one route saved, the same publish now sets the status to 1.
        Assert.Equal(1, CInt(PageDriver.Scalar("select ProjectStatus from FRMProject where ProjectID=@p0", k)))
        d.Open("FRMProjectNew.aspx?MainKey=" & k)
        ' The other project page, opened by MainKey, loads the same record.
        Assert.Equal(t, d.Value("txtProjectTitle"))
        d.Open("FRMRouteManagerFormPage.aspx?ProjectID=" & k)
        ' After publishing, the route page shows the text "此项目已发布" for this project.
        Assert.Contains("此项目已发布", d.Html)
    End Sub

    <Fact>
    Public Sub FRMRouteManagerFormPageAddsNoRouteToAPublishedProject()
        Dim d = PageDriver.Login()
        ' The project is inserted already published (status 1), so the page never goes through a
        ' publish step.
        Dim k As Integer = CInt(PageDriver.Scalar("insert into FRMProject (ProjectTitle, ProjectStatus, EndDate) values ('已发布项目', 1, '2026-03-31') returning ProjectID"))
        d.Open("FRMRouteManagerFormPage.aspx?ProjectID=" & k)
        d.Post("BtnSave", PageDriver.Fields("txtDeparture", "上海", "txtDestination", "汉堡"))
        ' Nothing is saved for a published project. count(*) returns a bigint, which is why the
        ' expected value is the Long 0L.
        Assert.Equal(0L, CLng(PageDriver.Scalar("select count(*) from FRMRoute where ProjectID=@p0", k)))
        ' Without a ProjectID the route page shows "数据无效". Open returns the page's HTML.
        Assert.Contains("数据无效", d.Open("FRMRouteManagerFormPage.aspx"))
        ' This save posts to the page just opened without a ProjectID, and it answers with
        ' "加载数据失败" instead of saving.
        Assert.Contains("加载数据失败", d.Post("BtnSave", PageDriver.Fields("txtDeparture", "上海", "txtDestination", "汉堡")))
    End Sub

    <Fact>
    Public Sub FMSMBLDangerRecAddsADangerLineUnderTheHouseBillAndEditsIt()
        Dim d = PageDriver.Login()
        ' No SvcHBill row is made for this random house bill key. The new danger line is found
        ' afterwards by its HBillID column alone.
        Dim h As Integer = Rnd.Next(100000, 999999)
        d.Open("FMSMBLDangerRec.aspx?HBLID=" & h)
        ' ctMarinePollute "1" is stored as MarinePollute = 1, which the last assertion checks.
        d.Post("BtnSave", PageDriver.Fields("txtUNCode", "1203", "txtClassCode", "3", "ctMarinePollute", "1"))
        Dim k As Integer = CInt(PageDriver.Scalar("select OrderDangerID from SvcOrderDanger where HBillID=@p0", h))
        ' Reopening by the new row's key must show the UN code saved from the HBLID form.
        d.Open("FMSMBLDangerRec.aspx?MainKey=" & k)
        Assert.Equal("1203", d.Value("txtUNCode"))
        ' The second save posts only EMS.
        d.Post("BtnSave", PageDriver.Fields("txtEMS", "F-E"))
        Assert.Equal("F-E", CStr(PageDriver.Scalar("select EMS from SvcOrderDanger where OrderDangerID=@p0", k)))
        ' The fields from the first save survive the edit, and there is still exactly one row for
        ' the bill, so the edit updated the line and added none.
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from SvcOrderDanger where HBillID=@p0 and MarinePollute=1", h)))
    End Sub

    <Fact>
    Public Sub SvcTruckBillRecNumbersANewTruckingOrderOnce()
        Dim d = PageDriver.Login()
        d.Open("SvcTruckBillRec.aspx")
        d.Post("BtnSave")
        ' The key is read from the URL after the save as everything after "MainKey=" (8
        ' characters). For example "SvcTruckBillRec.aspx?MainKey=42" gives 42. This holds only
        ' while MainKey is the last query parameter, otherwise CInt fails.
        Dim k As Integer = CInt(d.Url.Substring(d.Url.IndexOf("MainKey=") + 8))
        Dim c As String = CStr(PageDriver.Scalar("select TruckBillCode from SvcTruckBill where TruckBillID=@p0", k))
        ' The code is "TK" followed by ten digits.
        Assert.Matches("^TK\d{6}\d{4}$", c)
        d.Post("BtnSave")
        ' Saving the stored order a second time must not renumber it: the code stays the one given
        ' at the first save.
        Assert.Equal(c, CStr(PageDriver.Scalar("select TruckBillCode from SvcTruckBill where TruckBillID=@p0", k)))
    End Sub

    <Fact>
    Public Sub OMSLogiItemRecSavesALineUnderItsOrderWithItsTotals()
        Dim d = PageDriver.Login()
        Dim o As Integer = Rnd.Next(100000, 999999)
        d.Open("OMSLogiItemRec.aspx?FatherKey=" & o)
        d.Post("BtnSave", PageDriver.Fields("txtLogiItemDesc", "轮胎", "nmLogiItemQty", "25", "nmLogiItemPri", "12.5", "nmLogiItemPerWT", "2", "nmLogiQtyPerPkg", "10"))
        ' The amount is quantity times price: 25 × 12.5 = 312.5.
        Assert.Equal(312.5D, CDec(PageDriver.Scalar("select LogiItemAmount from OMSLogiItem where LogiOrderID=@p0", o)))
        ' The weight is quantity times weight per item: 25 × 2 = 50.
        Assert.Equal(50D, CDec(PageDriver.Scalar("select LogiItemWT from OMSLogiItem where LogiOrderID=@p0", o)))
        ' The package count is 25 items at 10 per package, which is 2.5 rounded up to 3.
        Assert.Equal(3D, CDec(PageDriver.Scalar("select LogiPkgQty from OMSLogiItem where LogiOrderID=@p0", o)))
        ' After saving, the page shows the stored line again.
        Assert.Equal("轮胎", d.Value("txtLogiItemDesc"))
    End Sub

    <Fact>
    Public Sub FMSCustomDocRecCodesANewDocumentOfTheHouseBillAndShowsItsJob()
        Dim d = PageDriver.Login()
        ' The house bill is inserted with only a master code, so the document page has that value
        ' to show.
        Dim h As Integer = CInt(PageDriver.Scalar("insert into SvcHBill (MasterCode) values ('4711') returning HBillID"))
        d.Open("FMSCustomDocRec.aspx?HBillID=" & h)
        ' Opening with HBillID fills the master code from the house bill before anything is saved.
        Assert.Equal("4711", d.Value("txtMasterCode"))
        d.Post("BtnSave", PageDriver.Fields("txtUNO", "UN1203", "nmTariff", "8.5", "ctCommitFlag", "1"))
        ' The document code is "DOC" followed by fourteen digits.
        Assert.Matches("^DOC\d{14}$", CStr(PageDriver.Scalar("select CustomDocCode from SvcOrderCustomDoc where HBillID=@p0", h)))
        ' Tariff and the commit flag are checked in one query: the row must have both 8.5 and
        ' CommitFlag 1.
        Assert.Equal(8.5D, CDec(PageDriver.Scalar("select Tariff from SvcOrderCustomDoc where HBillID=@p0 and CommitFlag=1", h)))
    End Sub

    <Fact>
    Public Sub FMSFixOrderRecSavesAHouseBillWithItsCustomerAndPortParts()
        Dim d = PageDriver.Login()
        Dim b As String = "BL" & Rnd.Next(100000, 999999).ToString()
        d.Open("FMSFixOrderRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtBLCode", b, "txtContactor", "李四", "mtDeliveryPortNo", "DEHAM"))
        ' One save writes the house bill and a separate customer row, linked through
        ' OrderCustomerID.
        Assert.Equal("李四", CStr(PageDriver.Scalar("select c.Contactor from SvcHBill h join SvcOrderCustomer c on c.OrderCustomerID=h.OrderCustomerID where h.BLCode=@p0", b)))
        ' The port part goes to its own SvcOrderPort row, linked through OrderPortID.
        Assert.Equal("DEHAM", CStr(PageDriver.Scalar("select p.DeliveryPortNo from SvcHBill h join SvcOrderPort p on p.OrderPortID=h.OrderPortID where h.BLCode=@p0", b)))
        Assert.Equal("李四", d.Value("txtContactor"))
    End Sub

    <Fact>
    Public Sub FMSFixOrderRecSavesTheChangesToAHouseBillItOpens()
        Dim d = PageDriver.Login()
        Dim b As String = "BL" & Rnd.Next(100000, 999999).ToString()
        d.Open("FMSFixOrderRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtBLCode", b, "txtContactor", "李四"))
        ' This second post carries no BL code. It acts on the bill the first save left open, so it
        ' must update that bill rather than make a new one.
        d.Post("BtnSave", PageDriver.Fields("txtContactor", "王五", "txtPOSONO", "PO9"))
        ' Contact and PO number are joined with "|" so one query checks both on the bill with code
        ' b, giving "王五|PO9".
        Assert.Equal("王五|PO9", CStr(PageDriver.Scalar("select c.Contactor||'|'||h.POSONO from SvcHBill h join SvcOrderCustomer c on c.OrderCustomerID=h.OrderCustomerID where h.BLCode=@p0", b)))
    End Sub

    <Fact>
    Public Sub WMSSalespersonChangesTheSalesmanOfOrdersThatShareOne()
        Dim d = PageDriver.Login()
        Dim a As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (SalesNo) values ('S1') returning OrderBillID"))
        Dim b As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (SalesNo) values ('S1') returning OrderBillID"))
        ' a and b share salesman S1, while c has S2, for the mismatch case below.
        Dim c As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (SalesNo) values ('S2') returning OrderBillID"))
        ' MainKey picks the order whose values are shown. ALLMainKey lists, comma-separated, every
        ' order the save changes.
        d.Open("WMSSalesperson.aspx?MainKey=" & a & "&ALLMainKey=" & a & "," & b)
        Assert.Equal("S1", d.Value("mtSalesNo"))
        ' mtSalesNo shows the current salesman, and mtSalesNo1 carries the new one.
        d.Post("BtnSave", PageDriver.Fields("mtSalesNo1", "S9"))
        ' Both listed orders take S9.
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from SvcOrderBill where OrderBillID in (@p0,@p1) and SalesNo='S9'", a, b)))
        d.Open("WMSSalesperson.aspx?MainKey=" & a & "&ALLMainKey=" & a & "," & c)
        ' A list whose orders have different salesmen is flagged with "销售员需要一致" as soon as the
        ' page opens.
        Assert.Contains("销售员需要一致", d.Html)
    End Sub

    <Fact>
    Public Sub WMSSalespersonLeavesOrdersOfDifferentSalesmenAsTheyAre()
        Dim d = PageDriver.Login()
        Dim a As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (SalesNo) values ('S1') returning OrderBillID"))
        Dim c As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (SalesNo) values ('S2') returning OrderBillID"))
        d.Open("WMSSalesperson.aspx?MainKey=" & a & "&ALLMainKey=" & a & "," & c)
        ' Saving anyway on a mixed list must change neither order.
        d.Post("BtnSave", PageDriver.Fields("mtSalesNo1", "S9"))
        Assert.Contains("销售员需要一致", d.Html)
        ' Zero orders have S9, so neither a nor c was touched.
        Assert.Equal(0L, CLng(PageDriver.Scalar("select count(*) from SvcOrderBill where OrderBillID in (@p0,@p1) and SalesNo='S9'", a, c)))
    End Sub

    <Fact>
    Public Sub FMSJumpOpensTheHouseBillPageOfItsKind()
        Dim d = PageDriver.Login()
        ' AirSeaType 1 with ImExType 0 is the kind whose page is expected below.
        Dim h As Integer = CInt(PageDriver.Scalar("insert into SvcHBill (AirSeaType, ImExType) values (1, 0) returning HBillID"))
        ' Record.Exception keeps a failure while the redirect is followed from ending the test.
        ' Only the URL reached is checked.
        Dim ex = Record.Exception(Sub() d.Open("FMSJump.aspx?Type=1&MainKey=" & h))
        Assert.Contains("FMSHBLAERec.aspx?MainKey=" & h, d.Url)
    End Sub

    <Fact>
    Public Sub TMSTruckBillRecEditsAStoredTruckingOrder()
        Dim d = PageDriver.Login()
        Dim q As Integer = CInt(PageDriver.Scalar("insert into SvcOrderQuantity (CargoType) values (2) returning OrderQuantityID"))
        ' The chain runs from the quantity row to the order bill to the truck bill, so the truck
        ' page can reach the cargo type through its order bill.
        Dim o As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (OrderQuantityID) values (@p0) returning OrderBillID", q))
        Dim k As Integer = CInt(PageDriver.Scalar("insert into SvcTruckBill (TruckBillCode, OrderBillID) values ('TK-T1', @p0) returning TruckBillID", o))
        d.Open("TMSTruckBillRec.aspx?MainKey=" & k)
        Assert.Equal("TK-T1", d.Value("txtTruckBillCode"))
        ' The cargo type, 2, comes from the quantity row and not from the truck bill itself.
        Assert.Equal("2", d.Value("ctCargoType"))
        d.Post("BtnSave", PageDriver.Fields("nmTrkQtyCount", "12", "ctStatusTruckFlag", "1", "txtLinkTel1", "139"))
        ' All three edited fields are checked in one query.
        Assert.Equal(12D, CDec(PageDriver.Scalar("select TrkQtyCount from SvcTruckBill where TruckBillID=@p0 and StatusTruckFlag=1 and LinkTel1='139'", k)))
        ' The first six hex characters of a new Guid give a code such as "TK-3f9a1c", so it won't
        ' clash with earlier runs.
        Dim n As String = "TK-" & Guid.NewGuid().ToString("N").Substring(0, 6)
        d.Open("TMSTruckBillRec.aspx")
        ' On this page the typed code is kept, unlike the numbering page tested above.
        d.Post("BtnSave", PageDriver.Fields("txtTruckBillCode", n, "nmTrkQtyCount", "5"))
        Assert.Equal(5D, CDec(PageDriver.Scalar("select TrkQtyCount from SvcTruckBill where TruckBillCode=@p0", n)))
    End Sub

    <Fact>
    Public Sub FMSCustomerRecKeepsTheCustomsPartOfAHouseBill()
        Dim d = PageDriver.Login()
        ' The house bill starts with CustomRelFlag 1 and no customs row.
        Dim h As Integer = CInt(PageDriver.Scalar("insert into SvcHBill (CustomRelFlag) values (1) returning HBillID"))
        d.Open("FMSCustomerRec.aspx?MainKey=" & h)
        d.Post("BtnSave", PageDriver.Fields("txtReleaseCode", "R-77", "ctCustomResultType", "1"))
        ' The release code lands in a new SvcOrderCustom row linked through OrderCustomID, with
        ' the chosen result type.
        Assert.Equal("R-77", CStr(PageDriver.Scalar("select c.ReleaseCode from SvcHBill h join SvcOrderCustom c on c.OrderCustomID=h.OrderCustomID where h.HBillID=@p0 and c.CustomResultType=1", h)))
        ' Saving the customs part resets the bill's CustomRelFlag from 1 to 0.
        Assert.Equal(0, CInt(PageDriver.Scalar("select CustomRelFlag from SvcHBill where HBillID=@p0", h)))
    End Sub

    <Fact>
    Public Sub FMSHBLChangeFlagRecShowsTheFlagBoxes()
        ' The page's HTML must contain an input named ctFinFlag.
        Assert.Contains("name=""ctFinFlag""", PageDriver.Login().Open("FMSHBLChangeFlagRec.aspx"))
    End Sub

    <Fact>
    Public Sub FMSLSOrderItemRecAddsALineToTheHouseBillsOrderAndSumsTheOrder()
        Dim d = PageDriver.Login()
        ' The order starts with an empty POSONo, so the joined list below holds only the item
        ' numbers.
        Dim o As Integer = CInt(PageDriver.Scalar("insert into OMSLSOrder (POSONo) values ('') returning OMSLSOrderID"))
        ' The existing line gives a starting quantity of 4 and a volume of 1.
        PageDriver.Scalar("insert into OMSLSOrderItem (OMSLSOrderID, POSONo, OrderQty, OrderVol) values (@p0, 'PO-A', 4, 1)", o)
        Dim h As Integer = CInt(PageDriver.Scalar("insert into SvcHBill (OMSLSOrderID) values (@p0) returning HBillID", o))
        d.Open("FMSLSOrderItemRec.aspx?HBID=" & h)
        d.Post("BtnSave", PageDriver.Fields("txtPOSONo", "PO-B", "nmOrderQty", "6", "nmOrderVol", "2.5"))
        ' Adding a line with 6 and 2.5 re-sums the order: quantity 4 + 6 = 10 and volume 1 + 2.5 =
        ' 3.5.
        Assert.Equal(10D, CDec(PageDriver.Scalar("select QtyCount from OMSLSOrder where OMSLSOrderID=@p0 and VolCount=3.5", o)))
        ' The order's POSONo becomes its lines' numbers joined with commas.
        Assert.Equal("PO-A,PO-B", CStr(PageDriver.Scalar("select POSONo from OMSLSOrder where OMSLSOrderID=@p0", o)))
        Dim k As Integer = CInt(PageDriver.Scalar("select OMSLSOrderItemID from OMSLSOrderItem where OMSLSOrderID=@p0 and POSONo='PO-B'", o))
        ' A customs detail takes 2 from the new line.
        PageDriver.Scalar("insert into SvcCusDetail (OMSOrderItemID, OrderQty) values (@p0, 2)", k)
        d.Open("FMSLSOrderItemRec.aspx?MainKey=" & k)
        d.Post("BtnSave", PageDriver.Fields("nmOrderQty", "5"))
        ' The edit sets the new line to 5, so the untransferred quantity is 5 − 2 = 3.
        Assert.Equal(3D, CDec(PageDriver.Scalar("select NoTransQty from OMSLSOrderItem where OMSLSOrderItemID=@p0", k)))
        ' The order total follows the edit: 4 + 5 = 9.
        Assert.Equal(9D, CDec(PageDriver.Scalar("select QtyCount from OMSLSOrder where OMSLSOrderID=@p0", o)))
    End Sub

    <Fact>
    Public Sub FMSSvcCusdetailShowsACustomsLineAndLocksOneTakenFromAnOrderLine()
        Dim d = PageDriver.Login()
        ' A non-empty OMSOrderItemID marks this customs line as taken from an order line.
        Dim k As Integer = CInt(PageDriver.Scalar("insert into SvcCusDetail (OMSOrderItemID, UNo, CargoName) values (5, 'UN-9', '机油') returning CusDetailID"))
        d.Open("FMSSvcCusdetail.aspx?MainKey=" & k)
        Assert.Equal("UN-9", d.Value("txtUNO"))
        ' The regex accepts readonly or disabled anywhere after the name within the same tag.
        Assert.Matches("name=""txtCargoName""[^>]*(readonly|disabled)", d.Html)
    End Sub
    <Fact>
    Public Sub HandheldFinishesAStepOfAnOrderAndScoresIt()
        Dim c As String = "OB" & Rnd.Next(100000, 999999).ToString()
        Dim o As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (OrderBillCode) values (@p0) returning OrderBillID", c))
        ' The step belongs to driver D1 on this order.
        Dim k As Integer = CInt(PageDriver.Scalar("insert into SvcOrderProcess (OrderBillID, DriverPersonNo, WorkCode) values (@p0, 'D1', 'W1') returning OrderProcessID", o))
        Dim d = PageDriver.Login()
        ' UID names the handheld user who acts. This URL passes both the order and the step.
        d.Open("WMSHandle/ScanOrderProcessRec.aspx?UID=D1&OrderBillID=" & o & "&OrderProcessID=" & k)
        Assert.Equal(c, d.Value("txtOrderBillCode"))
        d.Post("BtnSave", PageDriver.Fields("txtPrcNote", "done"))
        ' Finishing sets OverFlag 1, records the UID as OverPersonNo and keeps the note.
        Assert.Equal(1, CInt(PageDriver.Scalar("select OverFlag from SvcOrderProcess where OrderProcessID=@p0 and OverPersonNo='D1' and PrcNote='done'", k)))
        d.Open("WMSHandle/ScanAttitudeRec.aspx?UID=C1&OrderBillID=" & o & "&OrderProcessID=" & k)
        ' An image button posts its click position as name.x and name.y, as a browser does. The
        ' target name is left empty, and the button's fields carry the click.
        d.Post("", PageDriver.Fields("RdbSvcAttitudeFlag", "1", "RdbSvcQualityFlag", "2", "RdbSvcScoreFlag", "4", "ImageButton1.x", "1", "ImageButton1.y", "1"))
        ' The three ratings and the scorer's UID, C1, are stored on the same step row.
        Assert.Equal(4, CInt(PageDriver.Scalar("select SvcScoreFlag from SvcOrderProcess where OrderProcessID=@p0 and SvcAttitudeFlag=1 and SvcQualityFlag=2 and SvcScorePersonNo='C1'", k)))
        ' The logistics order page is opened with a second, separate login.
        Assert.Contains("物流订单", PageDriver.Login().Open("OMSLogiOrderRecNew.aspx"))
        ' The order is pointed at an operate record whose ID equals the step's ID, so the list can
        ' link to it.
        PageDriver.Scalar("update SvcOrderBill set OrderOperateID=@p1 where OrderBillID=@p0", o, k)
        ' The page writes & in links as &amp;, which is turned back before matching
        ' "OrderOperateID=k&".
        Assert.Contains("OrderOperateID=" & k & "&", d.Open("WMSHandle/ScanOrderOperateList.aspx?UID=C1&OrderBillID=" & o).Replace("&amp;", "&"))
        ' The list page also shows the order's code.
        Assert.Equal(c, d.Value("txtOrderBillCode"))
    End Sub
    <Fact>
    Public Sub DriverStartsAStepOnceAndFinishesItAudited()
        Dim k As Integer = CInt(PageDriver.Scalar("insert into SvcOrderProcess (WorkCode) values ('W2') returning OrderProcessID"))
        Dim d = PageDriver.Login()
        Dim u As String = "WMSHandle/ScanDriverOPRec.aspx?UID=D2&OrderProcessID=" & k
        d.Open(u)
        ' ImageButton2 starts the step and saves the process note.
        d.Post("", PageDriver.Fields("txtProcessNote", "go", "ImageButton2.x", "1", "ImageButton2.y", "1"))
        ' Starting records the UID as BeginPersonNo and sets a begin date.
        Assert.Equal("D2", CStr(PageDriver.Scalar("select BeginPersonNo from SvcOrderProcess where OrderProcessID=@p0 and BeginDate > '2000-01-01' and ProcessNote='go'", k)))
        ' Once started, the reopened page has no start button, so a step starts only once.
        Assert.DoesNotContain("ImageButton2", d.Open(u))
        ' ImageButton3 finishes the step with its note.
        d.Post("", PageDriver.Fields("txtOverNote", "ok", "ImageButton3.x", "1", "ImageButton3.y", "1"))
        Assert.Equal(1, CInt(PageDriver.Scalar("select OverFlag from SvcOrderProcess where OrderProcessID=@p0 and OverNote='ok'", k)))
        ' PrcAddr becomes "P" followed by the step's ID, for example "P57", giving a cell text
        ' unique to this step.
        PageDriver.Scalar("update SvcOrderProcess set DriverPersonNo='D2', PrcAddr='P' || OrderProcessID where OrderProcessID=@p0", k)
        ' The driver's list links to this step's page.
        Assert.Contains("ScanDriverOPRec.aspx?OrderProcessID=" & k & "&", d.Open("WMSHandle/ScanDriverOPList.aspx?UID=D2").Replace("&amp;", "&"))
        ' Another user's attitude list must not show this step's cell.
        Assert.DoesNotContain("<td>P" & k & "</td>", d.Open("WMSHandle/ScanAttitudeList.aspx?UID=D3"))
    End Sub
    <Fact>
    Public Sub DriverArrivalKeepsTheSubWorkCodeOfTheStep()
        ' The step is inserted with a sub work code so the arrival save can be checked for keeping
        ' it.
        Dim k As Integer = CInt(PageDriver.Scalar("insert into SvcOrderProcess (WorkCode, SubWorkCode) values ('W3', 'W3-1') returning OrderProcessID"))
        Dim d = PageDriver.Login()
        d.Open("WMSHandle/ScanDriverOPRec.aspx?UID=D2&OrderProcessID=" & k)
        Assert.Equal("W3-1", d.Value("txtSubWorkCode"))
        ' ImageButton1 on this page records the arrival.
        d.Post("", PageDriver.Fields("txtArriveNote", "到了", "ImageButton1.x", "1", "ImageButton1.y", "1"))
        ' The arrival note is saved and the sub work code stays unchanged.
        Assert.Equal("W3-1", CStr(PageDriver.Scalar("select SubWorkCode from SvcOrderProcess where OrderProcessID=@p0 and ArriveNote='到了'", k)))
    End Sub
    <Fact>
    Public Sub NewLogisticsOrderOpensThePageOfItsKind()
        Dim d = PageDriver.Login()
        d.Open("OMSLogiOrderNew.aspx?ImExType=1")
        ' With only ImExType given, the page defaults AirSeaType to 40.
        Assert.Equal("40", d.Value("ctAirSeaType"))
        Assert.Equal("1", d.Value("ctImExType"))
        ' the order pages themselves are not in the site: the redirect's target names the kind
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() d.Post("BtnSave", PageDriver.Fields("ctAirSeaType", "30")))
        ' The exception's message carries the redirect target: AirSeaType 30 with ImExType 1 leads
        ' to the inbound page.
        Assert.Contains("/WMSNew/WMSOBLRecInNew.aspx", ex.Message)
    End Sub
    <Fact>
    Public Sub StockOutMarksEachHouseBillGivenOut()
        Dim a As Integer = CInt(PageDriver.Scalar("insert into SvcHBill default values returning HBillID"))
        ' Two bare house bills are enough: stock-out gives each its own stock part.
        Dim b As Integer = CInt(PageDriver.Scalar("insert into SvcHBill default values returning HBillID"))
        Dim d = PageDriver.Login()
        ' HBLIDs lists every bill given out, separated by commas.
        d.Open("FMSWMSOutItem.aspx?HBLIDs=" & a & "," & b)
        d.Post("BtnSave", PageDriver.Fields("dtStockOutDate", "2026-05-06"))
        ' Both bills get a stock row with flag 1, the date given and "admin" as the person, so the
        ' count is 2.
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from SvcHBill h join SvcOrderStock s on s.OrderStockID=h.OrderStockID where h.HBillID in (@p0, @p1) and s.StockOutFlag=1 and s.StockOutPerNo='admin' and s.StockOutDate='2026-05-06'", a, b)))
    End Sub
End Class
