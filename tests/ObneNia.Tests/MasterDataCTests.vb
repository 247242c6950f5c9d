' Master data, part C: material types and materials, dangerous goods, customs documents, invoice
' note rules, bar-code rules, simple code tables, object addresses, departments and shippers.
Public Class MasterDataCTests
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function K(ByVal prefix As String) As String
        ' String & Integer concatenation turns the number into text, giving for example T483920.
        Return prefix & Rnd.Next(100000, 999999)
    End Function

    <Fact>
    Public Sub MTMatTypeRecSavesATypeAndChecksItsNumber()
        Dim d = PageDriver.Login(), no = K("T")
        d.Open("MTMatTypeRec.aspx")
        ' The new form already holds the page's message for an empty type number.
        Assert.Contains("物料类型编号不能为空", d.Html)
        d.Post("BtnSave", PageDriver.Fields("txtMatTypeNo", no, "txtMatTypeNameC", "电子"))
        d.Post("BtnSave", PageDriver.Fields("txtMatTypeNameE", "Electronics")) ' the saved type, updated
        d.Open("MTMatTypeRec.aspx?MainKey=" & no)
        Assert.Equal("Electronics", d.Value("txtMatTypeNameE"))
        ' No maker is posted; the reopened type shows the login as maker.
        Assert.Equal("admin", d.Value("mtMakingPersonNo"))
    End Sub

    <Fact>
    Public Sub MTMaterialRecMakesItsPackageAndRefusesAUsedBarCode()
        Dim d = PageDriver.Login(), bar = K("69")
        d.Open("MTMaterialRec.aspx")
        ' The material number is offered by the new form and read before the save, which keeps it.
        Dim no = d.Value("txtMaterialNo")
        d.Post("BtnSave", PageDriver.Fields("txtMaterialNameC", "螺丝", "txtMaterialBarCode", bar, "txtPackageNameC", "箱", "nmUnitPrice", "2.5"))
        ' Saving with package fields makes a WMSMTPackage row; the material holds its WMSPackageID
        ' and that row points back by MaterialNo with the posted name and price.
        Dim pkg = CInt(PageDriver.Scalar("select WMSPackageID from MTMaterial where MaterialNo=@p0", no))
        Assert.Equal(no, CStr(PageDriver.Scalar("select MaterialNo from WMSMTPackage where WMSPackageID=@p0 and PackageNameC='箱' and UnitPrice=2.5", pkg)))
        d.Open("MTMaterialRec.aspx?MainKey=" & no)
        Assert.Equal("箱", d.Value("txtPackageNameC"))
        ' This material uses the bar code as its number; the page must still load and save it.
        PageDriver.Scalar("insert into MTMaterial (MaterialNo, MaterialNameC) values (@p0, '螺栓')", bar) ' no package
        d.Open("MTMaterialRec.aspx?MainKey=" & bar)
        Assert.Equal("螺栓", d.Value("txtMaterialNameC"))
        d.Post("BtnSave", PageDriver.Fields("txtMaterialNameC", "螺杆"))
        Assert.Equal("螺杆", CStr(PageDriver.Scalar("select MaterialNameC from MTMaterial where MaterialNo=@p0", bar)))
        d.Open("MTMaterialRec.aspx")
        Dim no2 = d.Value("txtMaterialNo")
        ' bar is still the bar code of the first material, so this save is refused and the number
        ' offered in no2 stays unused.
        d.Post("BtnSave", PageDriver.Fields("txtMaterialNameC", "螺母", "txtMaterialBarCode", bar))
        Assert.Contains("该商品条形码已存在", d.Html)
        Assert.Null(PageDriver.Scalar("select MaterialNo from MTMaterial where MaterialNo=@p0", no2))
    End Sub

    <Fact>
    Public Sub MTMaterialMappingRecRefusesASecondMappingForTheCustomer()
        Dim d = PageDriver.Login(), code = K("C")
        d.Open("MTMaterialMappingRec.aspx?MaterialNo=M1")
        ' The material comes from the address; the mapping code, customer C001 and customer
        ' material code are posted.
        d.Post("BtnSave", PageDriver.Fields("txtMTMaterialMapping", code, "mtObjectNo", "C001", "txtCustomerMaterialCode", "X-1"))
        Assert.Equal("M1", CStr(PageDriver.Scalar("select MaterialNo from MTMaterialMapping where MaterialMappingCode=@p0", code)))
        d.Open("MTMaterialMappingRec.aspx?MaterialNo=M1")
        ' Same mapping code and customer again: refused with the page's message, one row left.
        d.Post("BtnSave", PageDriver.Fields("txtMTMaterialMapping", code, "mtObjectNo", "C001"))
        Assert.Contains("数据已存在无法重复添加", d.Html)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from MTMaterialMapping where MaterialMappingCode=@p0", code)))
    End Sub

    <Fact>
    Public Sub MTDangerLoadsByItsCode()
        Dim d = PageDriver.Login(), code = K("UN")
        d.Open("MTDanger.aspx?MainKey=" & code)
        ' With no TsDanger row for the code the page shows its load error.
        Assert.Contains("Load Data Error!", d.Html)
        Assert.DoesNotContain("=" & code & "TsDanger", d.Html) ' the load runs once, so its error is written once
        PageDriver.Scalar("insert into TsDanger (UNCode) values (@p0)", code)
        d.Open("MTDanger.aspx?MainKey=" & code)
        ' Once the row exists the error is gone.
        Assert.DoesNotContain("Load Data Error!", d.Html)
    End Sub

    <Fact>
    Public Sub TsDangerRecNeedsAnIndexAndUpdatesTheSavedEntry()
        Dim d = PageDriver.Login(), idx = K("U")
        d.Open("TsDangerRec.aspx")
        ' An empty index is refused with the page's message; the next post from the same form
        ' supplies one.
        d.Post("BtnSave", PageDriver.Fields("txtUnIndex", "", "txtUnNo", "1203"))
        Assert.Contains("索引号不能为空！", d.Html)
        d.Post("BtnSave", PageDriver.Fields("txtUnIndex", idx, "txtUnNo", "1203", "txtProperShpName", "GASOLINE"))
        ' This third post updates the entry saved by the second; EMS is read back from TsIMDG.
        d.Post("BtnSave", PageDriver.Fields("txtEMS", "F-E,S-E"))
        Assert.Equal("F-E,S-E", CStr(PageDriver.Scalar("select EMS from TsIMDG where UnIndex=@p0", idx)))
        d.Open("TsDangerRec.aspx?MainKey=" & idx)
        Assert.Equal("GASOLINE", d.Value("txtProperShpName"))
        Assert.Contains("TsDangerRec.aspx?MainKey=" & idx, d.Html) ' the list below the form
    End Sub

    <Fact>
    Public Sub MTCustomDocRecSavesADocument()
        Dim d = PageDriver.Login(), no = K("D")
        d.Open("MTCustomDocRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtCustomDocNo", no, "txtCustomDocNameC", "发票", "ctCustomDocType", "1"))
        d.Open("MTCustomDocRec.aspx?MainKey=" & no)
        Assert.Equal("发票", d.Value("txtCustomDocNameC"))
        ' The type is posted as 1 and must come back selected as 1.
        Assert.Equal("1", d.Value("ctCustomDocType"))
    End Sub

    <Fact>
    Public Sub MTCustomDocRecRecordsWhoMadeANewDocument()
        Dim d = PageDriver.Login(), no = K("D")
        d.Open("MTCustomDocRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtCustomDocNo", no, "txtCustomDocNameC", "发票"))
        ' Only number and name are posted; the maker must come from the login.
        Assert.Equal("admin", CStr(PageDriver.Scalar("select MakingPersonNo from MTCustomDoc where CustomDocNo=@p0", no)))
    End Sub

    <Fact>
    Public Sub MTInvoNoterulSavesARule()
        Dim d = PageDriver.Login(), name = K("R")
        d.Open("MTInvoNoterul.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtRulName", name, "mtObjectNo", "C001", "ctInvoType", "1"))
        ' The rule's key is generated, so it is found by its random name.
        Dim id = CInt(PageDriver.Scalar("select InvoNoterulID from MTInvoNoterul where RulName=@p0", name))
        d.Open("MTInvoNoterul.aspx?MainKey=" & id)
        Assert.Equal("C001", d.Value("mtObjectNo"))
        Assert.Equal("admin", d.Value("mtMakingPersonNo"))
    End Sub

    <Fact>
    Public Sub BCMTCodeTypeRecSavesANewRuleAsValid()
        Dim d = PageDriver.Login(), name = K("B")
        d.Open("BCMTCodeTypeRec.aspx")
        ' ValidFlag 0 is posted yet the lookup requires ValidFlag 1: a new rule is saved as valid
        ' whatever the form says.
        d.Post("BtnSave", PageDriver.Fields("txtCodeNameC", name, "nmCodeCount", "12", "ctValidFlag", "0"))
        Dim id = CInt(PageDriver.Scalar("select CodeTypeID from BCMTCodeType where CodeNameC=@p0 and ValidFlag=1", name))
        d.Open("BCMTCodeTypeRec.aspx?MainKey=" & id)
        Assert.Equal("12", d.Value("nmCodeCount"))
    End Sub

    <Fact>
    Public Sub MTMaintainNumbersAndSavesACodeOfItsType()
        Dim d = PageDriver.Login(), name = K("N")
        ' MTType=610 puts the page on MTTranNature, as the label checked here and the table
        ' queried below show.
        d.Open("MTMaintain.aspx?MTType=610")
        Assert.Contains(">运输性质代码</label>", d.Html)
        ' The number is offered by the form and not posted, so the saved row must keep it.
        Dim no = d.Value("txtMainNo")
        d.Post("BtnSave", PageDriver.Fields("txtMainName", name, "txtSubName", "Road"))
        Assert.Equal(name, CStr(PageDriver.Scalar("select MainName from MTTranNature where MainNo=@p0", no)))
        d.Open("MTMaintain.aspx?MTType=610&MainKey=" & no)
        Assert.Equal("Road", d.Value("txtSubName"))
    End Sub

    <Fact>
    Public Sub MTMaintainTakesATypedNumberForATransportNature()
        Dim d = PageDriver.Login(), name = K("N"), no = K("T")
        d.Open("MTMaintain.aspx?MTType=610")
        ' A number typed into txtMainNo replaces the offered one.
        d.Post("BtnSave", PageDriver.Fields("txtMainNo", no, "txtMainName", name))
        Assert.Equal(name, CStr(PageDriver.Scalar("select MainName from MTTranNature where MainNo=@p0", no)))
    End Sub

    <Fact>
    Public Sub TsObjAddressRecRefusesATwinAndTakesItsContact()
        Dim d = PageDriver.Login(), name = K("A"), obj = K("O")
        d.Open("TsObjAddressRec.aspx?ObjNo=" & obj)
        ' A new address form starts with address type 3.
        Assert.Equal("3", d.Value("ctAddressType"))
        d.Post("BtnSave", PageDriver.Fields("txtAddressName", name, "txtDeliverAddress", "上海路1号"))
        ' The address key is generated; object and name together find it.
        Dim id = CInt(PageDriver.Scalar("select ObjAddressID from TsObjAddress where ObjectNo=@p0 and AddressName=@p1", obj, name))
        d.Open("TsObjAddressRec.aspx?ObjNo=" & obj)
        ' The same name under the same object is refused with the page's message even with a
        ' different address.
        d.Post("BtnSave", PageDriver.Fields("txtAddressName", name, "txtDeliverAddress", "上海路2号"))
        Assert.Contains("操作失败，插入数据已存在！", d.Html)
        ' The contact page takes the address key as OBLID; its phone must then show as the address
        ' phone and its name in a span.
        d.Open("TsObjAddressReccontact.aspx?OBLID=" & id)
        d.Post("BtnSave", PageDriver.Fields("txtContactName", "张三", "txtContactTel", "021-1234"))
        d.Open("TsObjAddressRec.aspx?MainKey=" & id)
        Assert.Equal("021-1234", d.Value("txtAddressTel"))
        Assert.Contains(">张三</span>", d.Html)
    End Sub

    <Fact>
    Public Sub TsObjDepartmentRecSavesTheDepartmentOfTheObject()
        Dim d = PageDriver.Login(), obj = K("O")
        d.Open("TsObjDepartmentRec.aspx?ObjNo=" & obj)
        d.Post("BtnSave", PageDriver.Fields("mtDepartmentNo", "D01", "txtAPU8Code", "2202"))
        ' The object comes from ObjNo in the address, the department and code from the post.
        Assert.Equal("2202", CStr(PageDriver.Scalar("select APU8Code from TsObjDepartment where ObjectNo=@p0 and DepartmentNo='D01'", obj)))
    End Sub

    <Fact>
    Public Sub TsShipperSavesTheShipperOfTheCustomer()
        Dim d = PageDriver.Login(), obj = K("O")
        d.Open("TsShipper.aspx?ObjNo=" & obj)
        d.Post("BtnSave", PageDriver.Fields("txtShipper", "ABC Co", "ctShipperType", "1"))
        ' The object number from the address is saved as CustomerNo.
        Dim id = CInt(PageDriver.Scalar("select ShipperID from TsShipper where CustomerNo=@p0 and ShipperType=1", obj))
        d.Open("TsShipper.aspx?MainKey=" & id)
        Assert.Equal("ABC Co", d.Value("txtShipper"))
    End Sub
End Class
