' Truck order model (TRK): stock item small units, car bill receipts, the order picture frame.
Public Class TruckTests
    Private Shared Function NewId(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function

    <Fact>
    Public Sub StockItemSmallRecShowsTheCargoAndSavesSmallUnitsAndTheSite()
        ' Builds the chain railway arrival, cargo item, stock, stock item and stock detail, with
        ' each insert keyed by the id the one before returned. The page can then reach the cargo
        ' code and the site from the stock item id alone.
        Dim r As Integer = NewId("insert into WMSRailway(ArriveNo) values ('ST-A') returning RailwayID")
        Dim c As Integer = NewId("insert into TrkCargoItem(TrkCargoNo,CargoItemCodeNo,CargoItemQty,CargoItemWT,CargoItemVol,RailwayID) values ('C1','CODE-9',4,8,2,@p0) returning TrkCargoItemID", r)
        Dim s As Integer = NewId("insert into TrkStock(StockSiteNo) values ('OLD') returning TrkStockID")
        Dim i As Integer = NewId("insert into TrkStockItem(TrkStockID,TrkCargoItemID) values (@p0,@p1) returning TrkStockItemID", s, c)
        ' The detail starts with a small quantity of 0, so a later 3 can only come from the save.
        Dim dt As Integer = NewId("insert into TrkStockDetail(TrkStockID,TrkStockItemID,StickDtlSmallQty) values (@p0,@p1,0) returning TrkStockDetailID", s, i)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSStockItemSmallRec.aspx?TrkStockItemID=" & i)
        ' On open, the page shows the code of the linked cargo item and the site number of the
        ' stock.
        Assert.Equal("CODE-9", d.Value("txtCargoItemCodeNo"))
        Assert.Equal("OLD", d.Value("mtStockSiteNo"))
        d.Post("BtnSave", PageDriver.Fields("nmCargoItemQty", "3", "nmCargoItemWT", "6.5", "mtStockSiteNo", "ST-B"))
        Assert.Equal(3D, CDec(PageDriver.Scalar("select StickDtlSmallQty from TrkStockDetail where TrkStockDetailID=@p0", dt)))
        Assert.Equal(6.5D, CDec(PageDriver.Scalar("select StockDtlSmallWT from TrkStockDetail where TrkStockDetailID=@p0", dt)))
        Assert.Equal("ST-B", CStr(PageDriver.Scalar("select StockSiteNo from TrkStock where TrkStockID=@p0", s)))
        Assert.Equal(4D, CDec(PageDriver.Scalar("select CargoItemQty from TrkCargoItem where TrkCargoItemID=@p0", c)))
    End Sub

    <Fact>
    Public Sub CarBillReceiptSavesTheReceiptAndMarksOnlyABillWithTransBills()
        ' Both bills start at status 200, and only b1 gets a trans bill row. The two bills differ
        ' only in that link.
        Dim b1 As Integer = NewId("insert into TrkCarBill(CarBillStatus) values (200) returning TrkCarBillID")
        Dim b2 As Integer = NewId("insert into TrkCarBill(CarBillStatus) values (200) returning TrkCarBillID")
        PageDriver.Scalar("insert into TrkTransBill(TrkCarBillID) values (@p0)", b1)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCarBillReceipt.aspx?MainKey=" & b1)
        d.Post("BtnSave", PageDriver.Fields("txtReceiptCode", "R-1", "txtReceiptNote", "ok"))
        Assert.Contains("回单登记成功", d.Html)
        Assert.Equal("R-1", CStr(PageDriver.Scalar("select ReceiptCode from TrkCarBill where TrkCarBillID=@p0", b1)))
        ' With a trans bill linked, saving the receipt moves b1 from 200 to 215.
        Assert.Equal(215, CInt(PageDriver.Scalar("select CarBillStatus from TrkCarBill where TrkCarBillID=@p0", b1)))
        d.Open("TMS/TMSCarBillReceipt.aspx?MainKey=" & b2)
        ' b2 has no trans bill and no note is posted. Its receipt code is still saved, but its
        ' status stays at 200.
        d.Post("BtnSave", PageDriver.Fields("txtReceiptCode", "R-2"))
        Assert.Equal("R-2", CStr(PageDriver.Scalar("select ReceiptCode from TrkCarBill where TrkCarBillID=@p0", b2)))
        Assert.Equal(200, CInt(PageDriver.Scalar("select CarBillStatus from TrkCarBill where TrkCarBillID=@p0", b2)))
    End Sub

    <Fact>
    Public Sub PicOrderSubListFramesTheGivenAddress()
        Dim d = PageDriver.Login()
        ' The StrURL value is written as the frame's src attribute. The assertion matches the
        ' exact quoted attribute text.
        d.Open("TMS/TMSPicOrderSubList.aspx?StrURL=TMSPallet.aspx")
        Assert.Contains("src=""TMSPallet.aspx""", d.Html)
    End Sub
    <Fact>
    Public Sub AccidentRecLinksTheOrderAndMarksTheCarBill()
        ' A default-only order and a car bill with CarType 0 are joined through a trans bill that
        ' carries a customer number.
        Dim o As Integer = NewId("insert into SvcOrderBill default values returning OrderBillID")
        Dim b As Integer = NewId("insert into TrkCarBill(CarType) values (0) returning TrkCarBillID")
        PageDriver.Scalar("insert into TrkTransBill(TrkCarBillID,OrderBillID,CustomerNo) values (@p0,@p1,'C-ACD')", b, o)
        Dim d = PageDriver.Login()
        d.Open("TMS/TrkAccidentRec.aspx?OrderBillID=" & o)
        ' A new accident opened for an order shows level 4 preselected.
        Assert.Equal("4", d.Value("ctAcdLevel"))
        d.Post("BtnSave", PageDriver.Fields("txtAcdDescription", "压坏两箱", "ctAcdToPerson2", CStr(b)))
        ' The order was just created, so the only accident carrying its id is the one just saved.
        ' max() reduces that to a single value.
        Dim a As Integer = CInt(PageDriver.Scalar("select max(TrkAccidentID) from TrkAccident where OrderBillID=@p0", o))
        Assert.Equal(1, CInt(PageDriver.Scalar("select CarType from TrkCarBill where TrkCarBillID=@p0", b)))
        ' The issuer is recorded as the logged-in user's number, which is admin here.
        Assert.Equal("admin", CStr(PageDriver.Scalar("select AcdIssuePsnNo from TrkAccident where TrkAccidentID=@p0", a)))
        Assert.Equal("压坏两箱", d.Value("txtAcdDescription"))
        d.Open("TMS/TrkAccidentRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtAcdDescription", "无订单" & a))
        Assert.Equal(-1, CInt(PageDriver.Scalar("select OrderBillID from TrkAccident where AcdDescription=@p0", "无订单" & a)))
    End Sub
    <Fact>
    Public Sub UnusualFeedbackMovesTheAccidentOnAndClosesASmallOne()
        ' The accident starts at status 0 with a deduction of 100 and order id -1.
        Dim a As Integer = NewId("insert into TrkAccident(AcdStatusType,Deduction,OrderBillID) values (0,100,-1) returning TrkAccidentID")
        Dim d = PageDriver.Login()
        ' Type=1 needs a post. The feedback text goes into AcdAdvise and the status becomes 5.
        d.Open("TMS/TMSUnusualFeedback.aspx?Type=1&MainKey=" & a)
        d.Post("BtnSave", PageDriver.Fields("txtUnusualFeedback", "换车重发"))
        Assert.Contains("提交意见成功", d.Html)
        Assert.Equal(5, CInt(PageDriver.Scalar("select AcdStatusType from TrkAccident where TrkAccidentID=@p0", a)))
        Assert.Equal("换车重发", CStr(PageDriver.Scalar("select AcdAdvise from TrkAccident where TrkAccidentID=@p0", a)))
        ' Type=5 acts on opening alone, with no post. For this accident with a deduction of 100,
        ' the status goes from 5 to 30.
        d.Open("TMS/TMSUnusualFeedback.aspx?Type=5&MainKey=" & a)
        Assert.Contains("确认成功", d.Html)
        Assert.Equal(30, CInt(PageDriver.Scalar("select AcdStatusType from TrkAccident where TrkAccidentID=@p0", a)))
        ' A second Type=5 on the same accident answers with the case-closed message.
        d.Open("TMS/TMSUnusualFeedback.aspx?Type=5&MainKey=" & a)
        Assert.Contains("异常已结案", d.Html)
        ' The same Type=5 step on an accident with a deduction of 5000 stops at 15, not 30. The
        ' deduction therefore decides the target: 100 leads to 30, and 5000 leads to 15.
        Dim b As Integer = NewId("insert into TrkAccident(AcdStatusType,Deduction) values (0,5000) returning TrkAccidentID")
        d.Open("TMS/TMSUnusualFeedback.aspx?Type=5&MainKey=" & b)
        Assert.Equal(15, CInt(PageDriver.Scalar("select AcdStatusType from TrkAccident where TrkAccidentID=@p0", b)))
    End Sub
    <Fact>
    Public Sub TraceCarBillRecNeedsAnAddressAndCopiesTheTraceToEachOrderOfTheCar()
        ' Status 50, with orders 701 and 702 attached through trans bills. Those order ids have no
        ' SvcOrderBill rows of their own.
        Dim b As Integer = NewId("insert into TrkCarBill(CarBillStatus,CarBillFlowNo) values (50,'CB-T1') returning TrkCarBillID")
        PageDriver.Scalar("insert into TrkTransBill(TrkCarBillID,OrderBillID) values (@p0,701),(@p0,702)", b)
        Dim d = PageDriver.Login()
        d.Open("TMS/TrkTraceCarBillRec.aspx?CarBillID=" & b)
        Assert.Equal("CB-T1", d.Value("txtCarBillFlowNo"))
        ' A post with no fields is refused for the empty address before anything else is checked.
        d.Post("BtnSave")
        Assert.Contains("地址不可为空", d.Html)
        ' Appending b keeps the address unique for this bill. A status of 0 is treated as empty
        ' and refused.
        d.Post("BtnSave", PageDriver.Fields("txtTraceAddress", "G15 嘉兴段" & b, "ctCurrCBLStatus", "0"))
        Assert.Contains("跟踪状态不可为空", d.Html)
        ' A valid post writes one trace for the car bill at status 50. It also copies the trace to
        ' each order on the car, giving the count of 2 with the same address and CurrOBLStatus 50.
        d.Post("BtnSave", PageDriver.Fields("txtTraceAddress", "G15 嘉兴段" & b, "ctCurrCBLStatus", "50"))
        Assert.Contains("新增成功", d.Html)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from TrkTrace where TrkCarBillID=@p0 and CurrCBLStatus=50", b)))
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from TrkTrace where OrderBillID in (701,702) and CurrOBLStatus=50 and TraceAddress=@p0", "G15 嘉兴段" & b)))
    End Sub

    <Fact>
    Public Sub TraceCarBillRecSavesATraceOnAPageOpenedWithoutACarBill()
        Dim strAddress As String = "G60 金华段" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim d = PageDriver.Login()
        ' With no CarBillID in the address, the save still adds the trace row.
        d.Open("TMS/TrkTraceCarBillRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtTraceAddress", strAddress, "ctCurrCBLStatus", "50"))
        Assert.Contains("新增成功", d.Html)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from TrkTrace where TraceAddress=@p0", strAddress)))
    End Sub

    <Fact>
    Public Sub CarDepartNeedsALoadedCarAndSetsItAndItsOrdersOnTheWay()
        ' "on conflict do nothing" lets this run every time without failing when the site already
        ' exists. The site's name is what the departure trace address must contain.
        PageDriver.Scalar("insert into MTSite(SiteNo,SiteNameC) values ('TRK-S1','嘉兴仓') on conflict do nothing")
        Dim o As Integer = NewId("insert into SvcOrderBill(StatusOrderBillType) values (30) returning OrderBillID")
        ' The bill starts at status 5 and is loaded at site TRK-S1. Its order starts at 30.
        Dim b As Integer = NewId("insert into TrkCarBill(CarBillStatus,LocLoadNo) values (5,'TRK-S1') returning TrkCarBillID")
        PageDriver.Scalar("insert into TrkTransBill(TrkCarBillID,OrderBillID) values (@p0,@p1)", b, o)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCarDepart.aspx?MainKey=" & b)
        ' While the bill is at 5, the save is refused with the not-loaded message.
        d.Post("BtnSave")
        Assert.Contains("状态不为装车", d.Html)
        ' The status is raised to 30 directly in the database. The page still holds the bill's key
        ' from the open, so the next post acts on the updated row.
        PageDriver.Scalar("update TrkCarBill set CarBillStatus=30 where TrkCarBillID=@p0", b)
        d.Post("BtnSave", PageDriver.Fields("dtOrderNode3Date", "2026-12-01 08:30"))
        Assert.Contains("发车成功", d.Html)
        ' After departure, the bill and its order both read 50, order node 5 is flagged, and the
        ' trace address carries the loading site's name.
        Assert.Equal(50, CInt(PageDriver.Scalar("select CarBillStatus from TrkCarBill where TrkCarBillID=@p0", b)))
        Assert.Equal(50, CInt(PageDriver.Scalar("select StatusOrderBillType from SvcOrderBill where OrderBillID=@p0", o)))
        Assert.Equal(1, CInt(PageDriver.Scalar("select OrderNode5Flag from SvcOrderNode where OrderBillID=@p0", o)))
        Assert.Equal(New Date(2026, 12, 1, 8, 30, 0), CDate(PageDriver.Scalar("select OrderNode4Date from SvcOrderNode where TrkCarBillID=@p0", b)))
        Assert.Contains("嘉兴仓", CStr(PageDriver.Scalar("select TraceAddress from TrkTrace where TrkCarBillID=@p0", b)))
    End Sub

    <Fact>
    Public Sub WagonArriveTakesEachItemInOnceWithItsArrivedAmounts()
        Dim s As Integer = NewId("insert into TrkStock(StockSiteNo) values ('W1') returning TrkStockID")
        Dim c As Integer = NewId("insert into TrkCargoItem(CargoItemQty) values (10) returning TrkCargoItemID")
        Dim i As Integer = NewId("insert into TrkStockItem(TrkStockID,TrkCargoItemID) values (@p0,@p1) returning TrkStockItemID", s, c)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSWagonArrive.aspx")
        ' Each list field holds one comma-ended entry per stock item named in lkey, and an empty
        ' entry leaves that value blank. Here one item arrives with 9 pieces, weight 18.5 and
        ' volume 2, plus 1 bad piece weighing 2.
        Dim f = PageDriver.Fields("lkey", i & ",", "ItemStkQty", "9,", "ItemStkWT", "18.5,", "ItemStkVol", "2,", "StockItemSmallQty", ",",
                                  "StockItemBadInQty", "1,", "StockItemBadInQWT", "2,", "StockItemBadInVol", ",", "dtOrderNode3Date", "2026-12-02 10:00")
        d.Post("BtnSave", f)
        Assert.Contains("操作成功", d.Html)
        ' The cargo item's quantity is rewritten from 10 to the arrived 9. It also gets the bad
        ' quantity 1 and the station date, and an in-type (1) stock detail is written with weight
        ' 18.5.
        Assert.Equal(9D, CDec(PageDriver.Scalar("select CargoItemQty from TrkCargoItem where TrkCargoItemID=@p0", c)))
        Assert.Equal(1D, CDec(PageDriver.Scalar("select CargoItemBadQty from TrkCargoItem where TrkCargoItemID=@p0", c)))
        Assert.Equal(New Date(2026, 12, 2, 10, 0, 0), CDate(PageDriver.Scalar("select RailWayStationDate from TrkCargoItem where TrkCargoItemID=@p0", c)))
        Assert.Equal(18.5D, CDec(PageDriver.Scalar("select StockDtlWT from TrkStockDetail where TrkStockItemID=@p0 and StockDtlInOutType=1", i)))
        ' Posting the identical form again reports the item as already taken in and adds no second
        ' detail row.
        d.Post("BtnSave", f)
        Assert.Contains("已到站入库", d.Html)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from TrkStockDetail where TrkStockItemID=@p0", i)))
    End Sub

    <Fact>
    Public Sub WagonArriveReportsAnItemThatFailsBeforeOneThatGoesIn()
        Dim s As Integer = NewId("insert into TrkStock(StockSiteNo) values ('W2') returning TrkStockID")
        ' A data-modifying CTE inserts the cargo item and its stock item in one statement and
        ' returns the stock item id.
        Dim i1 As Integer = NewId("with c as (insert into TrkCargoItem(CargoItemQty) values (10) returning TrkCargoItemID) insert into TrkStockItem(TrkStockID,TrkCargoItemID) select @p0,TrkCargoItemID from c returning TrkStockItemID", s)
        Dim i2 As Integer = NewId("with c as (insert into TrkCargoItem(CargoItemQty) values (10) returning TrkCargoItemID) insert into TrkStockItem(TrkStockID,TrkCargoItemID) select @p0,TrkCargoItemID from c returning TrkStockItemID", s)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSWagonArrive.aspx")
        ' The first post takes i1 in, so it fails when posted again below.
        d.Post("BtnSave", PageDriver.Fields("lkey", i1 & ",", "ItemStkQty", "10,", "ItemStkWT", ",", "ItemStkVol", ",", "StockItemSmallQty", ",",
                                            "StockItemBadInQty", ",", "StockItemBadInQWT", ",", "StockItemBadInVol", ",", "dtOrderNode3Date", "2026-12-02 10:00"))
        d.Open("TMS/TMSWagonArrive.aspx")
        ' The second post lists i1 ahead of i2. The message for i1 appears, yet i2 still gets its
        ' single detail row, so the failed first item does not stop the later one.
        d.Post("BtnSave", PageDriver.Fields("lkey", i1 & "," & i2 & ",", "ItemStkQty", "10,10,", "ItemStkWT", ",,", "ItemStkVol", ",,", "StockItemSmallQty", ",,",
                                            "StockItemBadInQty", ",,", "StockItemBadInQWT", ",,", "StockItemBadInVol", ",,", "dtOrderNode3Date", "2026-12-02 10:00"))
        Assert.Contains("已到站入库", d.Html)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from TrkStockDetail where TrkStockItemID=@p0", i2)))
    End Sub

    <Fact>
    Public Sub CargoItemWagonQuantityShowsItemsNotYetInAndSavesDamagedAndSmallUnits()
        Dim o As Integer = NewId("insert into SvcOrderBill default values returning OrderBillID")
        Dim c As Integer = NewId("insert into TrkCargoItem(OrderBillID,TrkCargoNo,CargoItemQty) values (@p0,'WQ-1',10) returning TrkCargoItemID", o)
        ' The stock item has no TrkStockID and no stock detail yet. That is the not-yet-in case
        ' the grid lists.
        Dim i As Integer = NewId("insert into TrkStockItem(TrkCargoItemID) values (@p0) returning TrkStockItemID", c)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCargoItemWagonQuantity.aspx?TrkStockItemID=" & i)
        ' Grid inputs are named CtlGridEdit1$row_column. Row 0, column 1 shows the cargo number.
        Assert.Equal("WQ-1", d.Value("CtlGridEdit1$0_1"))
        ' In row 0, column 7 saves the bad quantity and column 10 the small quantity. The column
        ' 14 date lands on the order's ArriveDate, not on the cargo item.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_7", "2", "CtlGridEdit1$0_10", "3", "CtlGridEdit1$0_14", "2026-12-03"))
        Assert.Equal(2D, CDec(PageDriver.Scalar("select CargoItemBadQty from TrkCargoItem where TrkCargoItemID=@p0", c)))
        Assert.Equal(3D, CDec(PageDriver.Scalar("select CargoItemSmallQty from TrkCargoItem where TrkCargoItemID=@p0", c)))
        Assert.Equal(New Date(2026, 12, 3), CDate(PageDriver.Scalar("select ArriveDate from SvcOrderBill where OrderBillID=@p0", o)))
        ' Once the stock item has an in-type detail, reopening the page leaves it out of the grid.
        PageDriver.Scalar("insert into TrkStockDetail(TrkStockItemID,StockDtlInOutType) values (@p0,1)", i)
        d.Open("TMS/TMSCargoItemWagonQuantity.aspx?TrkStockItemID=" & i)
        Assert.DoesNotContain("WQ-1", d.Html)
    End Sub
    <Fact>
    Public Sub CargoItemWagonQuantityRecountsBothWeightsWhenThePieceWeightChanges()
        ' The inner NewId creates the order first, and its id becomes @p0 for the cargo item
        ' insert.
        Dim c As Integer = NewId("insert into TrkCargoItem(OrderBillID,TrkCargoNo) values (@p0,'WQ-2') returning TrkCargoItemID", NewId("insert into SvcOrderBill default values returning OrderBillID"))
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCargoItemWagonQuantity.aspx?TrkStockItemID=" & NewId("insert into TrkStockItem(TrkCargoItemID) values (@p0) returning TrkStockItemID", c))
        ' The piece weight input in column 16 calls both total scripts on each key press: the bad
        ' one with columns 7 and 8, and the small one with columns 10 and 11. Changing column 16
        ' therefore recomputes both weights.
        Assert.Matches("name=""CtlGridEdit1\$0_16""[^>]*onkeyup=""OnGridTotalBadQty\(0,7,8,16\);OnGridTotalSmallQty\(0,10,11,16\)""", d.Html)
    End Sub
    <Fact>
    Public Sub TraceOrderBillRecSavesTheEntryAndMovesTheOrderStatusForward()
        Dim o As Integer = NewId("insert into SvcOrderBill(OrderBillCode,StatusOrderBillType) values ('TO-1',5) returning OrderBillID")
        Dim d = PageDriver.Login()
        d.Open("TMS/TrkTraceOrderBillRec.aspx?OrderBillID=" & o)
        Assert.Equal("TO-1", d.Value("txtOrderBillCode"))
        ' Posting status 200 adds a trace and copies 200 onto the order. It also fills the order's
        ' PortOverDate.
        d.Post("BtnSave", PageDriver.Fields("ctCurrOBLStatus", "200", "txtTraceAddress", "Dock 3"))
        Assert.Contains("新增成功", d.Html)
        Assert.Equal(200, CInt(PageDriver.Scalar("select CurrOBLStatus from TrkTrace where OrderBillID=@p0 and TraceAddress='Dock 3'", o)))
        Assert.Equal(200, CInt(PageDriver.Scalar("select StatusOrderBillType from SvcOrderBill where OrderBillID=@p0", o)))
        Assert.NotNull(PageDriver.Scalar("select PortOverDate from SvcOrderBill where OrderBillID=@p0", o))
    End Sub
    <Fact>
    Public Sub TraceOrderBillRecSavesAnEntryOpenedByItsKeyAlone()
        Dim o As Integer = NewId("insert into SvcOrderBill(OrderBillCode,StatusOrderBillType) values ('TO-2',5) returning OrderBillID")
        Dim t As Integer = NewId("insert into TrkTrace(OrderBillID,CurrOBLStatus,TraceVisType,TraceAddress) values (@p0,5,0,'Dock 1') returning TrkTraceID", o)
        Dim d = PageDriver.Login()
        ' MainKey is the trace id. The page reaches the order code through the trace's
        ' OrderBillID, and saving updates that same row, so the message is the modify one.
        d.Open("TMS/TrkTraceOrderBillRec.aspx?MainKey=" & t)
        Assert.Equal("TO-2", d.Value("txtOrderBillCode"))
        d.Post("BtnSave", PageDriver.Fields("txtTraceAddress", "Dock 4"))
        Assert.Contains("修改成功", d.Html)
        Assert.Equal("Dock 4", CStr(PageDriver.Scalar("select TraceAddress from TrkTrace where TrkTraceID=@p0", t)))
    End Sub
    <Fact>
    Public Sub PicOrderShowListsOnlyThePicturesOfTheOrderOrDateType()
        Dim o As Integer = NewId("insert into SvcOrderBill(OrderBillCode) values ('PIC') returning OrderBillID")
        ' Both pictures share DateTypeNo DT9. One is a .jpg stored under a backslash subfolder
        ' path, and the other is a .txt.
        PageDriver.Scalar("insert into SvcOrderPic(OrderBillID,PicFileName,PicPath,DateTypeNo) values (@p0,'p1.jpg','x\p1.jpg','DT9'),(@p0,'p2.txt','p2.txt','DT9')", o)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSPicOrderShow.aspx?OBLID=" & o)
        Assert.Contains("/UpLoadFiles/x/p1.jpg", d.Html)
        Assert.DoesNotContain("p2.txt", d.Html)
        ' FromType=7 selects pictures by DateTypeNo instead of by order.
        d.Open("TMS/TMSPicOrderShow.aspx?FromType=7&DateTypeNo=DT9")
        Assert.Contains("p1.jpg", d.Html)
        ' Without a login the page is sent to the login page and shows no picture.
        Dim a = New PageDriver().Open("TMS/TMSPicOrderShow.aspx?OBLID=" & o)
        Assert.Contains("Login.aspx?ReturnUrl=", a)
        Assert.DoesNotContain("p1.jpg", a)
    End Sub
    <Fact>
    Public Sub CarBillRecNewShowsAndSavesTheCarBill()
        Dim b As Integer = NewId("insert into TrkCarBill(CarBillCode,CarCode,DistanceStd) values ('CB-N','A123',12) returning TrkCarBillID")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCarBillRecNew.aspx?MainKey=" & b)
        Assert.Equal("A123", d.Value("txtCarCode"))
        d.Post("BtnSave", PageDriver.Fields("txtCarCode", "B456", "nmDistanceReal", "15.5", "txtLoadAddress", "Yard"))
        Assert.Equal("B456", CStr(PageDriver.Scalar("select CarCode from TrkCarBill where TrkCarBillID=@p0", b)))
        Assert.Equal(15.5D, CDec(PageDriver.Scalar("select DistanceReal from TrkCarBill where TrkCarBillID=@p0", b)))
        Assert.Equal(12D, CDec(PageDriver.Scalar("select DistanceStd from TrkCarBill where TrkCarBillID=@p0", b)))
        Dim n As String = "CB-" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' With no MainKey, saving inserts a new car bill.
        d.Open("TMS/TMSCarBillRecNew.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtCarBillCode", n, "txtCarCode", "C789"))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from TrkCarBill where CarBillCode=@p0 and CarCode='C789'", n)))
    End Sub
End Class
