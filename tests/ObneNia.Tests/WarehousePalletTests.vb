' Warehouse pallets, outbound pre-orders, processing bills and the handheld warehouse pages.
Public Class WarehousePalletTests
    Private Shared ReadOnly Rnd As New Random()
    Private Shared Function K(ByVal s As String) As String
        Return s & Rnd.Next(100000, 999999)
    End Function
    Private Shared Function Id(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function

    <Fact>
    Public Sub HandheldPalletShowsThePiecesStillOnIt()
        ' The pallet holds 10 pieces with 3 already out, so the handheld pages below are expected
        ' to show 7 (10 − 3) as the count still on it.
        Dim c = K("PF"), p = Id("insert into WMSPallet (PalletFlowCode, LocationNo, PalletBarCode, PalletPcsQty, OutPcsQty) values (@p0, 'L1', 'B1', 10, 3) returning PalletID", c)
        Dim d As New PageDriver()
        ' All four handheld pallet pages open the pallet by MainKey and must show the same flow
        ' code and the same net count. A plain PageDriver with no login is used, so these pages
        ' have to render for an anonymous session.
        For Each pg In {"HD_WMS_PalletRec", "HD_WMS_PalletRecCombine", "HD_WMS_CombinePalletList", "HD_WMS_MovePalletList"}
            d.Open(pg & ".aspx?MainKey=" & p)
            Assert.Equal(c, d.Value("txtPalletFlowCode"))
            Assert.Equal("7", d.Value("nmPalletPcsQty"))
        Next
        ' The pre-order pallet page is expected to show the gross 10, not 10 − 3.
        d.Open($"HD_WMS_OutPreMainPallet.aspx?MainKey={p}&OutPreMainID=1")
        Assert.Equal("10", d.Value("nmPalletPcsQty"))
    End Sub

    <Fact>
    Public Sub HandheldOrdersShowTheirNumbers()
        ' One flow number is written into three different order tables. Each page is opened by the
        ' key its insert returned, so the shared value cannot be picked up from the wrong table.
        Dim c = K("N"), d As New PageDriver()
        d.Open("HD_WMS_OutPreMainRec.aspx?MainKey=" & Id("insert into WMSOutPreMain (OutPreMainFlowNo, CustomerCode) values (@p0, 'CC') returning OutPreMainID", c))
        Assert.Equal(c, d.Value("txtOutPreMainFlowNo"))
        d.Open("HD_WMS_InMainRec.aspx?MainKey=" & Id("insert into WMSInMain (InMainFlowNo, InMainOrder) values (@p0, 'O') returning InMainID", c))
        Assert.Equal(c, d.Value("txtInMainFlowNo"))
        d.Open("HD_WMS_OutPalletRec.aspx?MainKey=" & Id("insert into WMSOutPallet (OutPalletFlowCode, OutPalletPcsQty) values (@p0, 4) returning OutPalletID", c))
        Assert.Equal(c, d.Value("txtOutPalletFlowCode"))
    End Sub

    <Fact>
    Public Sub OutLocationListOffersOnlyConfirmedUnlockedStockOfTheLine()
        ' The random cargo number g is also built into the location names, so the HTML checks only
        ' match locations created by this run.
        Dim g = K("G"), cu = K("C")
        Dim m = Id("insert into WMSInMain (WareHouseNo, InCustomerNo) values ('W1', @p0) returning InMainID", cu)
        ' The two in lines are identical and both confirmed, except that this one has ItemLock 0
        ' and the next has ItemLock 1.
        Dim okItem = Id("insert into WMSInItem (InMainID, InItemCargoNo, InItemMatch1No, InItemStyleNo, InItemCodeNo, ItemLock, ConfirmFlag) values (@p0, @p1, '', '', '', 0, 1) returning InItemID", m, g)
        Dim lockItem = Id("insert into WMSInItem (InMainID, InItemCargoNo, InItemMatch1No, InItemStyleNo, InItemCodeNo, ItemLock, ConfirmFlag) values (@p0, @p1, '', '', '', 1, 1) returning InItemID", m, g)
        ' Each entry holds a location, an in line and a count in. Each detail gets 2 pieces out,
        ' so LA keeps 3 (5 − 2), LB keeps 0 (2 − 2), and LC keeps 3 but sits on the locked line.
        For Each a In {New Object() {"LA" & g, okItem, 5}, New Object() {"LB" & g, okItem, 2}, New Object() {"LC" & g, lockItem, 5}}
            Dim p = Id("insert into WMSPallet (LocationNo) values (@p0) returning PalletID", a(0))
            PageDriver.Scalar("insert into WMSPalletDtl (PalletID, InItemID, PalletInCount, OutPcsQty) values (@p0, @p1, @p2, 2)", p, a(1), a(2))
        Next
        ' The pre-order reuses the receipt's warehouse 'W1' and customer cu. Its line has cargo g
        ' and blank match, style and code fields, the same as the in lines.
        Dim pm = Id("insert into WMSOutPreMain (WareHouseNo, PreOutCustomerNo) values ('W1', @p0) returning OutPreMainID", cu)
        Dim pi = Id("insert into WMSOutPreItem (OutPreMainID, OutPreItemCargoNo, OutPreItemMatch1No, OutPreItemStyleNo, OutPreItemCodeNo) values (@p0, @p1, '', '', '') returning OutPreItemID", pm, g)
        ' Login returns a driver with a signed-in session, which the back-office pages need.
        Dim d = PageDriver.Login()
        d.Open("WMSOutLocationLst.aspx?OutPreItemID=" & pi)
        Assert.Contains("LA" & g, d.Html)
        Assert.DoesNotContain("LB" & g, d.Html)   ' all out
        Assert.DoesNotContain("LC" & g, d.Html)   ' locked goods
    End Sub

    <Fact>
    Public Sub ProcessBillAndItsLineAreSaved()
        Dim c = K("BOM"), d = PageDriver.Login()
        d.Open("WMSMTProcessRec.aspx")
        ' Fields takes alternating control names and values.
        d.Post("BtnSave", PageDriver.Fields("txtBomCode", c, "nmCargoQty", "3", "ctProcessType", "1"))
        ' The lookup matches every posted value plus MakingPersonNo 'admin'. A hit shows the save
        ' stored the form and stamped the signed-in user.
        Dim p = Id("select WMSProcessID from WMSMTProcess where BomCode=@p0 and CargoQty=3 and ProcessType=1 and MakingPersonNo='admin'", c)
        ' After saving, the driver ends on the record's own URL, which carries the new key.
        Assert.Contains("MainKey=" & p, d.Url)
        ' FatherID ties the detail being saved to the process bill created above.
        d.Open("WMSMTPrcDetailRec.aspx?FatherID=" & p)
        d.Post("BtnSave", PageDriver.Fields("txtPrcDetailNote", c, "nmSubCargoQty", "2"))
        Assert.Equal(2, CInt(PageDriver.Scalar("select SubCargoQty from WMSMTPrcDetail where WMSProcessID=@p0 and PrcDetailNote=@p1", p, c)))
    End Sub

    <Fact>
    Public Sub QuickWorkerSavesOnlyRowsWithWorkerAndCount()
        ' m is a random main ID with no parent row, so the count below only sees rows this test
        ' wrote.
        Dim w = K("W"), m = Rnd.Next(100000, 999999), d = PageDriver.Login()
        d.Open($"WMSQuickWorker.aspx?InnerType=3&MainID={m}")
        ' Grid controls are named CtlGridEdit1$row_column, with column 2 the worker and column 3
        ' the count. Row 0 has both and should be saved. Row 1 has count 0 and row 2 has no
        ' worker, so both should be skipped, leaving exactly one row.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_2", w, "CtlGridEdit1$0_3", "2", "CtlGridEdit1$1_2", w & "X", "CtlGridEdit1$1_3", "0", "CtlGridEdit1$2_3", "5"))
        Assert.Equal(1, CInt(PageDriver.Scalar("select count(*) from WMSUseWorker where WKMainID=@p0", m)))
        ' InnerType and MainID from the query string are expected back as WKInnerType and
        ' WKMainID.
        Assert.Equal(w, CStr(PageDriver.Scalar("select WorkerNo from WMSUseWorker where WKMainID=@p0 and WKInnerType=3 and WorkerCount=2", m)))
    End Sub

    <Fact>
    Public Sub MoveOrderIsSavedAsInventoryOfType101()
        Dim c = K("MV"), d = PageDriver.Login()
        d.Open("WMSOPMoveOrderRec.aspx")
        ' Only the code is posted, so type 101 must be set by the page itself.
        d.Post("BtnSave", PageDriver.Fields("txtInventoryCode", c))
        Assert.Equal(101, CInt(PageDriver.Scalar("select InventoryType from WMSInventory where InventoryCode=@p0", c)))
    End Sub

    <Fact>
    Public Sub FinishedBarCodeOrderIsLocked()
        Dim c = K("BC"), d = PageDriver.Login()
        d.Open("BCOrderRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtBCOrderCode", c, "nmMakeCount", "12"))
        Dim b = Id("select BCOrderID from BCOrder where BCOrderCode=@p0 and MakeCount=12", c)
        ' The order is marked finished directly in the database, bypassing the page.
        PageDriver.Scalar("update BCOrder set BCOrderOverFlag=1 where BCOrderID=@p0", b)
        Dim sBefore = d.Open("BCOrderRec.aspx?MainKey=" & b)
        ' A renamed code is posted to the finished order. The assertion passes only if the rename
        ' was never written.
        d.Post("BtnSave", PageDriver.Fields("txtBCOrderCode", c & "X"))
        Assert.Equal(0, CInt(PageDriver.Scalar("select count(*) from BCOrder where BCOrderCode=@p0", c & "X")))
    End Sub

    <Fact>
    Public Sub CheckSheetOfAPreOrderDownloads()
        ' The pre-order gets one line of 6 pieces so the downloaded sheet has content.
        Dim c = K("OPM"), pm = Id("insert into WMSOutPreMain (OutPreMainFlowNo) values (@p0) returning OutPreMainID", c)
        PageDriver.Scalar("insert into WMSOutPreItem (OutPreMainID, OutPreItemCargoNo, OutPreItemQty) values (@p0, 'GOODS1', 6)", pm)
        Dim b = PageDriver.Login().Download("WMSPlaneOrderDown.aspx?EDIType=2&MainKey=" & pm)
        ' Over 512 bytes is required because an OLE2 file's header alone takes 512 bytes.
        Assert.True(b.Length > 512 AndAlso b(0) = &HD0 AndAlso b(1) = &HCF)   ' an .xls (OLE2) workbook
    End Sub

    <Fact>
    Public Sub PreItemDetailListsTheLinesOfTheItem()
        Dim pi = Id("insert into WMSOutPreItem (OutPreMainID) values (0) returning OutPreItemID")
        ' A random four-digit quantity makes finding it in the HTML point to this detail row, not
        ' to some other number on the page.
        Dim q = Rnd.Next(1000, 9999)
        PageDriver.Scalar("insert into WMSOutPreItemDtl (OutPreItemID, PalletDtlID, OutPreItemDtlQty) values (@p0, 1, @p1)", pi, q)
        Dim d = PageDriver.Login()
        d.Open("WMSOutPreItemDtlViewLst.aspx?MainID=" & pi)
        Assert.Contains(CStr(q), d.Html)
        ' The fixed heading text confirms the list page itself rendered.
        Assert.Contains("预约单货物信息", d.Html)
    End Sub

    <Fact>
    Public Sub LocationMixPagesOpen()
        Dim d = PageDriver.Login()
        ' This is a smoke check: each page only has to render a form named Form1, compared without
        ' regard to case.
        For Each pg In {"WMSMTLocationMixCargo", "WMSMTLocationMixOrder", "WMSOutPreMainB2CRec"}
            d.Open(pg & ".aspx")
            Assert.Contains("Form1", d.Html, StringComparison.OrdinalIgnoreCase)
        Next
    End Sub
End Class
