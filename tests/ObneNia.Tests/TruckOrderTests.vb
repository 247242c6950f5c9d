' Truck orders: the order and its cargo items, the quantities the cars sign and unload, the
' monthly report engine and the list handler, the appointment stand-in.
Public Class TruckOrderTests
    ''' <summary>
    ''' Runs the SQL through PageDriver.Scalar and converts the single value to Integer. It serves
    ''' both for inserts with "returning" and for plain selects of one id, so a select that finds no
    ''' row or several rows would fail here.
    ''' </summary>
    Private Shared Function NewId(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function

    ''' <summary>
    ''' Walks one order through the order page and the cargo item page. The order is created, edited
    ''' and reopened by its MainKey, applications are confirmed through FieldType, and a cargo item
    ''' is then added and edited under that order.
    ''' </summary>
    <Fact>
    Public Sub OrderRecSavesAnOrderWithItsPartsAndOpensItAgain()
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSOrderRec.aspx")
        ' The posted fields fill the order's separate parts: customer number, shipper and
        ' consignee, cargo weight and quantity, and load city. The checks below read each of them
        ' back from its own table.
        d.Post("BtnSave", PageDriver.Fields("txtSubOderBillCode", "SUB-1", "mtCustomerNo", "C-TRK1", "txtShipper", "嘉兴仓库路1号",
                                            "txtConsignee", "上海浦东2号", "nmCargoItemWT", "12.5", "nmCargoItemQty", "10", "mtLoadCityNo", "JX"))
        Assert.Contains("新增成功", d.Html)
        ' After a new save the page redirects to a URL that carries MainKey. The order id is taken
        ' from that URL, because no field on the form gives it.
        Dim o As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        Assert.Equal("SUB-1", d.Value("txtSubOderBillCode"))
        Assert.Equal("嘉兴仓库路1号", d.Value("txtShipper"))
        Assert.Equal("12.5", d.Value("nmCargoItemWT"))
        ' The saved order gets a code beginning with "TO", even though no code was posted.
        Assert.StartsWith("TO", d.Value("txtOrderBillCode"))
        ' A new order is stored with OBLInnerType 182 and gets a SvcOrderNode row with
        ' OrderNode1Flag set. These are the same values NewOrder writes directly for the orders it
        ' makes.
        Assert.Equal(182, CInt(PageDriver.Scalar("select OBLInnerType from SvcOrderBill where OrderBillID=@p0", o)))
        Assert.Equal("C-TRK1", CStr(PageDriver.Scalar("select c.CustomerNo from SvcOrderBill b join SvcOrderCustomer c on b.OrderCustomerID=c.OrderCustomerID where b.OrderBillID=@p0", o)))
        Assert.Equal(1, CInt(PageDriver.Scalar("select OrderNode1Flag from SvcOrderNode where OrderBillID=@p0", o)))
        ' This post goes to the page the redirect left open, so it updates the same order.
        ' Reopening by MainKey shows the new consignee while the untouched sub-order code keeps
        ' its value.
        d.Post("BtnSave", PageDriver.Fields("txtConsignee", "上海浦东3号"))
        d.Open("TMS/TMSOrderRec.aspx?MainKey=" & o)
        Assert.Equal("上海浦东3号", d.Value("txtConsignee"))
        Assert.Equal("SUB-1", d.Value("txtSubOderBillCode"))
        ' Saved with an application's id (FieldType), the order confirms only an application made for it.
        Dim aApp = {NewId("insert into Svcapplication(OrderBillID) values (@p0) returning ApplicationID", o), NewId("insert into Svcapplication(OrderBillID) values (@p0) returning ApplicationID", o + 1)}
        ' The applications are saved in reverse. The one belonging to order o+1 is posted first
        ' and the one for this order last. Only this order's application gets confirmPerSonNO
        ' "admin"; the other stays null and comes back as an empty string, which gives "admin|"
        ' when ordered by ApplicationID.
        For Each a In aApp.Reverse()
            d.Open("TMS/TMSOrderRec.aspx?MainKey=" & o & "&FieldType=" & a)
            d.Post("BtnSave")
        Next
        Assert.Equal("admin|", CStr(PageDriver.Scalar("select string_agg(coalesce(confirmPerSonNO,''), '|' order by ApplicationID) from Svcapplication where ApplicationID in (@p0,@p1)", aApp(0), aApp(1))))

        ' The item page, opened with only OrderBillID, shows the order's current consignee. Saving
        ' it without a MainKey inserts a new TrkCargoItem for that order.
        d.Open("TMS/TMSOrderItemRec.aspx?OrderBillID=" & o)
        Assert.Equal("上海浦东3号", d.Value("txtConsignee"))
        d.Post("BtnSave", PageDriver.Fields("txtTrkCargoName", "钢卷", "nmCargoItemQty", "4", "nmCargoItemWT", "8.5", "txtUnNo", "宝钢"))
        Assert.Contains("保存成功", d.Html)
        ' NewId works for a plain select too. It reads back the one cargo item this order has so
        ' that item can be reopened by MainKey.
        Dim c As Integer = NewId("select TrkCargoItemID from TrkCargoItem where OrderBillID=@p0", o)
        d.Open("TMS/TMSOrderItemRec.aspx?OrderBillID=" & o & "&MainKey=" & c)
        Assert.Equal("钢卷", d.Value("txtTrkCargoName"))
        ' Changing the weight from 8.5 to 9 updates the row. It also writes a SysAccLog entry,
        ' keyed by order and by the item id as text, whose note holds the old value "CargoItemWT:
        ' 8.5".
        d.Post("BtnSave", PageDriver.Fields("nmCargoItemWT", "9"))
        Assert.Equal(9D, CDec(PageDriver.Scalar("select CargoItemWT from TrkCargoItem where TrkCargoItemID=@p0", c)))
        Assert.Contains("CargoItemWT: 8.5", CStr(PageDriver.Scalar("select OperateNote from SysAccLog where OrderBillID=@p0 and ObjectNo=@p1", o, CStr(c))))
    End Sub

    ''' <summary>A truck order of customer strCustomer shipped on dtShip weighing dWT, with its customer, shipper, port and quantity parts.
    ''' The customer code is six characters or more: MTObjectRec numbers a new business object after the shorter codes.</summary>
    Private Shared Function NewOrder(ByVal strCustomer As String, ByVal dtShip As Date, ByVal dWT As Decimal) As Integer
        ' The business object is shared by customer code. "on conflict do nothing" lets several
        ' tests and repeated runs use the same code without failing.
        PageDriver.Scalar("insert into MTObject(ObjectNo,ObjectNameC) values (@p0,@p0||'公司') on conflict do nothing", strCustomer)
        ' The customer, quantity, shipper and port parts each get their own row. The order row
        ' only points to them by id. The quantity row carries the weight dWT and a count of 1,
        ' while shipper and port start blank, so tests fill them later with updates where needed.
        Dim c As Integer = NewId("insert into SvcOrderCustomer(CustomerNo) values (@p0) returning OrderCustomerID", strCustomer)
        Dim q As Integer = NewId("insert into SvcOrderQuantity(WeightCount,QuantityCount) values (@p0,1) returning OrderQuantityID", dWT)
        Dim s As Integer = NewId("insert into SvcOrderShipper(Consignee) values ('') returning OrderShipperID")
        Dim p As Integer = NewId("insert into SvcOrderPort(LoadCityNo) values ('') returning OrderPortID")
        ' The order code is "TM-" followed by the customer code, with status 0 and inner type 182.
        ' The list tests depend on that code and that status.
        Return NewId("insert into SvcOrderBill(OBLInnerType,OrderBillCode,ShippingDate,OrderCustomerID,OrderQuantityID,OrderShipperID,OrderPortID,StatusOrderBillType) values (182,'TM-'||@p0,@p1,@p2,@p3,@p4,@p5,0) returning OrderBillID",
                     strCustomer, dtShip, c, q, s, p)
    End Function

    ''' <summary>
    ''' Checks one list definition, 88010, in three outputs: the row list in XML, the per-month
    ''' sums, and the JSON index. It also checks that a filter going beyond plain "And" conditions
    ''' returns nothing.
    ''' </summary>
    <Fact>
    Public Sub DataFormListAnswersTheRowsAndTheMonthlySumsOfAListForAQuery()
        ' A fresh eight-character customer code makes the filter match only the orders made here.
        ' That code also meets NewOrder's six-character rule.
        Dim g As String = "CM" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim o1 As Integer = NewOrder(g, New Date(2026, 1, 5), 3)
        ' The customer gets weights 3 in January and 5 plus 2 in February. The fourth order
        ' belongs to another customer whose code only starts with g. Its weight of 100 must not
        ' appear anywhere, which shows the filter compares the whole code.
        NewOrder(g, New Date(2026, 2, 7), 5)
        NewOrder(g, New Date(2026, 2, 20), 2)
        NewOrder(g & "X", New Date(2026, 2, 20), 100)
        ' The extra condition is URL-encoded, then turned into UTF-8 Base64, then escaped for the
        ' query string. The GetDataFormIndex call below leaves out the first URL-encoding step.
        Dim strQry As String = Uri.EscapeDataString(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(WebUtility.UrlEncode(" And SvcOrderCustomer.CustomerNo='" & g & "'"))))
        Dim d = PageDriver.Login()
        Dim strXml As String = d.Open("GetDataFormList.aspx?FormListIndex=88010&XMLHeader=1&AttSQL=" & strQry)
        ' With XMLHeader=1 the rows come wrapped in an xml element. The first row is the January
        ' order: id, code, customer, date, weight with four decimals, and the status text for
        ' status 0.
        Assert.StartsWith("<xml id='xmlDataListViewMy'><rows><row><c_0>" & o1 & "</c_0><c_1>TM-" & g & "</c_1><c_2>" & g & "</c_2><c_3>2026-01-05</c_3><c_4>3.0000</c_4><c_5>初始</c_5></row>", strXml)
        Assert.Equal(3, Regex.Matches(strXml, "<row>").Count)
        Dim strMonth As String = d.Open("GetDataFormList.aspx?FormListIndex=88010&GridType=1&AttSQL=" & strQry)
        ' With GridType=1 there is one row per customer and year. Columns c_2 and c_3 hold January
        ' 3 and February 5+2=7. Columns c_4 through c_13 hold zero for the ten months March to
        ' December, and c_14 holds the total 3+7=10.
        Assert.Equal("<rows><row><c_0>" & g & "</c_0><c_1>2026</c_1><c_2>3</c_2><c_3>7</c_3>" & String.Concat(Enumerable.Range(4, 10).Select(Function(i) "<c_" & i & ">0</c_" & i & ">")) & "<c_14>10</c_14></row></rows>", strMonth)
        ' The JSON index returns every field as a string, named by its column. The filter here
        ' picks a single order by id.
        Dim strJson As String = d.Open("SysBase/SysData/GetDataFormIndex.aspx?FormIndex=88010&AttSQL=" & Uri.EscapeDataString(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(" And SvcOrderBill.OrderBillID=" & o1))))
        Assert.Equal("[{""OrderBillID"":""" & o1 & """,""OrderBillCode"":""TM-" & g & """,""CustomerNo"":""" & g & """,""ShippingDate"":""2026-01-05"",""WeightCount"":""3.0000"",""StatusOrderBillType"":""初始""}]", strJson)
        ' a filter of another form than plain conditions is refused, with no rows
        Assert.Equal("[]", d.Open("SysBase/SysData/GetDataFormIndex.aspx?FormIndex=88010&AttSQL=" & Uri.EscapeDataString(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(" And SvcOrderBill.OrderBillID=" & o1 & " Or SvcOrderCustomer.CustomerNo='" & g & "X'")))))
    End Sub

    ''' <summary>
    ''' Builds an order with one receivable fee of 1000, one payable fee of 300 and one car, then
    ''' checks that the posted profit report shows the fees, the car and a profit of 700.
    ''' </summary>
    <Fact>
    Public Sub CustomerProfitShowsEachTruckOrderWithItsFeesCostAndProfit()
        Dim g As String = "CP" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim o As Integer = NewOrder(g, New Date(2026, 3, 1), 4)
        ' CreditDebitType 1 marks the 1000 fee and 0 marks the 300 fee. The profit below is 1000 −
        ' 300 = 700.
        PageDriver.Scalar("insert into SvcAccount(OrderBillID,FeeTypeNo,CreditDebitType,TotalFeeAmount) values (@p0,'398',1,1000),(@p0,'384',0,300)", o)
        Dim b As Integer = NewId("insert into TrkCarBill(CarCode,DriverNo) values ('沪A'||@p0,'D1') returning TrkCarBillID", g)
        PageDriver.Scalar("insert into TrkTransBill(TrkCarBillID,OrderBillID,TransBillType) values (@p0,@p1,10)", b, o)
        Dim d = PageDriver.Login()
        ' Opening the report does not yet list the order, so its rows appear only after the post
        ' below.
        d.Open("TMS/TMSCustomerProfit.aspx?MonthGrpIdx=88001")
        Assert.DoesNotContain("TM-" & g, d.Html)
        d.Post()
        Assert.Contains("<th>利润</th>", d.Html)
        ' The order's row is found by its first cell holding the order id. Its cells are then read
        ' by position.
        Dim strRow As String = Regex.Match(d.Html, "<tr><td>" & o & "</td>.*?</tr>").Value
        Dim aCells = Regex.Matches(strRow, "<td[^>]*>([^<]*)</td>").Select(Function(m) m.Groups(1).Value).ToArray()
        Assert.Equal("TM-" & g, aCells(2))
        ' The fee cells are compared only by their integer part, before the decimal point, so the
        ' number of decimals shown does not matter. Cell 24 shows 1300, the sum of both fees.
        Assert.Equal("1000", aCells(23).Split("."c)(0))
        Assert.Equal("1300", aCells(24).Split("."c)(0))
        Assert.Equal("沪A" & g, aCells(26))
        Assert.Equal("300", aCells(30).Split("."c)(0))
        Assert.Equal("700", aCells(31).Split("."c)(0))
        ' The profit cell carries class Color1 when the profit is 700.
        Assert.Contains("<td class=""Color1"">700", strRow)
    End Sub

    ''' <summary>
    ''' Gives the order a volume of 2 and two cars whose carriers have different names. One is
    ''' linked with TransBillType 10 and the other with 12, and the report puts each in its own
    ''' column.
    ''' </summary>
    <Fact>
    Public Sub CustomerProfitShowsTheWeightVolumeAndEachCarrierInTheirOwnColumns()
        Dim g As String = "CQ" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim o As Integer = NewOrder(g, New Date(2026, 3, 2), 4)
        PageDriver.Scalar("update SvcOrderQuantity set VolumnCount=2 where OrderQuantityID=(select OrderQuantityID from SvcOrderBill where OrderBillID=@p0)", o)
        PageDriver.Scalar("insert into MTObject(ObjectNo,ObjectNameC) values (@p0||'S','短驳'||@p0),(@p0||'L','干线'||@p0)", g)
        For Each t In {10, 12}
            ' The carrier number is g plus "S" for TransBillType 10 and g plus "L" for 12. That
            ' matches the two objects inserted above, so each column shows a name that can be told
            ' apart.
            Dim b As Integer = NewId("insert into TrkCarBill(TruckCarrierNo) values (@p0||@p1) returning TrkCarBillID", g, If(t = 10, "S", "L"))
            PageDriver.Scalar("insert into TrkTransBill(TrkCarBillID,OrderBillID,TransBillType) values (@p0,@p1,@p2)", b, o, t)
        Next
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCustomerProfit.aspx?MonthGrpIdx=88001")
        d.Post()
        Dim aCells = Regex.Matches(Regex.Match(d.Html, "<tr><td>" & o & "</td>.*?</tr>").Value, "<td[^>]*>([^<]*)</td>").Select(Function(m) m.Groups(1).Value).ToArray()
        ' Cells 8 and 9 hold weight 4 and volume 2. Cell 27 holds the carrier of the type 10 bill
        ' and cell 29 the carrier of the type 12 bill.
        Assert.Equal("4|2|短驳" & g & "|干线" & g, aCells(8).Split("."c)(0) & "|" & aCells(9).Split("."c)(0) & "|" & aCells(27) & "|" & aCells(29))
    End Sub

    ''' <summary>
    ''' Accepts an order once, then checks that a second acceptance is refused and that pushing the
    ''' order still succeeds.
    ''' </summary>
    <Fact>
    Public Sub OrderRecAcceptsANewOrderOnceAndPushesOnlyThroughItsEDIMethod()
        Dim o As Integer = NewOrder("C-ACCEPT", New Date(2026, 3, 4), 1)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSOrderRec.aspx?MainKey=" & o)
        ' BtnCommit on an order with status 0 accepts it, and the status becomes 5.
        d.Post("BtnCommit")
        Assert.Contains("受理成功", d.Html)
        ' Saved on the same page after the acceptance, the order keeps its new status.
        d.Post("BtnSave", PageDriver.Fields("txtConsignee", "上海受理"))
        ' A save made after the acceptance, from the same page, keeps status 5 instead of writing
        ' back the status the page loaded with.
        Assert.Equal("5|上海受理", Row("select b.StatusOrderBillType||'|'||s.Consignee from SvcOrderBill b join SvcOrderShipper s on b.OrderShipperID=s.OrderShipperID where b.OrderBillID=@p0", o))
        d.Open("TMS/TMSOrderRec.aspx?MainKey=" & o)
        ' After reopening, the order's status is 5, so a second acceptance is refused with a
        ' status message.
        d.Post("BtnCommit")
        Assert.Contains("当前状态不为初始，不能修改为受理", d.Html)
        d.Post("BtnOrderPush")
        Assert.Contains("订单推送成功", d.Html)
    End Sub

    <Fact>
    Public Sub OrderBookSavesANewOrderAndItsEdits()
        Dim d = PageDriver.Login()
        d.Open("TMS/TmsOrderBook3.aspx")
        Assert.Equal("SGL", d.Value("mtSubDepNo"))
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", "C-BOOK", "txtConsignee", "苏州工业园", "nmNewWtCount", "6"))
        Dim o As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        Assert.Equal("苏州工业园", d.Value("txtConsignee"))
        Assert.StartsWith("TO", d.Value("txtOrderBillCode"))
        ' A booked order records the logged-in user as its maker, along with WholePartType 1101
        ' and AirSeaType 40.
        Assert.Equal("admin|1101|40", CStr(PageDriver.Scalar("select MakingPersonNo||'|'||WholePartType||'|'||AirSeaType from SvcOrderBill where OrderBillID=@p0", o)))
        d.Post("BtnSave", PageDriver.Fields("txtConsignee", "苏州新区"))
        Assert.Equal("苏州新区", CStr(PageDriver.Scalar("select s.Consignee from SvcOrderBill b join SvcOrderShipper s on b.OrderShipperID=s.OrderShipperID where b.OrderBillID=@p0", o)))
    End Sub

    <Fact>
    Public Sub OrderBookSavesTheQuantitiesAndTheMakingDateOfANewOrder()
        Dim d = PageDriver.Login()
        d.Open("TMS/TmsOrderBook3.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", "C-BOOK", "nmQuantityCount", "12", "nmWeightCount", "3.5", "nmVolumnCount", "7"))
        Dim o As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        ' The values are cast to float so 12, 3.5 and 7 print without the trailing zeros of the
        ' stored decimals.
        Assert.Equal("12|3.5|7", Row("select q.QuantityCount::float||'|'||q.WeightCount::float||'|'||q.VolumnCount::float from SvcOrderBill b join SvcOrderQuantity q on q.OrderQuantityID=b.OrderQuantityID where b.OrderBillID=@p0", o))
        Assert.NotNull(PageDriver.Scalar("select MakingDate from SvcOrderBill where OrderBillID=@p0", o))
    End Sub

    <Fact>
    Public Sub RecRegistrationRegistersTheReceiptOfAnOrderOnce()
        Dim o As Integer = NewOrder("C-REGS", New Date(2026, 3, 2), 1)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSOrderRecregistration.aspx?MainKey=" & o)
        ' The registering person field starts with the logged-in user.
        Assert.Equal("admin", d.Value("mtWebMBLPersonNo"))
        d.Post("BtnSave", PageDriver.Fields("txtOrderAgentNo", "HD-7", "txtTrcMBadNote", "外箱破损"))
        Assert.Contains("登记成功", d.Html)
        Assert.Equal("1|HD-7|外箱破损|admin", CStr(PageDriver.Scalar("select WebMBLFlag||'|'||OrderAgentNo||'|'||TrcMBadNote||'|'||WebMBLPersonNo from SvcOrderBill where OrderBillID=@p0", o)))
        d.Open("TMS/TMSOrderRecregistration.aspx?MainKey=" & o)
        ' WebMBLFlag is already 1, so the page answers with its "already returned" message, and
        ' HD-8 is not stored.
        d.Post("BtnSave", PageDriver.Fields("txtOrderAgentNo", "HD-8"))
        Assert.Contains("已回单", d.Html)
        Assert.Equal("HD-7", CStr(PageDriver.Scalar("select OrderAgentNo from SvcOrderBill where OrderBillID=@p0", o)))
    End Sub

    <Fact>
    Public Sub StatusType2SetsTheOrderStatusFromTheFurthestFlaggedNode()
        Dim o As Integer = NewOrder("C-NODE", New Date(2026, 3, 3), 1)
        PageDriver.Scalar("insert into SvcOrderNode(OrderBillID,OrderNode1Flag,OrderNode3Flag,OrderNode5Flag) values (@p0,1,1,1)", o)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSOrderStatusType2.aspx?MainKey=" & o)
        ' Node 2 has no value when the page first loads.
        Assert.Null(d.Value("ctOrderNode2Flag"))
        d.Post("BtnSave", PageDriver.Fields("ctOrderNode5Flag", "0", "ctOrderNode2Flag", "1"))
        Assert.Contains("Save Successfully!", d.Html)
        ' Node 5 is stored as 0. With nodes 1 and 3 still set, the order's status becomes 30.
        Assert.Equal("1|0|1|0", CStr(PageDriver.Scalar("select OrderNode1Flag||'|'||OrderNode2Flag||'|'||OrderNode3Flag||'|'||OrderNode5Flag from SvcOrderNode where OrderBillID=@p0", o)))
        Assert.Equal(30, CInt(PageDriver.Scalar("select StatusOrderBillType from SvcOrderBill where OrderBillID=@p0", o)))
    End Sub

    ''' <summary>A car bill of status lStatus carrying order lOrder's new cargo item (10 pieces, 20 t, 5 m³, 2 t a piece) as one transport item: (car bill, cargo item, transport item).</summary>
    Private Shared Function NewCarLoad(ByVal lOrder As Integer, ByVal lStatus As Integer) As Integer()
        ' The cargo item weighs 20 over 10 pieces, at 2 per piece. The transport item carries the
        ' whole item, so signed and damaged amounts in the tests are checked against these 10
        ' pieces and 20 of weight.
        Dim c As Integer = NewId("insert into TrkCargoItem(OrderBillID,TrkCargoName,CargoItemQty,CargoItemWT,CargoItemVol,CargoItemPerWT,CargoItemBadWT,CargoItemSmallWT) values (@p0,'钢管',10,20,5,2,0,0) returning TrkCargoItemID", lOrder)
        ' The car bill's destination S-DEST becomes the stock site when the car arrives, and the
        ' flow number carries the order id.
        Dim b As Integer = NewId("insert into TrkCarBill(CarBillStatus,LocDestNo,CarBillFlowNo) values (@p0,'S-DEST','CB-'||@p1) returning TrkCarBillID", lStatus, lOrder)
        Dim tb As Integer = NewId("insert into TrkTransBill(TrkCarBillID,OrderBillID) values (@p0,@p1) returning TrkTransBillID", b, lOrder)
        Dim ti As Integer = NewId("insert into TrkTransItem(TrkTransBillID,TrkCargoItemID,TransItemQty,TransItemWT,TransItemVol) values (@p0,@p1,10,20,5) returning TrkTransItemID", tb, c)
        ' The array order is car bill, cargo item, transport item. Tests index it as a(0), a(1)
        ' and a(2).
        Return {b, c, ti}
    End Function

    ''' <summary>
    ''' Returns a single value as String. The queries join several columns with "|" so one assertion
    ''' can compare them all.
    ''' </summary>
    Private Shared Function Row(ByVal sql As String, ParamArray args() As Object) As String
        Return CStr(PageDriver.Scalar(sql, args))
    End Function

    <Fact>
    Public Sub ArrivalAndUnloadPagesRecordDamagedMissingAndReturnedQuantities()
        Dim o As Integer = NewOrder("C-ARRV", New Date(2026, 4, 1), 20)
        Dim a = NewCarLoad(o, 30)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSTruckSigendQuantity.aspx?TrkCarBillID=" & a(0))
        ' Field CtlGridEdit1$0_11 is the damaged quantity and $0_12 the damaged weight of grid row
        ' 0.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_11", "1", "CtlGridEdit1$0_12", "2"))
        Assert.Contains("状态不为在途", d.Html)
        PageDriver.Scalar("update TrkCarBill set CarBillStatus=50 where TrkCarBillID=@p0", a(0))
        d.Open("TMS/TMSTruckSigendQuantity.aspx?TrkCarBillID=" & a(0))
        ' Grid column 9 shows the transport item's weight of 20.
        Assert.Equal("20", d.Value("CtlGridEdit1$0_9"))
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_11", "1", "CtlGridEdit1$0_12", "2"))
        Assert.Contains("Save Successfully", d.Html)
        ' The arrived quantity and weight stay at the full 10 and 20. The damage goes both to the
        ' transport item and to the cargo item.
        Assert.Equal("10.0000|20.0000|1.0000|2.0000", Row("select TransArriQty||'|'||TransArriWT||'|'||TransItemBadQty||'|'||TransItemBadWT from TrkTransItem where TrkTransItemID=@p0", a(2)))
        Assert.Equal("1.0000|2.0000|0.0000", Row("select CargoItemBadQty||'|'||CargoItemBadWT||'|'||CargoItemSmallQty from TrkCargoItem where TrkCargoItemID=@p0", a(1)))
        ' Arrival moves both the car bill and the order to status 80.
        Assert.Equal("80|80", Row("select c.CarBillStatus||'|'||b.StatusOrderBillType from TrkCarBill c, SvcOrderBill b where c.TrkCarBillID=@p0 and b.OrderBillID=@p1", a(0), o))
        ' The stock at S-DEST takes in what arrived minus the damage: 10 − 1 = 9 pieces and 20 − 2
        ' = 18 of weight. An accident record is written for the damage.
        Assert.Equal("S-DEST|9.0000|18.0000", Row("select s.StockSiteNo||'|'||i.StockItemInQty||'|'||i.StockItemInWT from TrkStock s join TrkStockItem i on i.TrkStockID=s.TrkStockID where s.OrderBillID=@p0", o))
        Assert.Equal("运输破损登记", Row("select AcdDescription from TrkAccident where TrkCarBillID=@p0", a(0)))

        d.Open("TMS/TMSTruckItemUnOpQuantity.aspx?TrkCarBillID=" & a(0))
        ' Column 10 of the unload grid shows the 9 pieces that were stocked.
        Assert.Equal("9", d.Value("CtlGridEdit1$0_10"))
        ' 12 returned pieces is more than the 9 signed, so the save is refused with a message
        ' saying returned pieces may not exceed signed pieces.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_13", "12"))
        Assert.Contains("退包件数不允许超过签收件数", d.Html)
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_13", "3", "CtlGridEdit1$0_14", "6"))
        Assert.Contains("Save Successfully", d.Html)
        Assert.Equal("3.0000|6.0000", Row("select TransItemSmallQty||'|'||TransItemSmallWT from TrkTransItem where TrkTransItemID=@p0", a(2)))
        ' The returned 3 pieces and 6 of weight are added to the cargo item next to the earlier
        ' damage of 1. A second accident record and a log note with the count are written.
        Assert.Equal("1.0000|3.0000|6.0000", Row("select CargoItemBadQty||'|'||CargoItemSmallQty||'|'||CargoItemSmallWT from TrkCargoItem where TrkCargoItemID=@p0", a(1)))
        Assert.Equal("运输退包登记", Row("select AcdDescription from TrkAccident where TrkCarBillID=@p0 order by TrkAccidentID desc limit 1", a(0)))
        Assert.Contains("退包件数:3", Row("select OperateNote from SysAccLog where TrkCarBillID=@p0", a(0)))
    End Sub

    <Fact>
    Public Sub SignPagesSetTheSignedQuantitiesAndTotalThemOnTheOrder()
        Dim o As Integer = NewOrder("C-SIGN", New Date(2026, 4, 2), 20)
        Dim a = NewCarLoad(o, 80)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSTransItemSignQuantity.aspx?TrkCarBillID=" & a(0))
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_11", "8", "CtlGridEdit1$0_12", "16"))
        ' The first save is refused because the car bill has no attached document row yet.
        Assert.Contains("未上传附加信息", d.Html)
        PageDriver.Scalar("insert into SvcOrderPic(TrkCarBillID,PicDocumentNo) values (@p0,'013')", a(0))
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_11", "8", "CtlGridEdit1$0_12", "25"))
        ' A signed weight of 25 is more than the 20 on the car, so it is refused.
        Assert.Contains("签收吨数已超出", d.Html)
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_11", "8", "CtlGridEdit1$0_12", "16", "dtOrderNode9Date", "2026-04-05 09:00"))
        Assert.Equal("8.0000|16.0000", Row("select TransItemSignQty||'|'||TransItemSignWT from TrkTransItem where TrkTransItemID=@p0", a(2)))
        Assert.Equal("8.0000|16.0000", Row("select CargoItemSignQty||'|'||CargoItemSignWT from TrkCargoItem where TrkCargoItemID=@p0", a(1)))
        ' Signing moves the car bill and the order to status 200 and writes the signed weight 16
        ' to the car bill.
        Assert.Equal("200|200|16.0000", Row("select c.CarBillStatus||'|'||b.StatusOrderBillType||'|'||c.CarBillSignWT from TrkCarBill c, SvcOrderBill b where c.TrkCarBillID=@p0 and b.OrderBillID=@p1", a(0), o))
        ' The signed weight is totalled into the quantity row that OrderSubQtyID points to, not
        ' into the order's own quantity. The sign date also sets node 9.
        Assert.Equal(16D, CDec(PageDriver.Scalar("select q.WeightCount from SvcOrderBill b join SvcOrderQuantity q on b.OrderSubQtyID=q.OrderQuantityID where b.OrderBillID=@p0", o)))
        Assert.Equal(1, CInt(PageDriver.Scalar("select OrderNode9Flag from SvcOrderNode where OrderBillID=@p0", o)))

        d.Open("TMS/TMSTransItemSignQuantity.aspx?TrkCarBillID=" & a(0))
        ' A second signing of the same car edits the signed amounts and reports a change instead
        ' of a new signing.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_11", "7", "CtlGridEdit1$0_12", "14"))
        Assert.Contains("修改签收件数成功", d.Html)
        Assert.Equal("7.0000|14.0000", Row("select CargoItemSignQty||'|'||CargoItemSignWT from TrkCargoItem where TrkCargoItemID=@p0", a(1)))

        ' HD01 copies the admin's privilege id. The page below refuses the admin, so what it
        ' checks is the user and not the privilege alone.
        PageDriver.Scalar("insert into MTEmployee(EmployeeNo,EmployeeNameC,Password,ValidFlag,PreviligeID) select 'HD01','签收员','hd',1,PreviligeID from MTEmployee where EmployeeNo='admin' on conflict do nothing")
        d.Open("TMS/TMSUpTruckSigendQuantity.aspx?TrkCarBillID=" & a(0))
        Assert.Contains("用户无权限", d.Html)
        Dim h = PageDriver.Login("HD01", "hd")
        h.Open("TMS/TMSUpTruckSigendQuantity.aspx?TrkCarBillID=" & a(0))
        ' The page opens with the current signed weight of 14.
        Assert.Equal("14", h.Value("CtlGridEdit1$0_12"))
        h.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_12", "7"))
        ' Changing only the weight to 7 is refused with the same over-limit message. The pair 2
        ' pieces and 6 of weight is accepted, and the date posted with it becomes the cargo item's
        ' sign date.
        Assert.Contains("签收吨数已超出", h.Html)
        h.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_11", "2", "CtlGridEdit1$0_12", "6", "dtOrderNode9Date", "2026-04-06 10:00"))
        Assert.Contains("运单签收成功", h.Html)
        Assert.Equal("2.0000|6.0000", Row("select TransItemSignQty||'|'||TransItemSignWT from TrkTransItem where TrkTransItemID=@p0", a(2)))
        Assert.Equal(New Date(2026, 4, 6, 10, 0, 0), CDate(PageDriver.Scalar("select CargoItemSignDate from TrkCargoItem where TrkCargoItemID=@p0", a(1))))
    End Sub

    <Fact>
    Public Sub TransCompanyMakesACarBillAndLoadsTheStockOntoIt()
        Dim g As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        ' Each run makes its own city and site names from g, so lookups by name find only these
        ' rows.
        PageDriver.Scalar("insert into MTCity(CityNo,CityNameC) values ('CT'||@p0,'嘉兴'||@p0||'市'); insert into MTSite(SiteNo,SiteNameC) values ('S'||@p0,'嘉兴'||@p0)", g)
        Dim o As Integer = NewOrder("C-STOW", New Date(2026, 4, 3), 20)
        PageDriver.Scalar("update SvcOrderPort set LoadCityNo='CT'||@p1 where OrderPortID=(select OrderPortID from SvcOrderBill where OrderBillID=@p0)", o, g)
        Dim c As Integer = NewId("insert into TrkCargoItem(OrderBillID,CargoItemQty,CargoItemWT,CargoItemVol) values (@p0,10,20,5) returning TrkCargoItemID", o)
        ' An extra stock row for order 0 is written before the real one, so the order's stock is
        ' not the first row in TrkStock.
        PageDriver.Scalar("insert into TrkStock(OrderBillID) values (0)")
        Dim s As Integer = NewId("insert into TrkStock(OrderBillID,StockSiteNo) values (@p0,'S'||@p1) returning TrkStockID", o, g)
        Dim si As Integer = NewId("insert into TrkStockItem(TrkStockID,TrkCargoItemID,StockItemInQty,StockItemInWT,StockItemInVol,StockItemOutQty,StockItemOutWT,StockItemOutVol) values (@p0,@p1,10,20,5,0,0,0) returning TrkStockItemID", s, c)
        Dim d = PageDriver.Login()
        ' lKeyID is the stock item and dQty=4 loads 4 of its 10 pieces.
        d.Open("TMS/TMSTransCompany.aspx?CarBillType=1&CaropType=1&lKeyID=" & si & "&dQty=4")
        d.Post("BtnSave", PageDriver.Fields("mtTruckCarrierNo", "CR-" & g))
        Assert.Contains("配载完成", d.Html)
        ' With no dQty, lKeyID is the stock, and the rest of it is loaded.
        d.Open("TMS/TMSTransCompany.aspx?CarBillType=0&lKeyID=" & s)
        d.Post("BtnSave", PageDriver.Fields("mtTruckCarrierNo", "CR-" & g))
        Assert.Contains("配载完成", d.Html)
        ' lKeyID is a stock item when dQty is posted and a stock otherwise: both bills take the order's load site
        Assert.Equal("1|5|S" & g & "|1|10|4|8,0|5|S" & g & "|1|12|6|12",
                     Row("select string_agg(c.CarBillType||'|'||c.CarBillStatus||'|'||c.LocLoadNo||'|'||c.StowageFlag||'|'||t.TransBillType||'|'||i.TransItemQty::float||'|'||i.TransItemWT::float, ',' order by c.TrkCarBillID) from TrkCarBill c join TrkTransBill t on t.TrkCarBillID=c.TrkCarBillID join TrkTransItem i on i.TrkTransBillID=t.TrkTransBillID where c.TruckCarrierNo=@p0 and t.OrderBillID=@p1", "CR-" & g, o))
        ' After both loads the stock item's outgoing quantities equal its incoming 10, 20 and 5,
        ' and each bill has a node row with OrderNode1Flag set.
        Assert.Equal("10.0000|20.0000|5.0000", Row("select StockItemOutQty||'|'||StockItemOutWT||'|'||StockItemOutVol from TrkStockItem where TrkStockItemID=@p0", si))
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from SvcOrderNode n join TrkCarBill c on n.TrkCarBillID=c.TrkCarBillID where c.TruckCarrierNo=@p0 and n.OrderNode1Flag=1", "CR-" & g)))
        Dim b1 As Integer = NewId("select min(TrkCarBillID) from TrkCarBill where TruckCarrierNo=@p0", "CR-" & g)
        ' Saving an existing car bill under a new carrier makes a new bill, b3, in status 5 for
        ' the same order. The old bill is left in status 200 and a log note is written for the
        ' move.
        d.Open("TMS/TMSTransCompany.aspx?CarBillID=" & b1)
        d.Post("BtnSave", PageDriver.Fields("mtTruckCarrierNo", "CR2-" & g))
        Dim b3 As Integer = NewId("select TrkCarBillID from TrkCarBill where TruckCarrierNo=@p0", "CR2-" & g)
        Assert.Equal("200|5", Row("select (select CarBillStatus from TrkCarBill where TrkCarBillID=@p0)||'|'||(select CarBillStatus from TrkCarBill where TrkCarBillID=@p1)", b1, b3))
        Assert.Equal(o, NewId("select OrderBillID from TrkTransBill where TrkCarBillID=@p0", b3))
        Assert.Contains("移动到下一个运单", Row("select OperateNote from SysAccLog where TrkCarBillID=@p0 and OrderBillID=@p1", b3, o))
        ' The stock item is fully out, so loading 1 more piece fails, and the cargo item keeps its
        ' two transport items.
        d.Open("TMS/TMSTransCompany.aspx?lKeyID=" & si & "&dQty=1")
        d.Post("BtnSave", PageDriver.Fields("mtTruckCarrierNo", "CR-" & g))
        Assert.Contains("配载失败", d.Html)
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from TrkTransItem i join TrkCargoItem c on i.TrkCargoItemID=c.TrkCargoItemID where c.TrkCargoItemID=@p0", c)))
    End Sub

    <Fact>
    Public Sub LoadingOverMovesACarBillFromLoadingToCompletionWithItsFees()
        Dim g As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim o As Integer = NewOrder("C-LOAD", New Date(2026, 5, 1), 20)
        Dim a = NewCarLoad(o, 5)
        ' The transport bill weighs 20 with no damage or returns. The car's payable fee group is
        ' FP plus g and its carrier is CR-LO.
        PageDriver.Scalar("update TrkTransBill set TransBillWT=20,TansBillBadWT=0,TransBillSmallWT=0 where TrkCarBillID=@p0; update TrkCarBill set CostFeeGrpNo='FP'||@p1,TruckCarrierNo='CR-LO' where TrkCarBillID=@p0", a(0), g)
        ' OPNo admin makes the admin receive the loading message. OrderSubQtyID is pointed at the
        ' order's own quantity, with weight 20.
        PageDriver.Scalar("update SvcOrderBill set CusAgentNo='FR'||@p1,OPNo='admin',OrderSubQtyID=(select OrderQuantityID from SvcOrderBill where OrderBillID=@p0) where OrderBillID=@p0", o, g)
        ' Both fee groups use UnitType 13, priced by weight. That gives receivable 398 = 50 × 20 =
        ' 1000 and payable 384 = 30 × 20 = 600.
        PageDriver.Scalar("insert into TsInputFee(FeeGroupNo,FeeTypeNo,CreditDebitType,UnitPrice,UnitType,MinFee) values ('FR'||@p0,'398',1,50,13,0),('FP'||@p0,'384',0,30,13,0),('FR'||@p0,'399',1,10,13,0)", g)
        ' Fee 399 gets StkFromDayCount 100, and no 399 fee appears in the results below.
        PageDriver.Scalar("update TsInputFee set StkFromDayCount=100 where FeeGroupNo='FR'||@p0 and FeeTypeNo='399'", g)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSLoadingOver.aspx?NodeType=1&TrkCarBillID=" & a(0))
        d.Post("BtnSave", PageDriver.Fields("dtOrderNode3Date", "2026-05-02 08:00"))
        Assert.Contains("装车成功", d.Html)
        ' Loading sets the car to status 30 and flags node 3. A message is sent to the admin.
        Assert.Equal("30|1", Row("select c.CarBillStatus||'|'||n.OrderNode3Flag from TrkCarBill c, SvcOrderNode n where c.TrkCarBillID=@p0 and n.OrderBillID=@p1", a(0), o))
        Assert.Contains("已装车", Row("select Substract from MsgMessage m join MsgToPerson t on t.MessageID=m.MessageID where m.MainID=@p0 and t.ToPersonNo='admin'", a(0)))
        d.Open("TMS/TMSLoadingOver.aspx?NodeType=2&TrkCarBillID=" & a(0))
        d.Post("BtnSave")
        Assert.Contains("发车成功", d.Html)
        Assert.Equal("50|50", Row("select c.CarBillStatus||'|'||b.StatusOrderBillType from TrkCarBill c, SvcOrderBill b where c.TrkCarBillID=@p0 and b.OrderBillID=@p1", a(0), o))
        d.Open("TMS/TMSLoadingOver.aspx?NodeType=3&TrkCarBillID=" & a(0))
        d.Post("BtnSave")
        ' Signing is refused until the car bill has a document row. The status is also set to 100
        ' here before signing again.
        Assert.Contains("未上传签收单", d.Html)
        PageDriver.Scalar("update TrkCarBill set CarBillStatus=100 where TrkCarBillID=@p0; insert into SvcOrderPic(TrkCarBillID) values (@p0)", a(0))
        d.Post("BtnSave")
        Assert.Contains("运单签收成功", d.Html)
        Assert.Equal("200|200", Row("select c.CarBillStatus||'|'||b.StatusOrderBillType from TrkCarBill c, SvcOrderBill b where c.TrkCarBillID=@p0 and b.OrderBillID=@p1", a(0), o))
        ' Signing writes both fees with InnerType 100. The payable fee goes to the carrier CR-LO
        ' and the receivable one to the customer C-LOAD.
        Assert.Equal("0:384:CR-LO:600,1:398:C-LOAD:1000", Row("select string_agg(a.CreditDebitType||':'||a.FeeTypeNo||':'||a.FeeObjectNo||':'||a.TotalFeeAmount::float, ',' order by a.CreditDebitType) from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.OrderBillID=@p0 and a.InnerType=100", o))
        d.Open("TMS/TMSLoadingOver.aspx?NodeType=4&TrkCarBillID=" & a(0))
        d.Post("BtnSave")
        Assert.Contains("运单完成", d.Html)
        ' Completion sets status 215 on both. Only the payable fee is confirmed, while the
        ' receivable stays unconfirmed.
        Assert.Equal("215|215", Row("select c.CarBillStatus||'|'||b.StatusOrderBillType from TrkCarBill c, SvcOrderBill b where c.TrkCarBillID=@p0 and b.OrderBillID=@p1", a(0), o))
        Assert.Equal("0:1:600,1:0:1000", Row("select string_agg(a.CreditDebitType||':'||a.ConfirmFlag||':'||a.TotalFeeAmount::float, ',' order by a.CreditDebitType) from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.OrderBillID=@p0", o))
        ' A second completion is refused because the bill is already complete.
        d.Post("BtnSave")
        Assert.Contains("运单已经完成", d.Html)
        ' With NodeType 5, OrderBillID takes a comma-separated list. The trailing ",x" item does
        ' not stop this order from getting the posted date as its ArriveDate.
        d.Open("TMS/TMSLoadingOver.aspx?NodeType=5&OrderBillID=" & o & ",x")
        d.Post("BtnSave", PageDriver.Fields("dtOrderNode3Date", "2026-05-09 12:00"))
        Assert.Equal(New Date(2026, 5, 9, 12, 0, 0), CDate(PageDriver.Scalar("select ArriveDate from SvcOrderBill where OrderBillID=@p0", o)))
    End Sub

    <Fact>
    Public Sub CargoItemQuickSplitsACargoItemWhoseTotalsStayTheSame()
        Dim o As Integer = NewOrder("C-SPLIT", New Date(2026, 5, 3), 20)
        Dim c As Integer = NewId("insert into TrkCargoItem(OrderBillID,TrkCargoName,TrkCargoNo,CargoItemQty,CargoItemWT,CargoItemVol) values (@p0,'铝锭','M-1',10,20,5) returning TrkCargoItemID", o)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSCargoItemQuick.aspx?OrderBillID=" & o & "&TrkCargoItemID=" & c)
        Assert.Equal("M-1", d.Value("CtlGridEdit1$0_1"))
        ' CtlGridEdit1$new adds row 1. Column 2 is the weight, 3 the volume and 4 the quantity, so
        ' the rows ask for 12 + 9 = 21 of weight, more than 20.
        Dim f = PageDriver.Fields("CtlGridEdit1$new", "1", "CtlGridEdit1$0_2", "12", "CtlGridEdit1$0_3", "3", "CtlGridEdit1$0_4", "6",
                                  "CtlGridEdit1$1_1", "M-1", "CtlGridEdit1$1_2", "9", "CtlGridEdit1$1_3", "2", "CtlGridEdit1$1_4", "4", "CtlGridEdit1$1_8", "乙方")
        d.Post("BtnSave", f)
        Assert.Contains("重量不可超出运单订单货物重量", d.Html)
        ' With row 1 at 8 the weights add to 12 + 8 = 20 and the quantities to 6 + 4 = 10. The
        ' page is reopened before posting the corrected fields again.
        f("CtlGridEdit1$1_2") = "8"
        d.Open("TMS/TMSCargoItemQuick.aspx?OrderBillID=" & o & "&TrkCargoItemID=" & c)
        d.Post("BtnSave", f)
        ' Both rows keep the cargo name. Only the new row has the consignee given in column 8.
        Assert.Equal("铝锭:6:12:,铝锭:4:8:乙方", Row("select string_agg(TrkCargoName||':'||CargoItemQty::float||':'||CargoItemWT::float||':'||coalesce(Consignee,''), ',' order by TrkCargoItemID) from TrkCargoItem where OrderBillID=@p0", o))
    End Sub

    <Fact>
    Public Sub OrderSpellConsolidatesOrdersAndMakesTheirFeesAgain()
        Dim g As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim o1 As Integer = NewOrder("C-SPL1", New Date(2026, 5, 4), 3)
        Dim o2 As Integer = NewOrder("C-SPL2", New Date(2026, 5, 4), 5)
        ' Both orders use a rate of 10 by weight with a minimum of 40. That gives C-SPL1 3 × 10 =
        ' 30 raised to 40, and C-SPL2 5 × 10 = 50.
        PageDriver.Scalar("update SvcOrderBill set CusAgentNo='FS'||@p2 where OrderBillID in (@p0,@p1); insert into TsInputFee(FeeGroupNo,FeeTypeNo,CreditDebitType,UnitPrice,UnitType,MinFee) values ('FS'||@p2,'398',1,10,13,40)", o1, o2, g)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSOrderSpell.aspx?MainKey=" & o1 & "," & o2)
        d.Post("BtnSave", PageDriver.Fields("txtOP2No", "PD-" & g))
        Assert.Contains("拼单成功 ！", d.Html)
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from SvcOrderBill where OP2No=@p0", "PD-" & g)))
        Assert.Equal("C-SPL1:40,C-SPL2:50", Row("select string_agg(a.FeeObjectNo||':'||a.TotalFeeAmount::float, ',' order by a.FeeObjectNo) from SvcAccount a where a.OrderBillID in (@p0,@p1) and a.InnerType=100", o1, o2))
        Dim o3 As Integer = NewOrder("C-SPL3", New Date(2026, 5, 4), 1)
        PageDriver.Scalar("update SvcOrderBill set OP2No='PD-OTHER' where OrderBillID=@p0", o3)
        d.Open("TMS/TMSOrderSpell.aspx?MainKey=" & o1 & "," & o3)
        d.Post("BtnSave", PageDriver.Fields("txtOP2No", "PD-" & g))
        ' The second order listed already has a consolidation number, so nothing is changed and
        ' its own number stays.
        Assert.Contains("第2 条订单已存在拼单号", d.Html)
        Assert.Equal("PD-OTHER", Row("select OP2No from SvcOrderBill where OrderBillID=@p0", o3))
        PageDriver.Scalar("update SvcOrderBill set OP2No='' where OrderBillID=@p0", o3)
        ' With its number cleared, the second order is refused again because it has no CusAgentNo
        ' and so no fee template.
        d.Post("BtnSave", PageDriver.Fields("txtOP2No", "PD-" & g))
        Assert.Contains("第2,没有费用模板", d.Html)
    End Sub

    <Fact>
    Public Sub EDIAppointmentAsksTheSuppliersApiForTheFreePeriodsOfTheConsigneesFactory()
        Dim g As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        PageDriver.Scalar("insert into MTObject(ObjectNo,ObjectNameC) values ('1258','预约工厂'||@p0) on conflict (ObjectNo) do update set ObjectNameC=excluded.ObjectNameC", g)
        ' A random six-digit customer code meets NewOrder's rule that codes have six characters or
        ' more.
        Dim o As Integer = NewOrder(CStr(New Random().Next(100000, 999999)), New Date(2026, 5, 5), 2)
        PageDriver.Scalar("update SvcOrderCustomer set FixConsigneeNo='1258' where OrderCustomerID=(select OrderCustomerID from SvcOrderBill where OrderBillID=@p0)", o)
        Dim b As Integer = NewId("insert into TrkCarBill(CarBillCode,CarAirSeaType,CarCode) values ('CB-'||@p0,0,'沪B1') returning TrkCarBillID", g)
        PageDriver.Scalar("insert into TrkTransBill(TrkCarBillID,OrderBillID) values (@p0,@p1)", b, o)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSEDIAppointment.aspx?TrkCarBillID=" & b)
        ' CarAirSeaType 0 makes the page report a waybill not yet pushed to the SRM system. With 1
        ' the appointment goes ahead.
        Assert.Contains("存在运单未进行推送至SRM系统", d.Html)
        PageDriver.Scalar("update TrkCarBill set CarAirSeaType=1 where TrkCarBillID=@p0", b)
        ' The date is the first weekday from today through today+2.
        Dim dtDay As Date = Enumerable.Range(0, 3).Select(Function(i) Date.Today.AddDays(i)).First(Function(x) x.DayOfWeek <> DayOfWeek.Saturday AndAlso x.DayOfWeek <> DayOfWeek.Sunday)
        d.Open("TMS/TMSEDIAppointment.aspx?TrkCarBillID=" & b)
        d.Post("", PageDriver.Fields("dtCarActArrDate", dtDay.ToString("yyyy-MM-dd")))
        ' The request sent carries the factory's current name, taken from object 1258, and the
        ' chosen date.
        Assert.Equal("{""companyName"":""预约工厂" & g & """,""date"": """ & dtDay.ToString("yyyy-MM-dd") & """}", PageDriver.Received("Appointment").Last())
        Assert.Matches("<tr><td>S\d{4}</td><td>预约工厂" & g & "</td><td>一厂</td><td>08:00-10:00</td><td>10</td><td>5</td><td>3</td>", d.Html)
        ' Today+3 is refused with a three-day limit message.
        d.Post("", PageDriver.Fields("dtCarActArrDate", Date.Today.AddDays(3).ToString("yyyy-MM-dd")))
        Assert.Contains("预约时间不能超过3天", d.Html)
    End Sub

    <Fact>
    Public Sub TsMatWarnRuleImportMakesFeeGroupsAndRatesFromAWorkbookAndListsTheRowsItRefuses()
        Dim g As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        PageDriver.Scalar("insert into MTObject(ObjectNo,ObjectNameC) values ('IC'||@p0,'导入客户'||@p0); insert into MTCity(CityNo,CityNameC) values ('IA'||@p0,'杭州'||@p0),('IB'||@p0,'宁波'||@p0); insert into MTFeeType(FeeTypeNo,FeeTypeNameC,InnerType) values ('IF'||@p0,'干线运费'||@p0,2)", g)
        Dim aHead() As String = {"费用模板名称", "客户", "始发站点", "目的站点", "线路", "费用类型", "收付", "数量类型", "单价(主)", "范围从", "范围到", "订单类型"}
        Dim aRows()() As String = {
            New String() {"模板" & g, "导入客户" & g, "杭州" & g, "宁波" & g, "杭甬" & g, "干线运费" & g, "应收", "托单重量(吨)", "55", "0", "0", "1"},
            New String() {"模板" & g, "", "杭州" & g, "宁波" & g, "杭甬" & g, "干线运费" & g, "应收", "托单重量(吨)", "60", "0", "0", "1"}}
        Dim wb As New NPOI.XSSF.UserModel.XSSFWorkbook()
        Dim ws = wb.CreateSheet("模板")
        ' Row 0 is the header, so the loop runs to aRows.Length and reads data row r − 1.
        For r As Integer = 0 To aRows.Length
            Dim oRow = ws.CreateRow(r)
            For c As Integer = 0 To aHead.Length - 1
                oRow.CreateCell(c).SetCellValue(If(r = 0, aHead(c), aRows(r - 1)(c)))
            Next
        Next
        Dim ms As New IO.MemoryStream()
        wb.Write(ms)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSTsMatWarnRule_Import.aspx")
        d.PostFile("BtnSave", "SelectFile", "rates.xlsx", ms.ToArray())
        Assert.Contains("请指定客户信息", d.Html)
        Assert.DoesNotContain(">55<", d.Html)
        ' The group takes the customer, the receivable side as 1, FeeGroupType 3 and a liner with
        ' the imported name.
        Assert.Equal("IC" & g & "|1|3|杭甬" & g, Row("select g.CustomerNo||'|'||g.CreditDebitType||'|'||g.FeeGroupType||'|'||l.LinerNameC from MTFeeGroup g join MTLiner l on l.LinerNo=g.LinerNo where g.FeeGroupNameC=@p0", "模板" & g))
        ' The rate keeps its price of 55 with UnitType 13 for order weight. A "range to" of 0 is
        ' stored as 99999.
        Assert.Equal("IF" & g & "|55|13|99999", Row("select f.FeeTypeNo||'|'||f.UnitPrice::float||'|'||f.UnitType||'|'||f.StkToDayCount::float from TsInputFee f join MTFeeGroup g on g.FeeGroupNo=f.FeeGroupNo where g.FeeGroupNameC=@p0", "模板" & g))
    End Sub

    <Fact>
    Public Sub TsMatWarnRuleImportReadsTheRowsAfterABlankRowAndAnEmptyOrderType()
        Dim g As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        PageDriver.Scalar("insert into MTObject(ObjectNo,ObjectNameC) values ('IC'||@p0,'导入客户'||@p0); insert into MTCity(CityNo,CityNameC) values ('IA'||@p0,'杭州'||@p0),('IB'||@p0,'宁波'||@p0); insert into MTFeeType(FeeTypeNo,FeeTypeNameC,InnerType) values ('IF'||@p0,'干线运费'||@p0,2)", g)
        Dim aHead() As String = {"费用模板名称", "客户", "始发站点", "目的站点", "线路", "费用类型", "收付", "数量类型", "单价(主)", "订单类型"}
        Dim wb As New NPOI.XSSF.UserModel.XSSFWorkbook()
        Dim ws = wb.CreateSheet("模板")
        ' Data cells end one column early, so the order-type column exists only in the header.
        For Each r As Integer In {0, 1, 3}
            Dim oRow = ws.CreateRow(r)
            For c As Integer = 0 To aHead.Length - 2
                oRow.CreateCell(c).SetCellValue(If(r = 0, aHead(c), {"模板" & r & g, "导入客户" & g, "杭州" & g, "宁波" & g, "杭甬" & g, "干线运费" & g, "应收", "托单重量(吨)", "55"}(c)))
            Next
            If r = 0 Then oRow.CreateCell(aHead.Length - 1).SetCellValue(aHead(aHead.Length - 1))
        Next
        Dim ms As New IO.MemoryStream()
        wb.Write(ms)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSTsMatWarnRule_Import.aspx")
        d.PostFile("BtnSave", "SelectFile", "rates.xlsx", ms.ToArray())
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from MTFeeGroup where FeeGroupNameC in ('模板1'||@p0,'模板3'||@p0)", g)))
    End Sub

    <Fact>
    Public Sub GetSignNumRunsTheSignedDeliverySyncOnlyWhenItsEDIMethodIsSetUp()
        PageDriver.Scalar("update SysEDIOpMTType set ValidFlag=0 where EDIOpMethod='TMS.SignDeliverybill'")
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSGetSignNum.aspx")
        ' The start date defaults to three days before today.
        Assert.Equal(Date.Today.AddDays(-3).ToString("yyyy-MM-dd"), d.Value("dtstartDate"))
        d.Post("BtnSave", PageDriver.Fields("dtendDate", "2026-06-30"))
        Assert.Contains("同步入库单失败，EDI方法TMS.SignDeliverybill不存在或无效", d.Html)
        PageDriver.Scalar("update SysEDIOpMTType set ValidFlag=1 where EDIOpMethod='TMS.SignDeliverybill'")
        d.Post("BtnSave", PageDriver.Fields("dtendDate", "2026-06-30"))
        Assert.Contains("同步入库单成功", d.Html)
        ' The run is logged under EDIOpTypeIdx 88001 with the end date as its MainKey.
        Assert.Equal("0|1", Row("select InFlag||'|'||ResultFlag from SysEDIOpMain where EDIOpTypeIdx=88001 and MainKey='2026-06-30' order by EDIOpMainID desc limit 1"))
    End Sub

    <Fact>
    Public Sub OrderItemQuickFillsTheFeesOfATemplateAndSavesTheRowsWithAnAmount()
        Dim g As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim o As Integer = NewOrder("C-QUICK", New Date(2026, 5, 6), 7)
        PageDriver.Scalar("insert into MTCity(CityNo,CityNameC) values ('QA'||@p0,'甲'||@p0),('QB'||@p0,'乙'||@p0); insert into MTLiner(LinerNo,LinerNameC) values ('QL'||@p0,'甲'||@p0||'-乙'||@p0)", g)
        PageDriver.Scalar("update SvcOrderPort set LoadCityNo='QA'||@p1, DestCityNo='QB'||@p1 where OrderPortID=(select OrderPortID from SvcOrderBill where OrderBillID=@p0)", o, g)
        PageDriver.Scalar("insert into MTFeeGroup(FeeGroupNo,FeeGroupNameC,FeeGroupType,CustomerNo,LinerNo) values ('QG'||@p0,'甲乙运价',3,'C-QUICK','QL'||@p0); insert into TsInputFee(FeeGroupNo,FeeTypeNo,CreditDebitType,UnitPrice,UnitType) values ('QG'||@p0,'398',1,10,12)", g)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSOrderItemQuick.aspx?OrderBillID=" & o & "&CreditDebitType=1&otype=1")
        ' Grid row 9, column 1 shows the order's customer.
        Assert.Equal("C-QUICK", d.Value("CtlGridEdit1$9_1"))
        d.Post("", PageDriver.Fields("mtFeeGroupNo", "QG" & g))
        Assert.Equal("398", d.Value("CtlGridEdit1$0_2"))
        ' The quantity column shows the order's weight of 7, since the rate's UnitType is 12.
        Assert.Equal("7.0000", d.Value("CtlGridEdit1$0_8"))
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_9", "70"))
        Assert.Contains("Save Successfully!", d.Html)
        Assert.Equal("398|C-QUICK|1|70|10", Row("select a.FeeTypeNo||'|'||a.FeeObjectNo||'|'||a.CreditDebitType||'|'||a.TotalFeeAmount::float||'|'||a.UnitPrice::float from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.OrderBillID=@p0", o))
    End Sub

    <Fact>
    Public Sub OrderItemQuickOpensForAnOrderWithNoRouteAndSavesATemplatesFeeAmount()
        Dim g As String = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim o As Integer = NewOrder("C-QUICK", New Date(2026, 5, 7), 7)
        PageDriver.Scalar("update SvcOrderBill set OrderPortID=null where OrderBillID=@p0", o)
        PageDriver.Scalar("insert into MTFeeGroup(FeeGroupNo,FeeGroupNameC,FeeGroupType,CustomerNo) values ('QN'||@p0,'无线路运价',3,'C-QUICK'); insert into TsInputFee(FeeGroupNo,FeeTypeNo,CreditDebitType,UnitPrice,UnitType) values ('QN'||@p0,'398',1,10,12)", g)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSOrderItemQuick.aspx?OrderBillID=" & o & "&CreditDebitType=1&otype=1")
        Assert.Equal("C-QUICK", d.Value("CtlGridEdit1$9_1"))
        d.Post("", PageDriver.Fields("mtFeeGroupNo", "QN" & g))
        ' No amount is posted, and the saved fee is 10 × 7 = 70 from the template.
        d.Post("BtnSave")
        Assert.Contains("Save Successfully!", d.Html)
        Assert.Equal("398|70", Row("select a.FeeTypeNo||'|'||a.TotalFeeAmount::float from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.OrderBillID=@p0", o))
    End Sub
End Class
