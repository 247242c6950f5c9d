' Warehouse receipts and issues, part 2.
Public Class WarehouseTests
    <Fact>
    Public Sub UseWorkerIsSavedOnANewOrderAsStockCheck()
        ' The random repair code identifies this run's row among rows left in the shared database.
        Dim n = "RC" & New Random().Next(100000, 999999), d = PageDriver.Login()
        d.Open("WMSUseWorkerRec.aspx")
        ' The posted amounts agree with each other: unit price 3 × 2 workers = total 6.
        d.Post("BtnSave", PageDriver.Fields("txtRepairCode", n, "nmUnitPrice", "3", "nmTotalWorkerCount", "2", "nmTotalAmount", "6", "ctWorkerType", "1"))
        ' WKInnerType is not posted yet must be 1. The row's OrderBillID must also exist in
        ' SvcOrderBill, so saving a new record also ties it to a service order bill.
        Dim w = CInt(PageDriver.Scalar("select WorkerID from WMSUseWorker where RepairCode=@p0 and WKInnerType=1 and TotalAmount=6 and WorkerType=1 and OrderBillID in (select OrderBillID from SvcOrderBill)", n))
        Assert.Contains("MainKey=" & w, d.Url)
        Assert.Equal(n, d.Value("txtRepairCode"))
    End Sub

    <Fact>
    Public Sub UseWorkerEditedKeepsTheDayItWasMade()
        Dim n = "RD" & New Random().Next(100000, 999999), d = PageDriver.Login()
        d.Open("WMSUseWorkerRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtRepairCode", n, "nmUnitPrice", "3"))
        ' The making date is moved back directly in the database. The update returns the record's
        ' key in the same statement.
        Dim w = CInt(PageDriver.Scalar("update WMSUseWorker set MakingDate='2020-05-06' where RepairCode=@p0 returning WorkerID", n))
        d.Open("WMSUseWorkerRec.aspx?MainKey=" & w)
        ' Only the unit price is changed on the edit.
        d.Post("BtnSave", PageDriver.Fields("nmUnitPrice", "4"))
        ' The row must carry the new price and still the backdated making date, so an edit must
        ' not restamp it.
        Assert.Equal(New Date(2020, 5, 6), CDate(PageDriver.Scalar("select MakingDate from WMSUseWorker where WorkerID=@p0 and UnitPrice=4", w)))
    End Sub

    <Fact>
    Public Sub QueryOrderBillShowsReceipt328WithoutLogin()
        Dim n = "Q" & New Random().Next(100000, 999999)
        ' The upsert inserts the fixed receipt or overwrites its flow number. Either way, the page
        ' must show this run's value.
        PageDriver.Scalar("insert into WMSInMain (InMainID, InMainFlowNo, InMainOrder) values (328, @p0, 'O') on conflict (InMainID) do update set InMainFlowNo=@p0", n)
        ' There is no login, so the query page must open for an anonymous visitor.
        Dim d As New PageDriver()
        ' No MainKey is passed; the page must select the fixed receipt on its own.
        d.Open("QueryTMSOrderBillRec.aspx")
        Assert.Equal(n, d.Value("txtInMainFlowNo"))
    End Sub

    <Fact>
    Public Sub InItemDtlIsSavedUnderItsLine()
        Dim n = "BC" & New Random().Next(100000, 999999), d = PageDriver.Login()
        ' FatherKey 77 is expected to be stored as ConBillID. No parent row is created.
        d.Open("WMSInItemDtlRec.aspx?FatherKey=77")
        d.Post("BtnSave", PageDriver.Fields("txtDtlBarCode", n, "nmDtlQty", "4", "ctCheckFlag", "1"))
        Dim k = CInt(PageDriver.Scalar("select ItemDtlID from WMSInItemDtl where DtlBarCode=@p0 and ConBillID=77 and DtlQty=4 and CheckFlag=1", n))
        Assert.Contains("MainKey=" & k, d.Url)
        ' The driver is now on the record URL, so this second post must update the same row rather
        ' than insert a new one.
        d.Post("BtnSave", PageDriver.Fields("nmDtlOutQty", "3"))
        Assert.Equal(3, CInt(PageDriver.Scalar("select DtlOutQty from WMSInItemDtl where ItemDtlID=@p0", k)))
    End Sub

    <Fact>
    Public Sub StockImportBillIsSavedAndReopened()
        Dim n = "IS" & New Random().Next(100000, 999999), d = PageDriver.Login()
        d.Open("WMSTsImpStkRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtImpStkMainCode", n, "ctImpMainType", "1"))
        Dim k = CInt(PageDriver.Scalar("select ImpStkMainID from WMSTsImpStkMain where ImpStkMainCode=@p0 and ImpMainType=1 and MakingPersonNo='admin'", n))
        Assert.Contains("MainKey=" & k, d.Url)
        Assert.Equal(n, d.Value("txtImpStkMainCode"))
    End Sub

    <Fact>
    Public Sub OutSaleIsSavedAsJob5AndLockedOnceChecked()
        Dim n = "OS" & New Random().Next(100000, 999999), d = PageDriver.Login()
        d.Open("WMSOutSaleRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtOutSaleNote", n, "txtCustomerToCode", "T1"))
        ' OPType 5 and IsPayFlag 1 are not posted; the page has to set them on a new sale.
        Dim k = CInt(PageDriver.Scalar("select OutSaleID from WMSOPOutSale where OutSaleNote=@p0 and OPType=5 and IsPayFlag=1 and CustomerToCode='T1'", n))
        Assert.Contains("MainKey=" & k, d.Url)
        ' An unchecked sale renders with no disabled controls. After CheckFlag is set directly,
        ' the page must render them disabled.
        Assert.DoesNotContain("disabled", d.Html)
        PageDriver.Scalar("update WMSOPOutSale set CheckFlag=1 where OutSaleID=@p0", k)
        d.Open("WMSOutSaleRec.aspx?MainKey=" & k)
        Assert.Contains("disabled", d.Html)
    End Sub

    <Fact>
    Public Sub OutSaleEditedKeepsItsPayFlag()
        Dim n = "OP" & New Random().Next(100000, 999999), d = PageDriver.Login()
        ' The row is created directly with IsPayFlag 0, unlike the 1 a new sale saved through the
        ' page gets.
        Dim k = CInt(PageDriver.Scalar("insert into WMSOPOutSale (OutSaleNote, OPType, IsPayFlag) values (@p0, 5, 0) returning OutSaleID", n))
        d.Open("WMSOutSaleRec.aspx?MainKey=" & k)
        Assert.Equal("0", d.Value("ctIsPayFlag"))
        d.Post("BtnSave", PageDriver.Fields("txtOutSaleNote", n & "b"))
        ' Saving an edited note must leave the stored 0 alone rather than resetting it to 1.
        Assert.Equal(0, CInt(PageDriver.Scalar("select IsPayFlag from WMSOPOutSale where OutSaleID=@p0 and OutSaleNote=@p1", k, n & "b")))
    End Sub

    <Fact>
    Public Sub PreOrderLineTotalsPiecesAndAmount()
        Dim n = "PI" & New Random().Next(100000, 999999), d = PageDriver.Login()
        ' MyID is expected to land in ExpressID, and OrderBillID is passed straight through.
        d.Open("DRPOutPreItemRec.aspx?MyID=9&OrderBillID=8")
        d.Post("BtnSave", PageDriver.Fields("txtOutPreItemNote", n, "nmOutPrePackageQty", "3", "nmOutPreQtyPerPackage", "4", "nmOutPreItemPri", "2.5"))
        ' Pieces are 3 packages × 4 per package = 12, and the amount is 12 × 2.5 = 30.
        Assert.Equal(30D, CDec(PageDriver.Scalar("select OutPreItemAmount from WMSOutPreItem where OutPreItemNote=@p0 and OutPreItemQty=12 and ExpressID=9 and OrderBillID=8", n)))
    End Sub

    <Fact>
    Public Sub InItemSplitMovesPiecesWeightAndAmountToANewLine()
        Dim n = "SP" & New Random().Next(100000, 999999), d = PageDriver.Login()
        ' The line starts at 10 pieces, weight 20, price 2 and amount 20.
        Dim k = CInt(PageDriver.Scalar("insert into WMSInItem (InMainID, InItemNote, InItemQty, InItemWeight, InItemPri, InItemAmount) values (5, @p0, 10, 20, 2, 20) returning InItemID", n))
        d.Open("WMSInItemSepRec.aspx?MainKey=" & k)
        Assert.Equal("10", d.Value("nmInItemQty"))
        ' Splitting off 4 pieces should leave the original line at 6 pieces, weight 12 (20 × 6 /
        ' 10) and amount 12. The new line under the same receipt and note should get 4 pieces,
        ' weight 8 and amount 8.
        d.Post("BtnSave", PageDriver.Fields("nmInItemQty", "4"))
        Assert.Equal(12D, CDec(PageDriver.Scalar("select InItemWeight from WMSInItem where InItemID=@p0 and InItemQty=6 and InItemAmount=12", k)))
        Assert.Equal(8D, CDec(PageDriver.Scalar("select InItemAmount from WMSInItem where InItemNote=@p0 and InMainID=5 and InItemQty=4 and InItemWeight=8", n)))
        d.Open("WMSInItemSepRec.aspx?MainKey=" & k)
        ' This moves the whole remaining 6 pieces. Still exactly two rows must carry the note, so
        ' no third line is added.
        d.Post("BtnSave", PageDriver.Fields("nmInItemQty", "6"))
        Assert.Equal(2, CInt(PageDriver.Scalar("select count(*) from WMSInItem where InItemNote=@p0", n)))
    End Sub
End Class
