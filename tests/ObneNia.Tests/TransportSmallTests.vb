' Transport master data and small pages: car types, work bins, carrier lines, sites,
' pallets, row numbers, railway records, the fee jump page and the transport profit report.
Public Class TransportSmallTests
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>
    ''' The prefix plus six random digits gives a code unique within the run.
    ''' </summary>
    Private Shared Function Code(ByVal strPrefix As String) As String
        Return strPrefix & Rnd.Next(100000, 999999).ToString()
    End Function

    <Fact>
    Public Sub CarTypeRecMarksANewTypeAsACarAndAnEditKeepsTheMark()
        Dim d = PageDriver.Login()
        Dim k As String = Code("CT")
        d.Open("TMS/TMSMTCarTypeRec.aspx")
        ' A new type is created from code, name and maximum weight; the inner type is set by the
        ' page, not posted.
        d.Post("BtnSave", PageDriver.Fields("txtContainerTypeNo", k, "txtContainerTypeNameC", "9.6米厢车", "nmConMaxWT", "18"))
        Assert.Equal(1, CInt(PageDriver.Scalar("select ConInnerType from MTContainerType where ContainerTypeNo=@p0", k)))
        ' After saving, the page stays on the saved record.
        Assert.Equal("9.6米厢车", d.Value("txtContainerTypeNameC"))
        ' The mark is changed behind the page's back, so the next save can show it is not reset.
        PageDriver.Scalar("update MTContainerType set ConInnerType=5 where ContainerTypeNo=@p0", k)
        ' This edit changes only the weight, and the mark set directly in the database must
        ' survive it.
        d.Post("BtnSave", PageDriver.Fields("nmConMaxWT", "20"))
        Assert.Equal(20D, CDec(PageDriver.Scalar("select ConMaxWT from MTContainerType where ContainerTypeNo=@p0", k)))
        Assert.Equal(5, CInt(PageDriver.Scalar("select ConInnerType from MTContainerType where ContainerTypeNo=@p0", k)))
    End Sub

    <Fact>
    Public Sub WorkBinRecSavesABinAndTheMaterialOfTheLastGridRow()
        Dim d = PageDriver.Login()
        Dim k As String = Code("WB")
        d.Open("TMS/TMSMTWorkBinRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtContainerTypeNo", k, "txtContainerTypeNameC", "周转箱"))
        ' The bin page stores inner type 2 for the same table that holds car types.
        Assert.Equal(2, CInt(PageDriver.Scalar("select ConInnerType from MTContainerType where ContainerTypeNo=@p0", k)))
        d.Open("TMS/TMSMTWorkBinRec.aspx?MainKey=" & k)
        ' Row 0 of the grid is posted: the material, quantity 12 and the bin's own code, then the
        ' two remaining columns.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_1", "M-1", "CtlGridEdit1$0_2", "12", "CtlGridEdit1$0_3", k, "CtlGridEdit1$0_4", "1", "CtlGridEdit1$0_5", "0"))
        ' The quantity is stored for the material under this bin.
        Assert.Equal(12D, CDec(PageDriver.Scalar("select ConQty from TsMatContainer where ContainerTypeNo=@p0 and MaterialNo='M-1'", k)))
    End Sub

    <Fact>
    Public Sub LinerRecNumbersANewLineByItsRuleAsAShippingLine()
        Dim d = PageDriver.Login()
        Dim n As String = Code("承运商")
        d.Open("TMS/TMSMTLinerRec.aspx")
        ' A blank line record defaults to liner type 1.
        Assert.Equal("1", d.Value("ctLinerType"))
        ' Only the name is posted; the number is generated by the page.
        d.Post("BtnSave", PageDriver.Fields("txtLinerNameC", n))
        Dim k As String = CStr(PageDriver.Scalar("select LinerNo from MTLiner where LinerNameC=@p0", n))
        ' The number is "LN", the current two-digit year and month, then four digits.
        Assert.Matches("^LN" & Date.Now.ToString("yyMM") & "\d{4}$", k)
        Assert.Equal("2", CStr(PageDriver.Scalar("select ClassNo from MTLiner where LinerNo=@p0", k)))
        ' After the save the page shows the generated number.
        Assert.Equal(k, d.Value("txtLinerNo"))
    End Sub

    <Fact>
    Public Sub SiteRecOffersTheNextNumberAndSavesTheSite()
        Dim d = PageDriver.Login()
        Dim n As String = Code("站点")
        d.Open("TMS/TMSMTSiteRec.aspx")
        ' The page proposes the next site number before anything is saved.
        Dim k As String = d.Value("txtSiteNo")
        ' The proposed number is still unused when offered.
        Assert.False(CBool(PageDriver.Scalar("select exists(select 1 from MTSite where SiteNo=@p0)", k)))
        d.Post("BtnSave", PageDriver.Fields("txtSiteNameC", n, "txtSiteAddr", "上海"))
        Assert.Equal(n, CStr(PageDriver.Scalar("select SiteNameC from MTSite where SiteNo=@p0", k)))
        ' The site picker, given a number and FunExec=Go, fills the chosen site into the stock
        ' site field.
        d.Open("TMS/TMSSubSelectSite.aspx?SiteNo=" & k & "&FunExec=Go")
        Assert.Equal(k, d.Value("mtStockSiteNo"))
    End Sub

    <Fact>
    Public Sub PalletRecSavesAPalletOfTheOrderAndReopensIt()
        Dim d = PageDriver.Login()
        Dim c As String = Code("P")
        ' The order id comes only from the query string; the posted fields carry none.
        d.Open("TMS/TMSPallet.aspx?OrderBillID=77")
        d.Post("BtnSave", PageDriver.Fields("txtPalletCode", c, "nmPalletPcsQty", "40"))
        Assert.Equal(77, CInt(PageDriver.Scalar("select OrderBillID from TrkPallet where PalletCode=@p0", c)))
        Assert.Equal("40", d.Value("nmPalletPcsQty"))
    End Sub

    <Fact>
    Public Sub ItemRowRecRenumbersTheCargoItemOfATransItem()
        ' A cargo item with row 1, and a transport item pointing to it; the page is opened by the
        ' transport item.
        Dim lCargo As Integer = CInt(PageDriver.Scalar("insert into TrkCargoItem (CargoItemRow) values (1) returning TrkCargoItemID"))
        Dim lTrans As Integer = CInt(PageDriver.Scalar("insert into TrkTransItem (TrkCargoItemID) values (@p0) returning TrkTransItemID", lCargo))
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSItemRowRec.aspx?MainKey=" & lTrans)
        ' The page resolves the transport item to its cargo item and shows that id.
        Assert.Equal(lCargo.ToString(), d.Value("txtItemID"))
        ' A value that is not a number is refused with the failure message.
        d.Post("BtnSave", PageDriver.Fields("txtItemRow", "x"))
        Assert.Contains("修改行号失败", d.Html)
        ' A decimal row number is accepted and stored on the cargo item, not on the transport
        ' item.
        d.Post("BtnSave", PageDriver.Fields("txtItemRow", "2.5"))
        Assert.Equal(2.5D, CDec(PageDriver.Scalar("select CargoItemRow from TrkCargoItem where TrkCargoItemID=@p0", lCargo)))
    End Sub

    <Fact>
    Public Sub ItemRowRecRefusesARowNumberWithACommaForItsDecimalMark()
        Dim lCargo As Integer = CInt(PageDriver.Scalar("insert into TrkCargoItem (CargoItemRow) values (1) returning TrkCargoItemID"))
        Dim lTrans As Integer = CInt(PageDriver.Scalar("insert into TrkTransItem (TrkCargoItemID) values (@p0) returning TrkTransItemID", lCargo))
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSItemRowRec.aspx?MainKey=" & lTrans)
        ' With a comma as decimal mark the value is refused, and the row number stays at 1 rather
        ' than becoming 125 or 12.5.
        d.Post("BtnSave", PageDriver.Fields("txtItemRow", "12,5"))
        Assert.Contains("修改行号失败", d.Html)
        Assert.Equal(1D, CDec(PageDriver.Scalar("select CargoItemRow from TrkCargoItem where TrkCargoItemID=@p0", lCargo)))
    End Sub

    <Fact>
    Public Sub OpAccountOpensTheTruckOrderOnlyForATruckOrderFee()
        Dim lOrder As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (OBLInnerType, OrderBillCode) values (182, 'TO-OPACC') returning OrderBillID"))
        ' The account is linked to the order and to invoice 1.
        Dim lAcc As Integer = CInt(PageDriver.Scalar("insert into SvcAccount (OrderBillID, InvoID) values (@p0, 1) returning AccountID", lOrder))
        Dim d = PageDriver.Login()
        Try
            ' For jump type 4 an account whose invoice is 1 gives the jump failure message.
            d.Open("TMS/TMSOpAccount.aspx?Type=4&AccountID=" & lAcc)
            Assert.Contains("跳转失败", d.Html)
        Finally
            ' only this page takes invoice 1 for none; to the others it is the run's first invoice, another test's
            PageDriver.Scalar("update SvcAccount set InvoID=-1 where AccountID=@p0", lAcc)
        End Try
        ' Jump type 1 redirects to the order page of the account's order.
        d.Open("TMS/TMSOpAccount.aspx?Type=1&AccountID=" & lAcc)
        Assert.EndsWith("TMS/TMSOrderRec.aspx?MainKey=" & lOrder, d.Url)
        Assert.Equal("TO-OPACC", d.Value("txtOrderBillCode"))
    End Sub

    <Fact>
    Public Sub TrainTrackInfoAndFreightRecordWriteEveryChosenShipment()
        Dim a As Integer = CInt(PageDriver.Scalar("insert into WMSRailway (CompensatePersonNo) values ('') returning RailwayID"))
        Dim b As Integer = CInt(PageDriver.Scalar("insert into WMSRailway (CompensatePersonNo) values ('') returning RailwayID"))
        Dim d = PageDriver.Login()
        ' Both ids go in one comma-separated parameter, so one save writes the note to both
        ' shipments.
        d.Open("TMS/TMSTrainTrackInfo.aspx?RailwayID=" & a & "," & b)
        d.Post("BtnSave", PageDriver.Fields("txtTraceNote", "已到郑州"))
        ' The trace person is the logged-in user on each row.
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from WMSRailway where RailwayID in (@p0,@p1) and TraceNote='已到郑州' and TracePersonNo='admin'", a, b)))
        d.Open("TMS/TMSFreightRecord.aspx?RailwayID=" & b)
        d.Post("BtnSave", PageDriver.Fields("txtGoodsTrafficRecordCode", "HY-1"))
        Assert.Equal("HY-1", CStr(PageDriver.Scalar("select GoodsTrafficRecordCode from WMSRailway where RailwayID=@p0", b)))
        ' With no RailwayID the page shows its error about the passed id.
        d.Open("TMS/TMSFreightRecord.aspx")
        Assert.Contains("传输ID有误", d.Html)
    End Sub

    <Fact>
    Public Sub SubCarCapacityShowsTheCarTypeOfTheCarBill()
        Dim k As String = Code("CT")
        PageDriver.Scalar("insert into MTContainerType (ContainerTypeNo, ContainerTypeNameC, ConMaxWT) values (@p0, '4.2米', 3)", k)
        ' The car bill holds only the type number; the page must look up the type to show its
        ' name.
        Dim lBill As Integer = CInt(PageDriver.Scalar("insert into TrkCarBill (CarTypeNo) values (@p0) returning TrkCarBillID", k))
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSSubCarCapacity.aspx?MainKey=" & lBill)
        Assert.Contains("4.2米", d.Html)
    End Sub

    <Fact>
    Public Sub FeeProfitReportSumsCostAndIncomeOfTheCarriersOrders()
        Dim c As String = Code("C")
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values (@p0, @p0)", c)
        Dim lCus As Integer = CInt(PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values (@p0) returning OrderCustomerID", c))
        ' The order belongs to a customer with the same number as the carrier object.
        Dim lOrder As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (OBLInnerType, OrderCustomerID) values (182, @p0) returning OrderBillID", lCus))
        ' The car bill names c as truck carrier and arrived now; the trans bill below links it to
        ' the order.
        Dim lCar As Integer = CInt(PageDriver.Scalar("insert into TrkCarBill (TruckCarrierNo, CarActArrDate) values (@p0, now()) returning TrkCarBillID", c))
        PageDriver.Scalar("insert into TrkTransBill (TrkCarBillID, OrderBillID) values (@p0, @p1)", lCar, lOrder)
        ' The fee type is shared by runs; on conflict the existing row is kept.
        PageDriver.Scalar("insert into MTFeeType (FeeTypeNo, FeeTypeNameC) values ('YF', '运费') on conflict do nothing")
        For Each t In {New Object() {0, 60}, New Object() {1, 100}}
            ' One account per pair: type 0 with 60 and type 1 with 100. The amount goes to both
            ' the fee and the tax column, since @p2 is bound twice.
            Dim lAcc As Integer = CInt(PageDriver.Scalar("insert into SvcAccount (OrderBillID, FeeTypeNo, CreditDebitType, TotalFeeAmount, TotalTaxAmount) values (@p0, 'YF', @p1, @p2, @p2) returning AccountID", lOrder, t(0), t(1)))
            PageDriver.Scalar("insert into SvcOrderFee (AccountID, OrderBillID) values (@p0, @p1)", lAcc, lOrder)
        Next
        Dim d = PageDriver.Login()
        ' The extra condition limits the report to carrier c, so its rows come only from this
        ' test.
        d.Open("TMS/ApnFeePrftRefno.aspx?AttSQL=" & Uri.EscapeDataString(" And TruckCarrierNo.ObjectNo='" & c & "'"))
        ' Posting the page with no button runs the query.
        d.Post()
        Assert.Contains("合计", d.Html)
        ' 40 is the difference of the two amounts, 100 − 60.
        Assert.Matches("<td>40(\.0+)?</td>", d.Html)
    End Sub

    <Fact>
    Public Sub FeeFinanceProfitByInvoiceDateCountsOnlyInvoicedFeesInTheirMonth()
        Dim c As String = Code("C")
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values (@p0, @p0)", c)
        Dim lCus As Integer = CInt(PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values (@p0) returning OrderCustomerID", c))
        Dim lOrder As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (OBLInnerType, OrderCustomerID, MakingDate) values (182, @p0, now()) returning OrderBillID", lCus))
        ' An invoice dated March 2019.
        Dim lInvo As Integer = CInt(PageDriver.Scalar("insert into SvcInvoice (InvoiceDate, FirstSHFlag) values ('2019-03-05', 1) returning InvoiceID"))
        ' Type 0 with 60 and no invoice (-1), and type 1 with 100 on the March 2019 invoice.
        For Each t In {New Object() {0, 60, -1}, New Object() {1, 100, lInvo}}
            Dim lAcc As Integer = CInt(PageDriver.Scalar("insert into SvcAccount (OrderBillID, CreditDebitType, TotalFeeAmount, TotalTaxAmount, InvoID) values (@p0, @p1, @p2, @p2, @p3) returning AccountID", lOrder, t(0), t(1), t(2)))
            PageDriver.Scalar("insert into SvcOrderFee (AccountID, OrderBillID) values (@p0, @p1)", lAcc, lOrder)
        Next
        Dim d = PageDriver.Login()
        ' The extra condition limits the report to customer c.
        d.Open("TMS/TMSFeeFinanceProfit.aspx?QueryIndex=8000227&AttSQL=" & Uri.EscapeDataString(" And SvcOrderCustomer.CustomerNo='" & c & "'"))
        d.Post()
        ' Takes the table row labelled with the month as "2019-3" and turns every tag into '|',
        ' leaving the cells' text between bars.
        Dim strRow As String = Regex.Replace(Regex.Match(d.Html, "<tr[^>]*>(?:(?!</tr>).)*2019-3.*?</tr>", RegexOptions.Singleline).Value, "<[^>]+>", "|")
        ' The row shows 0, 0, the customer and 100: the invoiced 100 falls in its invoice month,
        ' and the uninvoiced 60 appears nowhere.
        Assert.Matches("\|0(\.0+)?\|+0(\.0+)?\|+" & c & "\|+100(\.0+)?\|", strRow)
    End Sub

    <Fact>
    Public Sub StockSiteReportShowsArrivalsStockAndWhatIsStillOnTheWay()
        Dim c As String = Code("C"), m As String = Code("M")
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values (@p0, @p0)", c)
        PageDriver.Scalar("insert into MTMaterial (MaterialNo, MaterialNameC) values (@p0, @p0)", m)
        Dim lLs As Integer = CInt(PageDriver.Scalar("insert into OMSLSOrder (FCLFlag) values (0) returning OMSLSOrderID"))
        ' A rail shipment of 30 of material m for customer c to site S1 and warehouse W1, tied to
        ' the LS order.
        PageDriver.Scalar("insert into WMSRailway (OMSLsOrderID, StockCode, StockCustomerNo, ArriveNo, WarehouseNo, SendDate, TonageCount) values (@p0, @p1, @p2, 'S1', 'W1', now(), 30)", lLs, m, c)
        Dim lPort As Integer = CInt(PageDriver.Scalar("insert into SvcOrderPort (DeliveryPortNo) values ('S1') returning OrderPortID"))
        Dim lStock As Integer = CInt(PageDriver.Scalar("insert into SvcOrderStock (StockCompanyNo) values ('W1') returning OrderStockID"))
        Dim lQty As Integer = CInt(PageDriver.Scalar("insert into SvcOrderQuantity (QuantityCount) values (1) returning OrderQuantityID"))
        ' The order of type 200 shares the LS order, site S1 and warehouse W1, which ties the
        ' stock-in below to the rail shipment.
        Dim lOrder As Integer = CInt(PageDriver.Scalar("insert into SvcOrderBill (OBLInnerType, OMSLSOrderID, OrderPortID, OrderStockID, OrderQuantityID) values (200, @p0, @p1, @p2, @p3) returning OrderBillID", lLs, lPort, lStock, lQty))
        ' A confirmed stock-in of 20000, with one item of material m.
        Dim lIn As Integer = CInt(PageDriver.Scalar("insert into WMSInMain (OrderBillID, InCustomerNo, InMainDate, InMainQty, ConfirmFlag) values (@p0, @p1, now(), 20000, 1) returning InMainID", lOrder, c))
        PageDriver.Scalar("insert into WMSInItem (InMainID, InItemCargoNo) values (@p0, @p1)", lIn, m)
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSStockSiteReport.aspx?AttSQL=" & Uri.EscapeDataString(" And Stock.CustomerNo='" & c & "'"))
        d.Post()
        Dim strRow As String = Regex.Replace(Regex.Match(d.Html, "<tr[^>]*>(?:(?!</tr>).)*" & m & ".*?</tr>", RegexOptions.Singleline).Value, "<[^>]+>", "|")
        ' 30 is the shipment. The only source of a 20 is the stock-in of 20000, so the report
        ' shows it in thousands. The last 10 is 30 − 20, still on the way.
        Assert.Matches("30(\.0+)?\|+20(\.0+)?\|+0(\.0+)?\|+20(\.0+)?\|+10(\.0+)?\|", strRow)
    End Sub

    <Fact>
    Public Sub OrderQueryFindsTheOrdersOfACustomerCodeWithTheirLine()
        Dim c As String = Code("C"), l As String = Code("L")
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values (@p0, @p0)", c)
        PageDriver.Scalar("insert into MTLiner (LinerNo, LinerNameC) values (@p0, '顺达物流')", l)
        ' The customer has number c and code c plus "-PO"; the query passes only c.
        Dim lCus As Integer = CInt(PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo, CustomerCode) values (@p0, @p1) returning OrderCustomerID", c, c & "-PO"))
        Dim lPort As Integer = CInt(PageDriver.Scalar("insert into SvcOrderPort (LoadAreaNo) values ('') returning OrderPortID"))
        Dim lQty As Integer = CInt(PageDriver.Scalar("insert into SvcOrderQuantity (QuantityCount) values (8) returning OrderQuantityID"))
        PageDriver.Scalar("insert into SvcOrderBill (OrderCustomerID, OrderPortID, OrderQuantityID, LinerNo, MakingDate) values (@p0, @p1, @p2, @p3, now())", lCus, lPort, lQty, l)
        Dim d = PageDriver.Login()
        d.Open("TMS/QueryTMSOrderBillResult.aspx?MainNo=" & c)
        Assert.Contains("顺达物流", d.Html)
        ' The result count shows exactly one matching order.
        Assert.Matches("共 <span[^>]*>1</span>", d.Html)
    End Sub

    <Fact>
    Public Sub TheSmallTransportPagesOpen()
        Dim d = PageDriver.Login()
        ' Each page only has to render a form.
        For Each p In {"TMSStowageCity", "TMSStowagePre", "TMSCarLinerRec", "TMSAParagraphTrans", "TMSEDICanAppointment", "SinglepumpRec",
                       "GPSTestAmap", "GPSMapFrameGPSHis", "TMSEDIReserveFactory", "TMSFeeFinanceProfit", "QueryTMSOrderBillUI", "TMSSubOPChgStkType"}
            d.Open("TMS/" & p & ".aspx")
            Assert.Contains("<form", d.Html)
        Next
        Dim drv As String = Code("D")
        ' Two points of one random driver, with directions 90 and 200 and speeds 60 and 40.
        PageDriver.Scalar("insert into SysGPS (Driver, Direction, Longitude, Latitude, GPSTime, Speed) values (@p0, 90, 121.5, 31.2, '2020-01-01 08:00', 60), (@p0, 200, 121.6, 31.3, '2020-01-01 09:00', 40)", drv)
        d.Open("TMS/GPSMapCarTrack.aspx?Driver=" & drv & "&MinTime=2020-01-01&MaxTime=2020-01-02")
        ' Points are written as quoted arrays. Direction 90 becomes P090, while 200 becomes P180,
        ' so directions are mapped to a coarser step.
        Assert.Matches("\['121\.5[0-9]*','31\.2[0-9]*','P090','60[.0-9]*','2020-01-01 08:00:00'\],\[[^\]]*'P180'", d.Html)
        d.Open("TMS/C_TmsABarCodeList.aspx")
        Assert.Contains("产品大类", d.Html)
        d.Post("btnDownLoad")
        ' The download holds the marker 101 times.
        Assert.Equal(101, Regex.Matches(d.Html, "@@20161020@").Count)
    End Sub

    <Fact>
    Public Sub C_TmsABarCodeListWritesBarcodesOfTwentyPositions()
        Dim d = PageDriver.Login()
        d.Open("TMS/C_TmsABarCodeList.aspx")
        d.Post("btnDownLoad")
        ' The fourth '@'-delimited field of the first record has twenty characters.
        Assert.StartsWith("5@81533074@000010@82D8BT015ZZBT6AH0000@@20161020@", d.Html)
    End Sub

    <Fact>
    Public Sub GPSMapCarTrackStartsALongTrackAtItsFirstPoint()
        Dim drv As String = Code("D")
        ' 600 points one minute apart, from 08:00 onward.
        PageDriver.Scalar("insert into SysGPS (Driver, Direction, Longitude, Latitude, GPSTime, Speed) select @p0, 90, 121.5, 31.2, timestamp '2020-01-01 08:00' + n * interval '1 minute', 60 from generate_series(0, 599) n", drv)
        Dim d = PageDriver.Login()
        d.Open("TMS/GPSMapCarTrack.aspx?Driver=" & drv & "&MinTime=2020-01-01&MaxTime=2020-01-02")
        ' The 08:00 point closes an entry in the output, so the first point of the long track is
        ' kept.
        Assert.Contains("'2020-01-01 08:00:00']", d.Html)
    End Sub

    <Fact>
    Public Sub SwitchSiteChangesTheBranchOfTheLogin()
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSSwitchSite.aspx")
        ' Switching to branch D-TMS reloads the page with that branch as the current one.
        d.Post("BtnSave", PageDriver.Fields("mtDepartmentToNo", "D-TMS"))
        Assert.Equal("D-TMS", d.Value("mtDepartmentFromNo"))
        ' An empty target branch gives the prompt to enter a branch.
        d.Post("BtnSave", PageDriver.Fields("mtDepartmentToNo", ""))
        Assert.Contains("请输入要切换到的分公司", d.Html)
    End Sub
End Class
