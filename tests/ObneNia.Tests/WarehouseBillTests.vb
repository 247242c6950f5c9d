' Warehouse receipts and issues, warehouse bills and their fees, the stock analysis.
Public Class WarehouseBillTests
    Private Shared ReadOnly Rnd As New Random()
    ''' <summary>
    ''' Appends a random number from 100000 to 999999 to the prefix, so K("G") gives something like
    ''' "G482913". Keys come out different on each run, so rows left in the database by earlier runs
    ''' are not matched. The keys are random rather than guaranteed unique.
    ''' </summary>
    Private Shared Function K(ByVal s As String) As String
        Return s & Rnd.Next(100000, 999999)
    End Function
    ''' <summary>
    ''' Runs a scalar query and converts the result with CInt. Tests use it for counts, for ids from
    ''' a returning clause and for integer columns. If the scalar comes back as Nothing, CInt turns
    ''' it into 0.
    ''' </summary>
    Private Shared Function Id(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function
    ''' <summary>
    ''' Like Id, but it turns a Nothing result into "" before CStr. A missing text value therefore
    ''' compares as an empty string rather than failing.
    ''' </summary>
    Private Shared Function Str(ByVal sql As String, ParamArray args() As Object) As String
        Return CStr(If(PageDriver.Scalar(sql, args), ""))
    End Function
    ''' <summary>
    ''' Reads the number after MainKey= in the driver's current URL. Tests call it right after a
    ''' save and rely on the saved page's URL carrying the new record's key. If the URL has no
    ''' MainKey, the group value is empty and CInt throws.
    ''' </summary>
    Private Shared Function KeyOf(ByVal d As PageDriver) As Integer
        Return CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
    End Function

    ''' <summary>Goods, a warehouse and a customer of the test's own: (material, warehouse, customer).</summary>
    Private Shared Function MakeGoods() As String()
        ' Each call makes fresh material, warehouse and object keys and inserts one row for each.
        ' A row's name is its key behind a one-character prefix, so tests can search a page for
        ' the name. The returned order is fixed: index 0 is the material, 1 the warehouse, 2 the
        ' customer.
        Dim g = K("G"), w = K("W"), c = K("C")
        PageDriver.Scalar("insert into MTMaterial (MaterialNo, MaterialNameC) values (@p0, @p1)", g, "货" & g)
        PageDriver.Scalar("insert into MTWareHouse (WareHouseNo, WareHouseNameC) values (@p0, @p1)", w, "仓" & w)
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values (@p0, @p1)", c, "客" & c)
        Return {g, w, c}
    End Function

    ''' <summary>The cells of the list row whose first cell, its key, is strText.</summary>
    Private Shared Function RowOf(ByVal html As String, ByVal strText As String) As List(Of String)
        ' Matches each tr lazily with Singleline, so a row may span lines. Its td cells are
        ' HTML-decoded before the first cell is compared. With no matching row, an empty list
        ' comes back, so a later index or array comparison fails the test instead of throwing
        ' here.
        For Each m As Match In Regex.Matches(html, "<tr>(.*?)</tr>", RegexOptions.Singleline)
            Dim cells = Regex.Matches(m.Groups(1).Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).Cast(Of Match)().Select(Function(c) WebUtility.HtmlDecode(c.Groups(1).Value)).ToList()
            If cells.FirstOrDefault() = strText Then Return cells
        Next
        Return New List(Of String)
    End Function

    ''' <summary>A workbook's first sheet, row by row.</summary>
    Private Shared Function Sheet(ByVal bytes As Byte()) As List(Of String)
        ' Reads the bytes as an HSSF (.xls) workbook and walks rows 0 to LastRowNum inclusive. A
        ' row that GetRow returns as Nothing becomes "", so row positions keep their index. Each
        ' other row's cell texts are joined with "|".
        Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook(New IO.MemoryStream(bytes))
        Dim sh = wb.GetSheetAt(0), rows As New List(Of String)
        For r = 0 To sh.LastRowNum
            Dim row = sh.GetRow(r)
            rows.Add(If(row Is Nothing, "", String.Join("|", row.Cells.Select(Function(c) c.ToString()))))
        Next
        Return rows
    End Function

    ''' <summary>
    ''' OBLID and HBLID given in the query string must be stored as OrderBillID and HBillID. Later
    ''' saves from a link without them must keep them. Confirming the receipt must make its page
    ''' render disabled controls.
    ''' </summary>
    <Fact>
    Public Sub ReceiptIsSavedReopenedAndLockedOnceConfirmed()
        Dim a = MakeGoods(), code = K("IN"), d = PageDriver.Login()
        d.Open("WMSInMainRec.aspx?OBLID=7&HBLID=9")
        ' A new receipt takes the logged-in user as its in-person.
        Assert.Equal("admin", d.Value("mtInPersonNo"))
        d.Post("BtnSave", PageDriver.Fields("mtInCustomerNo", a(2), "mtWareHouseNo", a(1), "txtInMainCode", code, "nmInMainQty", "12", "ctConfirmFlag", "0"))
        Dim m = KeyOf(d)
        ' The single query checks code, customer, warehouse, quantity and both bill ids on one
        ' row, so a save that dropped any field would find no row.
        Assert.Equal(m, Id("select InMainID from WMSInMain where InMainCode=@p0 and InCustomerNo=@p1 and WareHouseNo=@p2 and InMainQty=12 and OrderBillID=7 and HBillID=9", code, a(2), a(1)))
        Assert.Equal(a(1), d.Value("mtWareHouseNo"))
        ' Until confirmed, nothing on the page is disabled.
        Assert.DoesNotContain("disabled", d.Html)
        ' saved from a link without the bills, it keeps them
        d.Open("WMSInMainRec.aspx?MainKey=" & m)
        ' Only the confirm flag is posted here. The stored bill ids 7 and 9 must survive this
        ' save, as checked at the end.
        d.Post("BtnSave", PageDriver.Fields("ctConfirmFlag", "1"))
        d.Open("WMSInMainRec.aspx?MainKey=" & m)
        Assert.Equal(code, d.Value("txtInMainCode"))
        Assert.Contains("disabled", d.Html)
        Assert.Equal(7, Id("select OrderBillID from WMSInMain where InMainID=@p0 and HBillID=9", m))
    End Sub

    ''' <summary>
    ''' Saving with an unchanged code keeps the receipt's lines. Saving with a new code deletes
    ''' them.
    ''' </summary>
    <Fact>
    Public Sub ReceiptWhoseCodeChangesLosesItsLines()
        Dim a = MakeGoods(), code = K("IN"), d = PageDriver.Login()
        d.Open("WMSInMainRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtInCustomerNo", a(2), "mtWareHouseNo", a(1), "txtInMainCode", code))
        Dim m = KeyOf(d)
        ' The line is inserted straight into the table, so only the save behaviour is under test.
        PageDriver.Scalar("insert into WMSInItem (InMainID, InItemCargoNo, InItemQty) values (@p0, @p1, 5)", m, a(0))
        d.Post("BtnSave", PageDriver.Fields("txtInMainNote", "same code"))
        ' A save that changes only the note leaves the one line in place.
        Assert.Equal(1, Id("select count(*) from WMSInItem where InMainID=@p0 and InItemCargoNo=@p1", m, a(0)))
        d.Post("BtnSave", PageDriver.Fields("txtInMainCode", code & "X"))
        Assert.Equal(0, Id("select count(*) from WMSInItem where InMainID=@p0 and InItemCargoNo=@p1", m, a(0)))
    End Sub
    ''' <summary>
    ''' Walks an issue through its stages: a pre-issue is created, stock is allocated from a
    ''' confirmed receipt line, the pre-issue is confirmed, and an issue is saved. It then checks
    ''' when the issue and pre-issue pages lock.
    ''' </summary>
    <Fact>
    Public Sub IssueIsPreparedAllocatedConfirmedAndIssued()
        Dim a = MakeGoods(), code = K("PO"), d = PageDriver.Login()
        ' A confirmed receipt with one confirmed line of 10, packed 3 per package, is the stock
        ' the allocation page draws from.
        Dim m = Id("insert into WMSInMain (InCustomerNo, WareHouseNo, ConfirmFlag) values (@p0, @p1, 1) returning InMainID", a(2), a(1))
        Dim i = Id("insert into WMSInItem (InMainID, InItemCargoNo, InItemQty, InQtyPerPackage, ConfirmFlag) values (@p0, @p1, 10, 3, 1) returning InItemID", m, a(0))
        d.Open("WMSOutPreMainRec.aspx?OrderType=1")
        ' A new pre-issue page fills in an order number starting with CK.
        Assert.StartsWith("CK", d.Value("txtOutPreMainOrder"))
        d.Post("BtnSave", PageDriver.Fields("mtPreOutCustomerNo", a(2), "mtOutWareHouseNo", a(1), "txtOutPreMainCode", code))
        Dim p = KeyOf(d)
        ' OrderType=1 from the URL becomes OutPreMainType 1, and the row gets WMSInnerType 10.
        Assert.Equal(p, Id("select OutPreMainID from WMSOutPreMain where OutPreMainCode=@p0 and PreOutCustomerNo=@p1 and OutPreMainType=1 and WMSInnerType=10", code, a(2)))
        d.Open($"WMSPoPartAdd.aspx?InItemID={i}&OutPreMainID={p}")
        ' The allocation page offers the line's full 10 as the default count.
        Assert.Equal("10", d.Value("nmPCS"))
        ' Asking for 11 of the 10 available is refused, so no pre-issue line is written.
        d.Post("BtnSave", PageDriver.Fields("nmPCS", "11"))
        Assert.Equal(0, Id("select count(*) from WMSOutPreItem where OutPreMainID=@p0", p))
        ' Allocating 4 at 3 per package gives 4/3 = 1.33 packages. The check expects
        ' OutPrePackageQty 2, so part packages count as whole.
        d.Post("BtnSave", PageDriver.Fields("nmPCS", "4"))
        Assert.Equal(2, Id("select OutPrePackageQty from WMSOutPreItem where OutPreMainID=@p0 and OutPreItemCargoNo=@p1 and OutPreItemQty=4", p, a(0)))
        d.Open("WMSOutPreMainConRec.aspx?MainKey=" & p)
        Assert.Equal(code, d.Value("txtOutPreMainCode"))
        d.Post("BtnSave", PageDriver.Fields("ctPreConfirmFlag", "1"))
        Assert.Equal(1, Id("select PreConfirmFlag from WMSOutPreMain where OutPreMainID=@p0", p))
        d.Open("WMSOutMainRec.aspx?OrderType=1")
        ' On the issue page the pre-issue field names are used: the customer lands in
        ' OutCustomerNo and ctPreConfirmFlag in ConfirmFlag.
        d.Post("BtnSave", PageDriver.Fields("mtPreOutCustomerNo", a(2), "mtOutWareHouseNo", a(1), "txtOutMainCode", code, "ctPreConfirmFlag", "1"))
        Dim o = KeyOf(d)
        Assert.Equal(o, Id("select OutMainID from WMSOutMain where OutMainCode=@p0 and OutCustomerNo=@p1 and WareHouseNo=@p2 and ConfirmFlag=1", code, a(2), a(1)))
        Assert.Equal(code, d.Value("txtOutMainCode"))
        ' Confirmed on save, the issue page comes back disabled.
        Assert.Contains("disabled", d.Html)
        ' an issue not confirmed stays open to edit
        PageDriver.Scalar("update WMSOutMain set ConfirmFlag=0 where OutMainID=@p0", o)
        Assert.DoesNotContain("disabled", d.Open("WMSOutMainRec.aspx?MainKey=" & o))
        ' the pre-issue an issue was made of is no longer edited
        Assert.DoesNotContain("disabled", d.Open("WMSOutPreMainRec.aspx?MainKey=" & p))
        ' Tying the pre-issue to an issue through OutMainID locks its page, even though the
        ' pre-issue itself was never changed.
        PageDriver.Scalar("update WMSOutPreMain set OutMainID=@p0 where OutPreMainID=@p1", o, p)
        Assert.Contains("disabled", d.Open("WMSOutPreMainRec.aspx?MainKey=" & p))
    End Sub

    ''' <summary>
    ''' Both the pre-issue edit page and its confirm page must save the picker field. Each pass
    ''' posts its own page name as the value, so the second check cannot pass on the first page's
    ''' saved value.
    ''' </summary>
    <Fact>
    Public Sub PreIssueKeepsThePickerEntered()
        Dim p = Id("insert into WMSOutPreMain (OutPreMainCode) values (@p0) returning OutPreMainID", K("PK")), d = PageDriver.Login()
        For Each pg In {"WMSOutPreMainRec", "WMSOutPreMainConRec"}
            d.Open(pg & ".aspx?MainKey=" & p)
            d.Post("BtnSave", PageDriver.Fields("mtPickingPerson", pg))
            Assert.Equal(pg, Str("select PickingPerson from WMSOutPreMain where OutPreMainID=@p0", p))
        Next
    End Sub

    <Fact>
    Public Sub ScannedPreIssueShowsItsGoods()
        ' The scan page is opened by a driver that never logs in. The bar code is the first seven
        ' characters of the key: "B" and six digits.
        Dim a = MakeGoods(), bar = K("B").Substring(0, 7), d As New PageDriver()
        Dim p = Id("insert into WMSOutPreMain (OutPreBarCode, PreOutCustomerNo, OutPreMainCode) values (@p0, @p1, 'SC1') returning OutPreMainID", bar, a(2))
        PageDriver.Scalar("insert into WMSOutPreItem (OutPreMainID, OutPreItemCargoNo, OutPreItemQty) values (@p0, @p1, 6)", p, a(0))
        d.Open("WMSOpOutPreMainRec.aspx")
        ' Before a bar code is entered, the pre-issue's goods are not on the page.
        Assert.DoesNotContain("货" & a(0), d.Html)
        ' An empty button name posts the bar code without pressing Save. The page must look up the
        ' pre-issue by OutPreBarCode and show its customer and line.
        d.Post("", PageDriver.Fields("txtBarCode", bar))
        Assert.Equal(a(2), d.Value("mtPreOutCustomerNo"))
        Assert.Contains("货" & a(0), d.Html)
    End Sub
    ''' <summary>
    ''' Each page entry is "page:inner type". After a save, the bill must carry that OBLInnerType,
    ''' for example 250 for WMSOBLRecOut. It must also get a BL code and a TK trucking order for the
    ''' customer, and reopen with the note and stock company shown.
    ''' </summary>
    <Fact>
    Public Sub WarehouseBillInOutAndProcessPagesReadBackTheirBillAndMakeItsTruckingOrder()
        Dim a = MakeGoods(), d = PageDriver.Login()
        For Each pg In {"WMSOBLRecIn:200", "WMSOBLRecOut:250", "WMSOBLRecPrc:260"}
            Dim note = K("N"), f = pg.Split(":"c)
            d.Open(f(0) & ".aspx")
            d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", a(2), "mtStockCompanyNo", a(1), "txtMBLNote", note))
            Dim o = KeyOf(d)
            ' Customer and stock company are held in their own rows linked from the bill, so the
            ' check joins through both.
            Assert.Equal(o, Id("select b.OrderBillID from SvcOrderBill b join SvcOrderCustomer c on c.OrderCustomerID=b.OrderCustomerID " &
                "join SvcOrderStock s on s.OrderStockID=b.OrderStockID where b.MBLNote=@p0 and b.OBLInnerType=@p1 and c.CustomerNo=@p2 and s.StockCompanyNo=@p3",
                note, CInt(f(1)), a(2), a(1)))
            Assert.StartsWith("BL", Str("select OrderBillCode from SvcOrderBill where OrderBillID=@p0", o))
            Assert.StartsWith("TK", Str("select TruckBillCode from SvcTruckBill where OrderBillID=@p0 and TrkCustomerNo=@p1", o, a(2)))
            d.Open(f(0) & ".aspx?MainKey=" & o)
            Assert.Equal(note, d.Value("txtMBLNote"))
            Assert.Equal(a(1), d.Value("mtStockCompanyNo"))
        Next
    End Sub

    <Fact>
    Public Sub WarehouseOutBillKeepsTheQuantitiesAndDepartmentEntered()
        Dim a = MakeGoods(), dep = K("DP"), d = PageDriver.Login()
        ' The department key is used as both its number and its name.
        PageDriver.Scalar("insert into MTDepartment (DepartmentNo, DepartmentNameC) values (@p0, @p0)", dep)
        d.Open("WMSOBLRecOut.aspx")
        ' The out page must store the quantity, weight and department it is given and show them
        ' again when reopened.
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", a(2), "mtStockCompanyNo", a(1), "mtDepartmentNo", dep, "nmQuantityCount", "5", "nmSubQtyWeightCount", "2.5"))
        d.Open("WMSOBLRecOut.aspx?MainKey=" & KeyOf(d))
        Assert.Equal("5", d.Value("nmQuantityCount"))
        Assert.Equal("2.5", d.Value("nmSubQtyWeightCount"))
        Assert.Equal(dep, d.Value("mtDepartmentNo"))
    End Sub

    ''' <summary>
    ''' Saving the in page stores the truck driver. A save whose cut-off date falls before its stock
    ''' date changes nothing. The handheld page shows the bill's warehouse and customer.
    ''' </summary>
    <Fact>
    Public Sub WarehouseInBillKeepsItsTruckAndShowsOnTheHandheld()
        Dim a = MakeGoods(), drv = K("D"), d = PageDriver.Login()
        d.Open("WMSOBLRecIn.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", a(2), "mtStockCompanyNo", a(1), "txtTruckDriverName", drv, "nmNewWtCount", "5"))
        Dim o = KeyOf(d)
        d.Open("WMSOBLRecIn.aspx?MainKey=" & o)
        Assert.Equal(drv, d.Value("txtTruckDriverName"))
        Assert.Equal("5", d.Value("nmNewWtCount"))
        ' a cut-off before the stock date is refused
        d.Post("BtnSave", PageDriver.Fields("dtStockDate", "2030-01-02", "dtStockCutDate", "2030-01-01", "txtTruckDriverName", "X"))
        Assert.Equal(drv, Str("select t.TruckDriverName from SvcOrderBill b join SvcOrderTruck t on t.OrderTruckID=b.OrderTruckID where b.OrderBillID=@p0", o))
        ' A second driver that never logs in opens the handheld page.
        Dim h As New PageDriver()
        h.Open("HD_WMS_OBLInRec.aspx?MainKey=" & o)
        Assert.Equal(a(1), h.Value("mtWareHouseNo"))
        Assert.Equal(a(2), h.Value("mtCustomerNo"))
    End Sub

    <Fact>
    Public Sub WarehouseInBillKeepsTheQuantitiesEntered()
        Dim a = MakeGoods(), d = PageDriver.Login()
        d.Open("WMSOBLRecIn.aspx")
        ' The quantity and volume entered must be shown again when the bill is reopened.
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", a(2), "mtStockCompanyNo", a(1), "nmQuantityCount", "6", "nmSubQtyVolumnCount", "1.5"))
        d.Open("WMSOBLRecIn.aspx?MainKey=" & KeyOf(d))
        Assert.Equal("6", d.Value("nmQuantityCount"))
        Assert.Equal("1.5", d.Value("nmSubQtyVolumnCount"))
    End Sub

    ''' <summary>
    ''' The trucking order made with a bill shows the bill's quantity until it is saved with a
    ''' quantity of its own.
    ''' </summary>
    <Fact>
    Public Sub TruckingOrderOfABillShowsTheBillsQuantitiesUntilItHasItsOwn()
        Dim a = MakeGoods(), d = PageDriver.Login()
        d.Open("WMSOBLRecPrc.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", a(2), "mtStockCompanyNo", a(1)))
        Dim o = KeyOf(d)
        ' Setting the bill's quantity row to 7 directly gives the trucking page a value it can
        ' only have taken from the bill.
        PageDriver.Scalar("update SvcOrderQuantity set QuantityCount=7 where OrderQuantityID=(select OrderQuantityID from SvcOrderBill where OrderBillID=@p0)", o)
        Dim t = Id("select TruckBillID from SvcTruckBill where OrderBillID=@p0", o)
        d.Open($"WMSSubTruckBillRec.aspx?MainKey={t}&OrderBillID={o}")
        Assert.Equal("7", d.Value("nmTrkQtyCount"))
        ' Saving 3 on the trucking page must write TrkQtyCount 3. Reopening then shows 3, not the
        ' bill's 7.
        d.Post("BtnSave", PageDriver.Fields("nmTrkQtyCount", "3", "txtTruckCode", "沪A1"))
        Assert.Equal(3, Id("select TrkQtyCount from SvcTruckBill where TruckBillID=@p0 and TruckCode='沪A1'", t))
        d.Open($"WMSSubTruckBillRec.aspx?MainKey={t}&OrderBillID={o}")
        Assert.Equal("3", d.Value("nmTrkQtyCount"))
    End Sub

    <Fact>
    Public Sub ProcessBillKeepsTheQuantitiesEntered()
        Dim a = MakeGoods(), d = PageDriver.Login()
        d.Open("WMSOBLRecPrc.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", a(2), "mtStockCompanyNo", a(1), "nmQuantityCount", "4", "nmWeightCount", "8.5"))
        Dim o = KeyOf(d)
        ' The process bill's quantity of 4 is copied into its trucking order when the bill is
        ' saved.
        Assert.Equal(4, Id("select TrkQtyCount from SvcTruckBill where OrderBillID=@p0", o))
        d.Open("WMSOBLRecPrc.aspx?MainKey=" & o)
        Assert.Equal("8.5", d.Value("nmWeightCount"))
    End Sub
    ''' <summary>
    ''' A voyage of 201 characters makes the save fail with the page's error text. A new page
    ''' defaults the maker to the user and the date to today. A valid save creates a house bill
    ''' linked both ways to the order bill.
    ''' </summary>
    <Fact>
    Public Sub WarehouseBusinessBillIsSavedWithItsHouseBillAndReopened()
        Dim a = MakeGoods(), bl = K("HB"), d = PageDriver.Login()
        d.Open("WMSOBLBizRec.aspx")
        ' The posted form has only the long voyage, so the error comes from that field alone.
        d.Post("BtnSave", PageDriver.Fields("txtVoyage", New String("V"c, 201)))
        Assert.Contains("Save Data Error!", d.Html)
        d.Open("WMSOBLBizRec.aspx")
        Assert.Equal("admin", d.Value("mtMakingPersonNo"))
        ' The default date is compared in yyyy-MM-dd form, the form the page must show.
        Assert.Equal(Date.Today.ToString("yyyy-MM-dd"), d.Value("dtMakingDate"))
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", a(2), "mtStockCompanyNo", a(1), "txtBLCode", bl, "txtCargoName", "货" & a(0), "nmQuantityCount", "5"))
        Dim o = KeyOf(d)
        Assert.Equal(Date.Today, CDate(PageDriver.Scalar("select MakingDate from SvcOrderBill where OrderBillID=@p0", o)).Date)
        Dim h = Id("select HBillID from SvcHBill where BLCode=@p0 and OrderBillID=@p1", bl, o)
        ' The order bill points back to the same house bill that names it in OrderBillID.
        Assert.Equal(h, Id("select HBillID from SvcOrderBill where OrderBillID=@p0", o))
        d.Open("WMSOBLBizRec.aspx?MainKey=" & o)
        Assert.Equal(bl, d.Value("txtBLCode"))
        Assert.Equal("货" & a(0), d.Value("txtCargoName"))
        Assert.Equal("5", d.Value("nmQuantityCount"))
        Assert.Equal(a(2), d.Value("mtCustomerNo"))
    End Sub

    ''' <summary>
    ''' A fee page opened from an order defaults the fee object to the order's customer. CDType sets
    ''' the credit/debit type. The saved fee stays editable until the order's LockFeeFlag is set.
    ''' </summary>
    <Fact>
    Public Sub OrderFeeTakesTheOrdersCustomerIsSavedAndLockedWithTheOrdersFees()
        Dim a = MakeGoods(), d = PageDriver.Login()
        d.Open("WMSOBLRecIn.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", a(2), "mtStockCompanyNo", a(1)))
        Dim o = KeyOf(d), note = K("F")
        d.Open($"WMSOrderSubFee.aspx?OrderBillID={o}&CDType=1&AccType=0")
        Assert.Equal(a(2), d.Value("mtFeeObjectNo"))
        Assert.Equal("1", d.Value("ctCreditDebitType"))
        ' Unit 2 at price 3.5 would be 7. The amount is posted as 7 explicitly, and the check
        ' matches FeeAmount 7.
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "CC", "nmUnit", "2", "nmUnitPrice", "3.5", "nmFeeAmount", "7", "txtFeeNote", note))
        Dim f = Id("select OrderFeeID from SvcOrderFee where OrderBillID=@p0 and FeeObjectNo=@p1 and FeeTypeNo='CC' and FeeAmount=7 and CreditDebitType=1 and FeeNote=@p2", o, a(2), note)
        d.Open("WMSOrderSubFee.aspx?MainKey=" & f)
        Assert.Equal("7", d.Value("nmFeeAmount"))
        Assert.DoesNotContain("disabled", d.Html)
        ' Only the order's flag changes here, yet reopening the fee page now renders it disabled.
        PageDriver.Scalar("update SvcOrderBill set LockFeeFlag=1 where OrderBillID=@p0", o)
        Assert.Contains("disabled", d.Open("WMSOrderSubFee.aspx?MainKey=" & f))
    End Sub

    ''' <summary>
    ''' Material-use grid rows are saved only when they have both a material and a count above zero.
    ''' The URL's InnerType, MainID and InItemID go into MTInnerType, MTMainID and MTSubID.
    ''' </summary>
    <Fact>
    Public Sub MaterialUsedOnAJobIsSavedForRowsWithMaterialAndCount()
        ' The job id is a bare random number, so counts by MTMainID see only this test's rows.
        Dim a = MakeGoods(), job = Rnd.Next(100000, 999999), d = PageDriver.Login()
        d.Open($"WMSQuickMaterial.aspx?InnerType=2&MainID={job}&InItemID=9")
        ' Field names read grid$row_column. Row 0 is complete. Row 1 has a material but count 0,
        ' and row 2 has a count but no material. So exactly one row may be stored, with UseCount 2
        ' and UseFee 6 from columns 3 and 5.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_1", a(0), "CtlGridEdit1$0_3", "2", "CtlGridEdit1$0_4", "3", "CtlGridEdit1$0_5", "6",
                                           "CtlGridEdit1$1_1", a(0), "CtlGridEdit1$1_3", "0", "CtlGridEdit1$2_3", "4"))
        Assert.Equal(1, Id("select count(*) from WMSUseMaterial where MTMainID=@p0", job))
        Assert.Equal(1, Id("select count(*) from WMSUseMaterial where MTMainID=@p0 and MTInnerType=2 and MTSubID=9 and MaterialNo=@p1 and UseCount=2 and UseFee=6 and MakingPersonNo='admin'", job, a(0)))
    End Sub
    ''' <summary>
    ''' The analysis counts only confirmed bills. The unconfirmed issue of 100 would otherwise push
    ''' stock negative.
    ''' </summary>
    <Fact>
    Public Sub StockAnalysesShowEachDaysInOutAndStockOfConfirmedBills()
        Dim a = MakeGoods(), d = PageDriver.Login()
        d.Open("WMSInMainRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtInCustomerNo", a(2), "mtWareHouseNo", a(1), "dtInMainDate", "2031-03-02", "ctConfirmFlag", "1"))
        Dim m = KeyOf(d)
        ' The receipt line holds 10 units in 2 packages. The earlier receipt of 5 makes the stock
        ' held before the range.
        Dim i = Id("insert into WMSInItem (InMainID, InItemCargoNo, InItemQty, InPackageQty) values (@p0, @p1, 10, 2) returning InItemID", m, a(0))
        Dim old = Id("insert into WMSInMain (InCustomerNo, WareHouseNo, InMainDate, ConfirmFlag) values (@p0, @p1, '2031-02-20', 1) returning InMainID", a(2), a(1))
        PageDriver.Scalar("insert into WMSInItem (InMainID, InItemCargoNo, InItemQty) values (@p0, @p1, 5)", old, a(0))
        ' Issue lines reference stock through a pallet detail row. This one ties them to the
        ' receipt line without any pallet.
        Dim pd = Id("insert into WMSPalletDtl (PalletID, InItemID, PalletInCount) values (0, @p0, 10) returning PalletDtlID", i)
        For Each c In {"1", "0"}
            d.Open("WMSOutMainRec.aspx")
            d.Post("BtnSave", PageDriver.Fields("mtPreOutCustomerNo", a(2), "mtOutWareHouseNo", a(1), "dtOutMainDate", "2031-03-03", "ctPreConfirmFlag", c))
            PageDriver.Scalar("insert into WMSOutItem (OutMainID, PalletDtlID, OutItemCargoNo, OutItemQty) values (@p0, @p1, @p2, @p3)", KeyOf(d), pd, a(0), If(c = "1", 4, 100))
        Next
        d.Open("WMSAnalysisHisMat.aspx?QtyType=0")
        ' ctInItemStatus -1 is sent as the status filter along with the four-day range and the
        ' customer.
        d.Post("", PageDriver.Fields("dtDateFrom", "2031-03-01", "dtDateTo", "2031-03-04", "mtCustomerNo", a(2), "ctInItemStatus", "-1"))
        ' goods, name, customer, warehouse, in, out, average in, out, stock, stock before; then in, out, stock a day
        Assert.Equal({a(0), "货" & a(0), a(2), a(1), "10", "4", "2.5", "1", "10.5", "5", "0", "0", "5", "10", "0", "15", "0", "4", "11", "0", "0", "11"}, RowOf(d.Html, a(0)).ToArray())
        Assert.Contains("2031-03-02", d.Html)
        d.Open("WMSAnalysisHisMat.aspx?QtyType=3")
        d.Post("", PageDriver.Fields("dtDateFrom", "2031-03-01", "dtDateTo", "2031-03-02", "mtCustomerNo", a(2), "ctInItemStatus", "-1"))
        ' QtyType=3 reports packages: the receipt day's in column shows the line's 2 packages, not
        ' its 10 units.
        Assert.Equal("2", RowOf(d.Html, a(0))(4))
        d.Open("WMSAnalysisHisInItem.aspx")
        d.Post("", PageDriver.Fields("dtDateFrom", "2031-03-03", "dtDateTo", "2031-03-03", "mtCustomerNo", a(2)))
        ' Over the issue day alone, the receipt line shows 10 in, 0, 4 out and 6 left. The
        ' unconfirmed 100 is not counted.
        Assert.Equal({CStr(i), "", "2031-03-02", a(0), "货" & a(0), a(2), a(1), "10", "0", "4", "6"}, RowOf(d.Html, CStr(i)).ToArray())
    End Sub

    ''' <summary>
    ''' Each EDIType lays out the same pre-issue line in its own sheet. Each layout is checked by
    ''' one row containing the flow number, goods, lot, customer or counts 6 and 2 that it must
    ''' hold.
    ''' </summary>
    <Fact>
    Public Sub CheckSheetsOfAPreIssueHoldItsGoods()
        Dim a = MakeGoods(), flow = K("F")
        Dim p = Id("insert into WMSOutPreMain (OutPreMainFlowNo, PreOutCustomerNo) values (@p0, @p1) returning OutPreMainID", flow, a(2))
        PageDriver.Scalar("insert into WMSOutPreItem (OutPreMainID, OutPreItemCargoNo, OutPreItemQty, OutPrePackageQty, OutPreItemMatch1No) values (@p0, @p1, 6, 2, 'LOT1')", p, a(0))
        Dim d = PageDriver.Login()
        Assert.Contains($"{flow}|{a(0)}|货{a(0)}|||6|2|0", Sheet(d.Download($"WMSExcelCheckNote.aspx?MainKey={p}&EDIType=11")))
        Assert.Contains($"{a(0)}|货{a(0)}|LOT1||6|2", Sheet(d.Download($"WMSExcelCheckNote.aspx?MainKey={p}&EDIType=13")))
        Assert.Contains($"{flow}|{a(2)}||{a(0)}|6", Sheet(d.Download($"WMSExcelCheckNote.aspx?MainKey={p}&EDIType=10")))
        Assert.Contains($"{a(0)}|货{a(0)}|6||", Sheet(d.Download($"WMSExcelCheckNote.aspx?MainKey={p}&EDIType=1")))
    End Sub

    ''' <summary>
    ''' The statement workbook lists every fee on the check note, with its receipt code when it has
    ''' one. EDIType=10 lists only fees tied to a receipt, with the receipt's date.
    ''' </summary>
    <Fact>
    Public Sub StatementExportsHoldItsFeesAndItsStorageFees()
        Dim a = MakeGoods(), code = K("ST")
        Dim m = Id("insert into WMSInMain (InMainCode, InMainDate) values (@p0, '2031-04-05') returning InMainID", code)
        Dim n = Id("insert into SvcCheckNote (CheckNoteCode) values (@p0) returning CheckNoteID", code)
        ' Each entry is fee type, receipt id and amount. DOC has receipt id 0, so it belongs to no
        ' receipt.
        For Each f In {New Object() {"CCF", m, 30}, New Object() {"DOC", 0, 8}}
            ' Price 3 and unit 10 are stored on both accounts while the totals are 30 and 8. The
            ' rows show the stored total, not a product.
            Dim acc = Id("insert into SvcAccount (FeeObjectNo, FeeTypeNo, CreditDebitType, CurrencyType, UnitPrice, Unit, TotalFeeAmount) values (@p0, @p1, 1, 0, 3, 10, @p2) returning AccountID", a(2), f(0), f(2))
            PageDriver.Scalar("insert into SvcOrderFee (AccountID, InMainID, FeeTypeNo, FeeAmount) values (@p0, @p1, @p2, @p3)", acc, f(1), f(0), f(2))
            PageDriver.Scalar("insert into SvcCheckNoteDetail (CheckNoteID, AccountID) values (@p0, @p1)", n, acc)
        Next
        Dim d = PageDriver.Login()
        Dim all = Sheet(d.Download("WMSExcelDownInvo.aspx?MainKey=" & n))
        ' Three rows are expected: two fee rows and one more row.
        Assert.Equal(3, all.Count)
        Assert.Contains($"{code}|{a(2)}|CCF|1|0|3|10|30", all)
        ' The DOC row starts with an empty code because its fee has no receipt.
        Assert.Contains($"|{a(2)}|DOC|1|0|3|10|8", all)
        Dim stock = Sheet(d.Download($"WMSExcelDownInvo.aspx?MainKey={n}&EDIType=10"))
        ' The storage sheet is the header row plus only the CCF fee with its receipt's code and
        ' date. DOC is left out.
        Assert.Equal({"单号|日期|费用名称|单价|数量|金额", $"{code}|2031-04-05|CCF|3|10|30"}, stock.ToArray())
    End Sub
    ''' <summary>
    ''' Each save puts part of a received line on a new pallet. The grid's remaining count drops
    ''' after each save, and a request over the remainder is cut to it. The line is marked done only
    ''' when all of it is put. A pre-issue for the same goods lists every location.
    ''' </summary>
    <Fact>
    Public Sub ReceivedLineIsPutOnPalletsUntilAllIsPutAndTheStockShowsWhereItLies()
        Dim a = MakeGoods(), d = PageDriver.Login()
        Dim m = Id("insert into WMSInMain (InCustomerNo, WareHouseNo, ConfirmFlag) values (@p0, @p1, 1) returning InMainID", a(2), a(1))
        ' The match, style and code fields are set to '' on purpose, the same values the pre-issue
        ' line later uses.
        Dim i = Id("insert into WMSInItem (InMainID, InItemCargoNo, InItemMatch1No, InItemStyleNo, InItemCodeNo, InItemQty, InQtyPerPackage, ConfirmFlag) values (@p0, @p1, '', '', '', 10, 3, 1) returning InItemID", m, a(0))
        d.Open("WMSInItemQuickGroup.aspx?InItemID=" & i)
        ' Column 4 of the first grid row starts at the line's unput quantity, 10.
        Assert.Equal("10", d.Value("CtlGridEdit1$0_4"))
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_4", "4", "CtlGridEdit1$0_6", "LA" & a(0)))
        ' Putting 4 at 3 per package gives PackageQty 2. The pallet takes the location and
        ' receipt.
        Assert.Equal(2, Id("select d.PackageQty from WMSPalletDtl d join WMSPallet p on p.PalletID=d.PalletID where d.InItemID=@p0 and d.PalletInCount=4 and p.LocationNo=@p1 and p.InMainID=@p2", i, "LA" & a(0), m))
        Assert.Equal("6", d.Value("CtlGridEdit1$0_4"))
        ' With 6 still unput, OverPersonNo must stay empty.
        Assert.Null(PageDriver.Scalar("select OverPersonNo from WMSInItem where InItemID=@p0 and OverPersonNo<>''", i))
        ' more than is left is cut to what is left
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_4", "20", "CtlGridEdit1$0_6", "LB" & a(0)))
        Assert.Equal(6, Id("select d.PalletInCount from WMSPalletDtl d join WMSPallet p on p.PalletID=d.PalletID where d.InItemID=@p0 and p.LocationNo=@p1", i, "LB" & a(0)))
        Assert.Equal("admin", Str("select OverPersonNo from WMSInItem where InItemID=@p0", i))
        Assert.Contains("LB" & a(0), d.Html)
        Dim pm = Id("insert into WMSOutPreMain (WareHouseNo, PreOutCustomerNo) values (@p0, @p1) returning OutPreMainID", a(1), a(2))
        Dim pi = Id("insert into WMSOutPreItem (OutPreMainID, OutPreItemCargoNo, OutPreItemMatch1No, OutPreItemStyleNo, OutPreItemCodeNo) values (@p0, @p1, '', '', '') returning OutPreItemID", pm, a(0))
        ' The location list for the pre-issue line must find both pallets of the received goods.
        d.Open("WMSOutLocationLst.aspx?OutPreItemID=" & pi)
        Assert.Contains("LA" & a(0), d.Html)
        Assert.Contains("LB" & a(0), d.Html)
    End Sub

    ''' <summary>
    ''' A second grid row, added by the new field, asks for 8 after the first row's 4. Only the 6
    ''' left is put, and the row's freeze flag of 1 goes to its pallet.
    ''' </summary>
    <Fact>
    Public Sub ReceivedLineSplitOverTwoRowsPutsNoMoreThanIsLeftWithEachRowsFreezeFlag()
        Dim a = MakeGoods(), d = PageDriver.Login()
        Dim m = Id("insert into WMSInMain (InCustomerNo, WareHouseNo, ConfirmFlag) values (@p0, @p1, 1) returning InMainID", a(2), a(1))
        Dim i = Id("insert into WMSInItem (InMainID, InItemCargoNo, InItemMatch1No, InItemStyleNo, InItemCodeNo, InItemQty, InQtyPerPackage, ConfirmFlag) values (@p0, @p1, '', '', '', 10, 3, 1) returning InItemID", m, a(0))
        d.Open("WMSInItemQuickGroup.aspx?InItemID=" & i)
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_4", "4", "CtlGridEdit1$0_6", "LA" & a(0), "CtlGridEdit1$new", "1", "CtlGridEdit1$1_4", "8", "CtlGridEdit1$1_5", "1", "CtlGridEdit1$1_6", "LB" & a(0)))
        ' The two pallets together hold exactly the line's 10.
        Assert.Equal(10, Id("select sum(PalletInCount) from WMSPalletDtl where InItemID=@p0", i))
        Assert.Equal(1, Id("select p.PltFreezeFlag from WMSPalletDtl d join WMSPallet p on p.PalletID=d.PalletID where d.InItemID=@p0 and p.LocationNo=@p1 and d.PalletInCount=6", i, "LB" & a(0)))
    End Sub

    ''' <summary>
    ''' Two lines are put on pallets at one location in a single save. Each line gets its own
    ''' pallet, and the expiry is taken from the entered day plus the material's keep days.
    ''' </summary>
    <Fact>
    Public Sub ReceivedLinesArePutEachOnAPalletAtTheLocationWithTheirExpiry()
        Dim a = MakeGoods(), loc = K("L"), d = PageDriver.Login()
        ' KeepDay 30 makes the expiry 30 days after the day entered: the first of a 31-day month
        ' gives its 31st.
        PageDriver.Scalar("update MTMaterial set KeepDay=30 where MaterialNo=@p0", a(0))
        Dim m = Id("insert into WMSInMain (InCustomerNo, WareHouseNo, ConfirmFlag) values (@p0, @p1, 1) returning InMainID", a(2), a(1))
        Dim i1 = Id("insert into WMSInItem (InMainID, InItemCargoNo, InItemQty, InQtyPerPackage) values (@p0, @p1, 8, 4) returning InItemID", m, a(0))
        Dim i2 = Id("insert into WMSInItem (InMainID, InItemCargoNo, InItemQty, InQtyPerPackage) values (@p0, @p1, 5, 5) returning InItemID", m, a(0))
        ' The id list ends with a non-number. The page must still open with the two real lines.
        d.Open($"WMSInItemMultiQuickGroup.aspx?InItemIDs={i1},{i2},x")
        ' Column 8 of the first row shows 2, the first line's 8 at 4 per package.
        Assert.Equal("2", d.Value("CtlGridEdit1$0_8"))
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_5", "2031-05-01"))
        ' Without a location nothing is put.
        Assert.Equal(0, Id("select count(*) from WMSPalletDtl where InItemID in (@p0, @p1)", i1, i2))
        d.Post("BtnSave", PageDriver.Fields("mtLocationNo", loc, "CtlGridEdit1$0_5", "2031-05-01"))
        Assert.Equal(2, Id("select count(distinct p.PalletID) from WMSPalletDtl d join WMSPallet p on p.PalletID=d.PalletID where d.InItemID in (@p0, @p1) and p.LocationNo=@p2", i1, i2, loc))
        ' Having OverPersonNo 'admin' in the filter also proves the line was fully put.
        Assert.Equal("2031-05-31", Str("select to_char(ExpiryDate, 'YYYY-MM-DD') from WMSInItem where InItemID=@p0 and OverPersonNo='admin'", i1))
        Assert.Contains("id=""bOK"" value=""1""", d.Html)
    End Sub

    ''' <summary>
    ''' A freeze flag set on one grid row must reach only that row's pallet.
    ''' </summary>
    <Fact>
    Public Sub ReceivedLinesPutTogetherGetEachTheirOwnFreezeFlag()
        Dim a = MakeGoods(), loc = K("L"), d = PageDriver.Login()
        Dim m = Id("insert into WMSInMain (InCustomerNo, WareHouseNo, ConfirmFlag) values (@p0, @p1, 1) returning InMainID", a(2), a(1))
        Dim i1 = Id("insert into WMSInItem (InMainID, InItemCargoNo, InItemQty, InQtyPerPackage) values (@p0, @p1, 4, 4) returning InItemID", m, a(0))
        Dim i2 = Id("insert into WMSInItem (InMainID, InItemCargoNo, InItemQty, InQtyPerPackage) values (@p0, @p1, 5, 5) returning InItemID", m, a(0))
        d.Open($"WMSInItemMultiQuickGroup.aspx?InItemIDs={i1},{i2}")
        ' The row order is not assumed. Column 1 of the second row gives that row's line id.
        ' Subtracting it from i1 + i2 gives the other line's id: with ids 40 and 41 and 41 frozen,
        ' 40 + 41 - 41 = 40.
        Dim frozen = CInt(d.Value("CtlGridEdit1$1_1"))
        d.Post("BtnSave", PageDriver.Fields("mtLocationNo", loc, "CtlGridEdit1$1_9", "1"))
        Assert.Equal(1, Id("select p.PltFreezeFlag from WMSPalletDtl d join WMSPallet p on p.PalletID=d.PalletID where d.InItemID=@p0", frozen))
        Assert.Equal(0, Id("select p.PltFreezeFlag from WMSPalletDtl d join WMSPallet p on p.PalletID=d.PalletID where d.InItemID=@p0", i1 + i2 - frozen))
    End Sub

    ''' <summary>
    ''' Fees from a customer's fee group, entered on a receipt, are saved without an account line
    ''' and stay editable. Entered again from the order, the order's fees each get a matching
    ''' account line, and the earlier fee then locks.
    ''' </summary>
    <Fact>
    Public Sub FeeGroupFeesOfAReceiptAreSavedAndBilledOnTheirOrder()
        Dim a = MakeGoods(), grp = K("FG"), d = PageDriver.Login()
        d.Open("WMSOBLRecIn.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", a(2), "mtStockCompanyNo", a(1)))
        Dim o = KeyOf(d)
        Dim m = Id("insert into WMSInMain (InCustomerNo, WareHouseNo, OrderBillID) values (@p0, @p1, @p2) returning InMainID", a(2), a(1), o)
        PageDriver.Scalar("insert into MTFeeGroup (FeeGroupNo, FeeGroupNameC, CustomerNo) values (@p0, @p0, @p1)", grp, a(2))
        PageDriver.Scalar("insert into TsInputFee (FeeGroupNo, FeeTypeNo, CreditDebitType, AccountType, UnitPrice, UnitType, CurrencyType) values (@p0, 'CCF', 1, 0, 12.5, 0, 0)", grp)
        ' FromType=2 opens the group entry for a receipt. The group is chosen by a postback
        ' without Save, which fills the grid from TsInputFee.
        d.Open("WMSFeeInputGrp.aspx?FromType=2&InMainID=" & m)
        d.Post("", PageDriver.Fields("mtFeeGroupNo", grp))
        Assert.Equal(a(2), d.Value("CtlGridEdit1$0_1"))
        Assert.Equal("12.5", d.Value("CtlGridEdit1$0_5"))
        ' The saved fee has amount 25. It also takes the receipt's OrderBillID and has no
        ' AccountID.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_4", "2", "CtlGridEdit1$0_5", "25"))
        Dim f = Id("select OrderFeeID from SvcOrderFee where InMainID=@p0 and OrderBillID=@p1 and FeeObjectNo=@p2 and FeeTypeNo='CCF' and FeeAmount=25 and coalesce(AccountID,0)=0", m, o, a(2))
        Assert.DoesNotContain("disabled", d.Open("WMSOrderSubFee.aspx?MainKey=" & f))
        ' entered on the order, the fees are billed: each gets its account line
        d.Open($"WMSFeeInputGrp.aspx?FromType=1&OrderBillID={o}")
        d.Post("", PageDriver.Fields("mtFeeGroupNo", grp))
        ' Saving with no fields posts the grid as the group filled it.
        d.Post("BtnSave")
        ' Two fees on the order now have accounts whose totals equal their amounts: the receipt's
        ' fee and this one.
        Assert.Equal(2, Id("select count(*) from SvcOrderFee f join SvcAccount c on c.AccountID=f.AccountID where f.OrderBillID=@p0 and c.FeeObjectNo=@p1 and c.TotalFeeAmount=f.FeeAmount and c.CreditDebitType=1", o, a(2)))
        Assert.Contains("disabled", d.Open("WMSOrderSubFee.aspx?MainKey=" & f))
    End Sub
    ''' <summary>
    ''' A new pre-receipt for an order offers only what the order still lacks. Its lines carry the
    ''' weight and amount for that remainder, and the order's own pre-receipt line is left with plan
    ''' quantity 4.
    ''' </summary>
    <Fact>
    Public Sub PreReceiptIsMadeOfWhatAnOrderHasStillToBringIn()
        Dim a = MakeGoods(), code = K("PR"), d = PageDriver.Login()
        d.Open("WMSOBLRecIn.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", a(2), "mtStockCompanyNo", a(1)))
        Dim o = KeyOf(d)
        ' The order expects 10 at weight 2 and price 3 each. A receipt on the order then brings in
        ' 4.
        PageDriver.Scalar("insert into WMSInPreItem (OrderBillID, InPreItemCargoNo, InPreItemQty, InPreItemWeight, InPreItemPri) values (@p0, @p1, 10, 2, 3)", o, a(0))
        Dim m = Id("insert into WMSInMain (OrderBillID, InCustomerNo) values (@p0, @p1) returning InMainID", o, a(2))
        PageDriver.Scalar("insert into WMSInItem (InMainID, InItemCargoNo, InItemQty) values (@p0, @p1, 4)", m, a(0))
        d.Open("WMSInPreMainRecNew.aspx?OrderBillID=" & o)
        Assert.Equal(a(2), d.Value("mtInPreCustomerNo"))
        Assert.Equal(a(1), d.Value("mtWareHouseNo"))
        ' 10 ordered less 4 received leaves 6. Column 9 shows the total weight of 6 × 2 = 12.
        Assert.Equal(6D, CDec(d.Value("CtlGridEdit1$0_3")))
        Assert.Equal(12D, CDec(d.Value("CtlGridEdit1$0_9")))
        d.Post("BtnSave", PageDriver.Fields("txtInPreMainCode", code))
        Dim p = Id("select InPreMainID from WMSInPreMain where InPreMainCode=@p0 and OrderBillID=@p1 and InPreCustomerNo=@p2 and WareHouseNo=@p3", code, o, a(2), a(1))
        ' The saved line holds 6 with total weight 12 and amount 6 × 3 = 18, named from the
        ' material.
        Assert.Equal("货" & a(0), Str("select InPreItemCargoName from WMSInPreItem where InPreMainID=@p0 and InPreItemCargoNo=@p1 and InPreItemQty=6 and InPreItemTolWt=12 and InPreItemAmount=18", p, a(0)))
        ' The order's original line, the one with InPreMainID 0, ends with InPreItemPlanQty 4.
        Assert.Equal(4, Id("select InPreItemPlanQty from WMSInPreItem where OrderBillID=@p0 and InPreMainID=0", o))
    End Sub
End Class
