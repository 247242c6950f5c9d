' Master data, part A: business objects and warehouses, object code mappings, departments, sections,
' profit centres, associated users, DSV employees and drivers, driven through the running site.
Public Class MasterDataATests
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>
    ''' Same six-digit suffix as the other test classes, so names and numbers made here rarely meet
    ''' rows from earlier runs.
    ''' </summary>
    Private Shared Function Code(ByVal strPrefix As String) As String
        Return strPrefix & Rnd.Next(100000, 999999).ToString()
    End Function

    <Fact>
    Public Sub MTObjectRecSavesAnObjectWithItsFirstContactAndRefusesATakenName()
        Dim d = PageDriver.Login()
        Dim n As String = Code("客户")
        d.Open("MTObjectRec.aspx?MTType=7")
        ' The first contact fields are expected to land in MTContact under the ObjectNo the site
        ' assigns, which the next line finds by the posted name.
        d.Post("BtnSave", PageDriver.Fields("txtObjectNameC", n, "txtRemberCode", n, "txtLinkMan1", "张三", "txtTel1", "021-1"))
        Dim k As String = CStr(PageDriver.Scalar("select ObjectNo from MTObject where ObjectNameC=@p0", n))
        Assert.Equal("张三", CStr(PageDriver.Scalar("select ContactNameC from MTContact where ObjectNo=@p0", k)))
        d.Open("MTObjectRec.aspx?MTType=7&MainKey=" & k)
        Assert.Equal(n, d.Value("txtObjectNameC"))
        ' Once saved, the object number may no longer be edited: its input must carry readonly.
        Assert.Matches("name=""txtObjectNo""[^>]*readonly", d.Html)
        d.Open("MTObjectRec.aspx?MTType=7")
        ' Reusing the same ObjectNameC with a different txtRemberCode must be refused with the
        ' page's message, leaving exactly one row for that name.
        d.Post("BtnSave", PageDriver.Fields("txtObjectNameC", n, "txtRemberCode", Code("R")))
        Assert.Contains("该中文名称的业务对象已存在", d.Html)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from MTObject where ObjectNameC=@p0", n)))
    End Sub

    <Fact>
    Public Sub MTObjectRecWHWritesTheReadingsToTheWarehouseHumidityRow()
        Dim d = PageDriver.Login()
        Dim n As String = Code("仓库")
        d.Open("MTObjectRecWH.aspx?MTType=7")
        d.Post("BtnSave", PageDriver.Fields("txtObjectNameC", n, "txtReservoirArea", "A区"))
        ' The ObjInnerType=1 condition checks that this page stores its objects with that inner
        ' type.
        Dim k As String = CStr(PageDriver.Scalar("select ObjectNo from MTObject where ObjectNameC=@p0 and ObjInnerType=1", n))
        ' The humidity row is made before the edit, so the posted readings have a row to be
        ' written into.
        PageDriver.Scalar("insert into ObjHumidity (ObjectNo) values (@p0)", k)
        d.Open("MTObjectRecWH.aspx?MainKey=" & k)
        Assert.Equal("A区", d.Value("txtReservoirArea"))
        d.Post("BtnSave", PageDriver.Fields("nmInTemperature", "7.5", "txtTianQi", "晴"))
        Assert.Equal(7.5D, CDec(PageDriver.Scalar("select InTemperature from ObjHumidity where ObjectNo=@p0", k)))
        d.Open("MTObjectRecWHMaxStock.aspx?objectno=" & k)
        ' The maximum stock of 1200 is expected twice: on the object, and as OverFeeAmount in
        ' SysAccLog for the same ObjectNo.
        d.Post("BtnSave", PageDriver.Fields("txtMaxStock", "1200"))
        Assert.Equal(1200D, CDec(PageDriver.Scalar("select MaxStock from MTObject where ObjectNo=@p0", k)))
        Assert.Equal(1200D, CDec(PageDriver.Scalar("select OverFeeAmount from SysAccLog where ObjectNo=@p0", k)))
        d.Open("MTObjectRecWHMaxStockStatus.aspx?MainKey=" & k)
        d.Post("BtnSave", PageDriver.Fields("ctMaxStockStatus", "1"))
        Assert.Equal(1, CInt(PageDriver.Scalar("select MaxStockStatus from MTObject where ObjectNo=@p0", k)))
    End Sub

    <Fact>
    Public Sub MTObjectRecWHRecordsWhoMadeANewWarehouse()
        Dim d = PageDriver.Login()
        Dim n As String = Code("仓库")
        d.Open("MTObjectRecWH.aspx?MTType=7")
        d.Post("BtnSave", PageDriver.Fields("txtObjectNameC", n))
        ' No maker is posted; the login's number must be filled in by the site.
        Assert.Equal("admin", CStr(PageDriver.Scalar("select MakingPersonNo from MTObject where ObjectNameC=@p0", n)))
    End Sub

    <Fact>
    Public Sub MTObjectMappingRecAddsAMappingAndThenUpdatesIt()
        Dim d = PageDriver.Login()
        Dim o As String = Code("O")
        ' MainKey=0 opens a new mapping, here for a freshly made object number.
        d.Open("MTObjectMappingRec.aspx?MainKey=0&objectno=" & o)
        d.Post("BtnSave", PageDriver.Fields("txtObjectMappingCode", "EXT-1"))
        ' The second post comes from the page the first save returned, so it must update that
        ' mapping: string_agg over the object's rows gives only EXT-2, where two rows would join
        ' both codes.
        d.Post("BtnSave", PageDriver.Fields("txtObjectMappingCode", "EXT-2"))
        Assert.Equal("EXT-2", CStr(PageDriver.Scalar("select string_agg(ObjectMappingCode, ',') from MTObjectMapping where ObjectNo=@p0", o)))
    End Sub

    <Fact>
    Public Sub MTDepartmentMakesATopOrASubDepartmentByOPType()
        Dim d = PageDriver.Login()
        Dim k1 As String = Code("D"), k2 As String = Code("D")
        d.Open("MTDepartment.aspx")
        ' Without OPType the department is saved at SubLevel 1; with OPType=1 and a father it goes
        ' one level down, SubLevel 2.
        d.Post("BtnSave", PageDriver.Fields("txtDepartmentNo", k1, "txtDepartmentNameC", "总部"))
        d.Open("MTDepartment.aspx?OPType=1")
        d.Post("BtnSave", PageDriver.Fields("txtDepartmentNo", k2, "txtDepartmentNameC", "分部", "mtFatherNo", k1))
        Assert.Equal(1, CInt(PageDriver.Scalar("select SubLevel from MTDepartment where DepartmentNo=@p0", k1)))
        Assert.Equal(2, CInt(PageDriver.Scalar("select SubLevel from MTDepartment where DepartmentNo=@p0", k2)))
        d.Open("MTDepartment.aspx?MainKey=" & k2)
        Assert.Equal(k1, d.Value("mtFatherNo"))
    End Sub

    <Fact>
    Public Sub MTSectionAndMTProfitCenterSaveANewRecordAndThenEditIt()
        Dim d = PageDriver.Login()
        Dim k As String = Code("S")
        d.Open("MTSection.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtSectionNo", k, "txtSectionNameC", "一组"))
        ' Posted from the page the first save returned, this changes SectionNameE of the same
        ' section; the SQL also checks SectionNameC from the first post is still there.
        d.Post("BtnSave", PageDriver.Fields("txtSectionNameE", "Team 1"))
        Assert.Equal("Team 1", CStr(PageDriver.Scalar("select SectionNameE from MTSection where SectionNo=@p0 and SectionNameC='一组'", k)))
        d.Open("MTProfitCenter.aspx")
        ' The new profit-centre form offers its number in the field named txtSectionNo; saving
        ' must keep that offered number as ProfitCenterNo.
        Dim p As String = d.Value("txtSectionNo")
        d.Post("BtnSave", PageDriver.Fields("txtSectionNameC", "利润" & k))
        Assert.Equal(p, CStr(PageDriver.Scalar("select ProfitCenterNo from MTProfitCenter where ProfitCenterNameC=@p0", "利润" & k)))
        d.Open("MTProfitCenter.aspx?MainKey=" & p)
        Assert.Equal("利润" & k, d.Value("txtSectionNameC"))
    End Sub

    <Fact>
    Public Sub MTAssociateUserRecLinksAnEmployeeAndRecordsWhoChangedIt()
        Dim d = PageDriver.Login()
        Dim o As String = Code("O"), w As String = Code("wx")
        d.Open("MTAssociateUserRec.aspx?ObjectNo=" & o)
        ' This page saves with BtnSend and reports success in its own text.
        d.Post("BtnSend", PageDriver.Fields("mtEmployeeNo", "admin", "mtWXPublicOpenID", w))
        Assert.Contains("保存成功", d.Html)
        ' The column is named ObectNo as it stands; Scalar returns an object, turned into text for
        ' the address.
        Dim id = PageDriver.Scalar("select AssociateUserID from MTAssociateUser where ObectNo=@p0", o)
        d.Open("MTAssociateUserRec.aspx?MainKey=" & id.ToString())
        Assert.Equal(w, d.Value("mtWXPublicOpenID"))
        d.Post("BtnSend", PageDriver.Fields("mtWXProgramOpenID", "p" & w))
        ' A later save of the same record must stamp the login as LastPersonNo.
        Assert.Equal("admin", CStr(PageDriver.Scalar("select LastPersonNo from MTAssociateUser where AssociateUserID=@p0", id)))
    End Sub

    <Fact>
    Public Sub MTDSVEmployeeRecSavesAnEmployeeAndShowsItAgain()
        Dim d = PageDriver.Login()
        Dim n As String = Code("李")
        d.Open("MTDSVEmployeeRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtEmployeeNameC", n, "txtTeam", "A"))
        Assert.Contains("Successfully!", d.Html)
        Dim id = PageDriver.Scalar("select DSVEmployeeID from MTDSVEmployee where EmployeeNameC=@p0", n)
        d.Open("MTDSVEmployeeRec.aspx?MainKey=" & id.ToString())
        Assert.Equal("A", d.Value("txtTeam"))
    End Sub

    <Fact>
    Public Sub MTEmployeeDriverRecNeedsADepartmentAndSavesADriver()
        Dim d = PageDriver.Login()
        Dim k As String = Code("DR")
        d.Open("MTEmployeeDriverRec.aspx?LicenseCode=沪A1")
        ' An empty department is refused with the page's message and no employee row; the same
        ' form is then posted again with D01.
        d.Post("BtnSave", PageDriver.Fields("txtEmployeeNo", k, "txtEmployeeNameC", "王师傅", "mtDepartmentNo", ""))
        Assert.Contains("请选择所属部门", d.Html)
        Assert.Null(PageDriver.Scalar("select EmployeeNo from MTEmployee where EmployeeNo=@p0", k))
        d.Post("BtnSave", PageDriver.Fields("txtEmployeeNo", k, "txtEmployeeNameC", "王师傅", "mtDepartmentNo", "D01"))
        ' ClassNo is expected to take the LicenseCode from the address, with EmployeeType and
        ' UserType fixed values, all checked in one joined string.
        Assert.Equal("沪A1|1048576|2", CStr(PageDriver.Scalar("select ClassNo || '|' || EmployeeType || '|' || UserType from MTEmployee where EmployeeNo=@p0", k)))
    End Sub

    <Fact>
    Public Sub MTEmployeeDriverRecKeepsTheStandardCodeOfASavedDriver()
        Dim d = PageDriver.Login()
        Dim k As String = Code("DR")
        ' The driver is inserted directly with StandarCode BZ01; a save that posts only the mobile
        ' must leave BZ01 in place.
        PageDriver.Scalar("insert into MTEmployee (EmployeeNo, EmployeeNameC, DepartmentNo, StandarCode) values (@p0, '李师傅', 'D01', 'BZ01')", k)
        d.Open("MTEmployeeDriverRec.aspx?MainKey=" & k)
        d.Post("BtnSave", PageDriver.Fields("txtMobile", "13900000001"))
        Assert.Equal("BZ01|13900000001", CStr(PageDriver.Scalar("select StandarCode || '|' || Mobile from MTEmployee where EmployeeNo=@p0", k)))
    End Sub
End Class
