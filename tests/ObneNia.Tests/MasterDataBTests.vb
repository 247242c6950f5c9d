' Master data, part B: vehicles, drivers, accident kinds, repair items, pallets, warehouses,
' worker groups and their workers, vessel voyages and ports, driven through the running site.
Public Class MasterDataBTests
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function Code(ByVal strPrefix As String) As String
        Return strPrefix & Rnd.Next(100000, 999999).ToString()
    End Function

    <Fact>
    Public Sub MTVehicleSavesANewVehicleThenEditsIt()
        Dim d = PageDriver.Login()
        Dim n As String = Code("车")
        d.Open("MTVehicle.aspx")
        ' The new form offers the vehicle number; it is read before the save because the save
        ' keeps it and it is the only handle on the row.
        Dim k As String = d.Value("txtVehicleNo")
        d.Post("BtnSave", PageDriver.Fields("txtVehicleNameC", n, "txtRemberCode", "R", "txtLicenseCode", n, "nmMaxLoadWt", "12.5"))
        ' The second post edits the vehicle just saved: the lookup needs the first post's name and
        ' the second post's note on one row.
        d.Post("BtnSave", PageDriver.Fields("txtNote", "改过"))
        Assert.Equal(n, CStr(PageDriver.Scalar("select VehicleNameC from MTVehicle where VehicleNo=@p0 and Note='改过'", k)))
        d.Open("MTVehicle.aspx?MainKey=" & k)
        Assert.Equal("12.5", d.Value("nmMaxLoadWt"))
        ' The empty-plate message is expected in the page even for a stored vehicle that has a
        ' plate.
        Assert.Contains("车牌号不能为空", d.Html)
        ' A user whose right group holds no right on vehicles (1604) gets the new form locked, its save button disabled.
        Dim u As String = Code("u")
        ' The inner insert makes a right group with no rights and returns its ID, which the new
        ' employee with password p is put in.
        PageDriver.Scalar("insert into MTEmployee (EmployeeNo, Password, PreviligeID) values (@p0, 'p', @p1)", u, CInt(PageDriver.Scalar("insert into SysPrevilige (PreviligeName) values (@p0) returning PreviligeID", u)))
        Dim d2 = PageDriver.Login(u, "p")
        ' Open returns the page's HTML, which must carry the refusal text.
        Assert.Contains("没有权限", d2.Open("MTVehicle.aspx"))
        Assert.Matches("id=""BtnSave""[^>]*disabled", d2.Html)
    End Sub

    <Fact>
    Public Sub MTVehicleNewShowsItsForm()
        Dim d = PageDriver.Login()
        d.Open("MTVehicleNew.aspx")
        Assert.Equal("", d.Value("txtPlateCode"))
    End Sub

    <Fact>
    Public Sub MTDriveRecNumbersANewDriver()
        Dim d = PageDriver.Login()
        Dim n As String = Code("司机")
        d.Open("MTDriveRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtDriverNameC", n, "txtMobile", "139"))
        ' The number is made by the site; looking it up by name and maker admin also checks the
        ' maker was recorded.
        Dim k = CStr(PageDriver.Scalar("select DriverNo from MTDriver where DriverNameC=@p0 and MakingPersonNo='admin'", n))
        d.Open("MTDriveRec.aspx?MainKey=" & k)
        Assert.Equal("139", d.Value("txtMobile"))
    End Sub

    <Fact>
    Public Sub MTAccidentNumbersTheKindsUnderTheirFather()
        Dim d = PageDriver.Login()
        ' Two random capital letters make the root number, and any rows under that prefix are
        ' deleted first so the numbering below starts from nothing.
        Dim r As String = ChrW(AscW("A"c) + Rnd.Next(26)) & ChrW(AscW("A"c) + Rnd.Next(26))
        PageDriver.Scalar("delete from MTAccident where AccidentNo like @p0", r & "%")
        d.Open("MTAccidentRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtAccidentNo", r, "txtAcdNameC", "根"))
        ' Trace for root r: two plain SubMainKey=r saves become r01 and r02 under r;
        ' SubMainKey=r01 with Type=1 makes the next number at r01's level, r03; SubMainKey=r01
        ' alone makes r01's first child, r0101.
        For Each strUrl In {"SubMainKey=" & r, "SubMainKey=" & r, "SubMainKey=" & r & "01&Type=1", "SubMainKey=" & r & "01"}
            d.Open("MTAccident.aspx?" & strUrl)
            ' Each row is named after its own address so the checks below can find it.
            d.Post("BtnSave", PageDriver.Fields("txtAcdNameC", strUrl))
        Next
        ' Both children of r share a name, so the descending order picks the later one, r02.
        Assert.Equal(r & "02", CStr(PageDriver.Scalar("select AccidentNo from MTAccident where AcdNameC=@p0 and FatherNo=@p1 order by 1 desc limit 1", "SubMainKey=" & r, r)))
        Assert.Equal(r & "03", CStr(PageDriver.Scalar("select AccidentNo from MTAccident where AcdNameC=@p0", "SubMainKey=" & r & "01&Type=1")))
        Assert.Equal(r & "0101", CStr(PageDriver.Scalar("select AccidentNo from MTAccident where FatherNo=@p0", r & "01")))
        d.Open("MTAccidentRec.aspx?MainKey=" & r)
        Assert.Equal("根", d.Value("txtAcdNameC"))
    End Sub

    <Fact>
    Public Sub MTRepairItemRecSavesAnItemAndLocksItsNumber()
        Dim d = PageDriver.Login()
        Dim k As String = Code("R")
        d.Open("MTRepairItemRec.aspx")
        ' The new form already holds the page's message for an empty item name.
        Assert.Contains("维修项目名称不能为空", d.Html)
        d.Post("BtnSave", PageDriver.Fields("txtRepairItemNo", k, "txtRepairItemNameC", "换机油", "nmUnitPrice", "200"))
        d.Open("MTRepairItemRec.aspx?MainKey=" & k)
        Assert.Equal("200", d.Value("nmUnitPrice"))
        ' After saving, the item number input must be readonly.
        Assert.Matches("name=""txtRepairItemNo""[^>]*readonly", d.Html)
    End Sub

    <Fact>
    Public Sub MTRepairItemRecSavesANewItemUnderTheDepartmentOfTheLogin()
        Dim d = PageDriver.Login()
        Dim k As String = Code("R")
        d.Open("MTRepairItemRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtRepairItemNo", k, "txtRepairItemNameC", "补胎"))
        ' No department is posted; 101 is what the test expects from the admin login.
        Assert.Equal("101", CStr(PageDriver.Scalar("select DepartmentNo from MTRepairItem where RepairItemNo=@p0", k)))
    End Sub

    <Fact>
    Public Sub MTPalletRecSavesAPallet()
        Dim d = PageDriver.Login()
        Dim k As String = Code("PLT")
        d.Open("MTPalletRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtPalletNo", k, "txtPalletNameC", "木托", "ctPltType", "1", "nmPltLength", "1.2"))
        ' The second post updates the pallet just saved; the lookup also checks the type posted
        ' first is kept.
        d.Post("BtnSave", PageDriver.Fields("txtRF1Code", "RF1"))
        Assert.Equal("RF1", CStr(PageDriver.Scalar("select RF1Code from MTPallet where PalletNo=@p0 and PltType=1", k)))
    End Sub

    <Fact>
    Public Sub MTWareHouseNumbersANewWarehouseAndListsOnlyItsLocations()
        Dim d = PageDriver.Login()
        Dim n As String = Code("仓")
        d.Open("MTWareHouse.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtWareHouseNameC", n, "ctWareHouseType", "1"))
        Dim k = CStr(PageDriver.Scalar("select WareHouseNo from MTWareHouse where WareHouseNameC=@p0", n))
        ' One location is put under the new warehouse and one under another father, so the page
        ' must list by FatherNo.
        PageDriver.Scalar("insert into MTLocation (LocationNo, LocationNameC, FatherNo) values (@p0, @p1, @p2), (@p3, @p4, 'other')", n & "-1", n & "库位", k, n & "-2", n & "别处")
        d.Open("MTWareHouse.aspx?MainKey=" & k)
        Assert.Equal(n, d.Value("txtWareHouseNameC"))
        Assert.Contains(n & "库位", d.Html)
        Assert.DoesNotContain(n & "别处", d.Html)
    End Sub

    <Fact>
    Public Sub MTWareHouseKeepsItsStorerOnSave()
        Dim d = PageDriver.Login()
        Dim n As String = Code("仓"), w As String = Code("WS")
        d.Open("MTWareHouse.aspx")
        ' The storer is posted on the first save; the reload must show it.
        d.Post("BtnSave", PageDriver.Fields("txtWareHouseNameC", n, "ctWareHouseType", "1", "mtWSObjectNo", w))
        Dim k = CStr(PageDriver.Scalar("select WareHouseNo from MTWareHouse where WareHouseNameC=@p0", n))
        d.Open("MTWareHouse.aspx?MainKey=" & k)
        Assert.Equal(w, d.Value("mtWSObjectNo"))
        ' Saving with only a note changed must not clear the storer set when the warehouse was
        ' made.
        d.Post("BtnSave", PageDriver.Fields("txtNote", "改过"))
        Assert.Equal(w, CStr(PageDriver.Scalar("select WSObjectNo from MTWareHouse where WareHouseNo=@p0 and Note='改过'", k)))
    End Sub

    <Fact>
    Public Sub MTWorkerGroupRecSavesAGroupWithItsWorkersTab()
        Dim d = PageDriver.Login()
        Dim k As String = Code("G")
        d.Open("MTWorkerGroupRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtWorkerGroupNo", k, "txtWorkerGroupNameC", "装卸组"))
        ' Neither flag is posted; a new group is expected with DeleteFlag 1 and ValidFlag 1.
        Assert.Equal(1, CInt(PageDriver.Scalar("select DeleteFlag from MTWorkerGroup where WorkerGroupNo=@p0 and ValidFlag=1", k)))
        d.Open("MTWorkerGroupRec.aspx?MainKey=" & k & "&KeyNo=" & k)
        ' With MainKey and KeyNo both set, the page links the workers tab to this group.
        Assert.Contains("TsUseWorkerRec.aspx?WorkerGroupNo=" & k, d.Html)
    End Sub

    <Fact>
    Public Sub MTWorkerGroupRecKeepsTheStoredFlagsOfAGroup()
        Dim d = PageDriver.Login()
        Dim k As String = Code("G")
        ' The group is stored invalid with section RCS01; the form must show ValidFlag 0 and a
        ' note-only save must keep both.
        PageDriver.Scalar("insert into MTWorkerGroup (WorkerGroupNo, WorkerGroupNameC, ValidFlag, DeleteFlag, SectionNo) values (@p0, '停用组', 0, 1, 'RCS01')", k)
        d.Open("MTWorkerGroupRec.aspx?MainKey=" & k & "&KeyNo=" & k)
        Assert.Equal("0", d.Value("ctValidFlag"))
        d.Post("BtnSave", PageDriver.Fields("txtNote", "改过"))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from MTWorkerGroup where WorkerGroupNo=@p0 and ValidFlag=0 and SectionNo='RCS01' and Note='改过'", k)))
    End Sub

    <Fact>
    Public Sub TsUseWorkerRecAddsAWorkerToTheGroupOfTheAddress()
        Dim d = PageDriver.Login()
        Dim k As String = Code("G")
        ' The group number comes only from the address, not the posted fields.
        d.Open("TsUseWorkerRec.aspx?WorkerGroupNo=" & k)
        d.Post("BtnSave", PageDriver.Fields("mtWorkPersonNo", "admin", "nmUnitPrice", "12.5", "ctTsWorkType", "1"))
        Dim id = PageDriver.Scalar("select UseWorkerID from TsUseWorker where WorkerGroupNo=@p0 and UnitPrice=12.5", k)
        d.Open("TsUseWorkerRec.aspx?MainKey=" & id.ToString())
        Assert.Equal("admin", d.Value("mtWorkPersonNo"))
        Assert.Contains(k, d.Html) ' the list of workers below the form
    End Sub

    <Fact>
    Public Sub MTVslvoyageRecSavesAVoyageThenEditsIt()
        Dim d = PageDriver.Login()
        Dim n As String = Code("V")
        d.Open("MTVslvoyageRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtVessleNameE", n, "txtVoyage", "001E", "dtETDDate", "2026-12-20 08:00:00"))
        ' The second post changes the voyage of the same row: one row, voyage 002E.
        d.Post("BtnSave", PageDriver.Fields("txtVoyage", "002E"))
        Assert.Equal("002E", CStr(PageDriver.Scalar("select Voyage from VslvoyagePort where VessleNameE=@p0", n)))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from VslvoyagePort where VessleNameE=@p0", n)))
    End Sub

    <Fact>
    Public Sub MTPortRecKeepsThePortKindsAsBits()
        Dim d = PageDriver.Login()
        Dim k As String = Code("P")
        d.Open("MTPortRec.aspx")
        ' Checked kinds 0 and 2 are stored as bits: 2^0 + 2^2 = 1 + 4 = 5.
        d.Post("BtnSave", PageDriver.Fields("txtPortNo", k, "txtPortNameC", "上海", "chkPortType", "0,2"))
        Assert.Equal(5, CInt(PageDriver.Scalar("select PortType from MTPort where PortNo=@p0", k)))
        d.Open("MTPortRec.aspx?MainKey=" & k)
        Assert.Equal("上海", d.Value("txtPortNameC"))
        Assert.Matches("name=""txtPortNo""[^>]*readonly", d.Html)
    End Sub
End Class
