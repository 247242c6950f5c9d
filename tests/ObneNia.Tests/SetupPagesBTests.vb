' The system setup pages (privileges, codes, EDI) and the dashboard, driven through the running site.
Public Class SetupPagesBTests
    ''' <summary>
    ''' One random source for the whole class. It supplies the suffixes that make each name or key
    ''' unique per run, so the lookups by name below find only the row this run created, even when
    ''' rows from earlier runs are still in the database.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>
    ''' Reads the integer shown in the element with the given id from the page the driver last
    ''' loaded; the number must follow the id attribute's closing quote and '&gt;' directly and may
    ''' carry a minus sign. Example: markup id="TotalWt"&gt;55&lt; gives 55. Without a match the
    ''' group value is empty, CInt throws and the test fails.
    ''' </summary>
    Private Shared Function Cell(ByVal d As PageDriver, ByVal id As String) As Integer
        Return CInt(Regex.Match(d.Html, "id=""" & id & """>(-?\d+)<").Groups(1).Value)
    End Function

    <Fact>
    Public Sub BoardShowsTheWeightsOfNewRows()
        ' The board is the landing page after login, so its cells are read here as baselines;
        ' every assertion below compares a difference from them, which keeps the test independent
        ' of rows other tests have added.
        Dim d = PageDriver.Login()
        Assert.EndsWith("Board.aspx", d.Url)
        Dim cargo = Cell(d, "CargoItemWT"), sec = Cell(d, "CargoItemWT1"), self = Cell(d, "CarTotalWT1"), other = Cell(d, "CarTotalWT2"), yday = Cell(d, "dSelfEmployed7")
        ' The returning clause hands back the new order's id, which the next statement binds as
        ' @p0 for both cargo items.
        Dim ob = PageDriver.Scalar("insert into SvcOrderBill (OBLInnerType, SectionNo) values (182, '015') returning OrderBillID")
        ' Two items on one order of section 015: 120 with code C1 and 999 with an empty code.
        PageDriver.Scalar("insert into TrkCargoItem (OrderBillID, CargoItemCodeNo, CargoItemWT) values (@p0, 'C1', 120), (@p0, '', 999)", ob)
        ' Two car bills of department UXA: operation type 1 with weight 30 dated yesterday, and
        ' operation type 2 with weight 7 dated today.
        PageDriver.Scalar("insert into TrkCarBill (DepartmentNo, CarBillOpType, CarTotalWT, MakingDate) values ('UXA', 1, 30, current_date - 1), ('UXA', 2, 7, current_date)")
        d.Open("Board.aspx")
        Assert.Equal(cargo + 120, Cell(d, "CargoItemWT"))    ' a cargo item without code counts nowhere
        ' The rise of 1119 is 120 + 999, so this cell takes both items of the order, the one with
        ' the empty code included.
        Assert.Equal(sec + 1119, Cell(d, "CargoItemWT1"))
        ' Car bills are split by operation type: the 30 of type 1 lands here and the 7 of type 2
        ' in the next cell.
        Assert.Equal(self + 30, Cell(d, "CarTotalWT1"))
        Assert.Equal(other + 7, Cell(d, "CarTotalWT2"))
        ' This cell gains the 30 of yesterday's type-1 bill and nothing of today's type-2 bill of
        ' 7.
        Assert.Equal(yday + 30, Cell(d, "dSelfEmployed7"))
    End Sub

    <Fact>
    Public Sub BoardCountsEachWeightOnceWhenAnOrderHasSeveralLines()
        Dim d = PageDriver.Login()
        Dim cargo = Cell(d, "CargoItemWT"), total = Cell(d, "TotalWt")
        Dim ob = PageDriver.Scalar("insert into SvcOrderBill (OBLInnerType, SectionNo) values (182, '017') returning OrderBillID")
        ' Two cargo lines (10 and 20) and, below, two consignment bills (50 and 5) on the same
        ' order. If the board joined both tables row by row, each sum would be doubled to 60 and
        ' 110; the expected 30 and 55 show each weight is counted once.
        PageDriver.Scalar("insert into TrkCargoItem (OrderBillID, CargoItemCodeNo, CargoItemWT) values (@p0, 'C1', 10), (@p0, 'C2', 20)", ob)
        PageDriver.Scalar("insert into SvcConBill (OrderBillID, TotalWt) values (@p0, 50), (@p0, 5)", ob)
        d.Open("Board.aspx")
        Assert.Equal(cargo + 30, Cell(d, "CargoItemWT"))
        Assert.Equal(total + 55, Cell(d, "TotalWt"))
    End Sub

    <Fact>
    Public Sub SysEDITypeRecSavesANewTypeAndKeepsIt()
        ' The random suffix keeps the type name unique, so the select by name below returns
        ' exactly this run's row.
        Dim d = PageDriver.Login(), n = "类型" & Rnd.Next(100000, 999999)
        d.Open("SysEDITypeRec.aspx")
        ' A blank record already carries the logged-in user's number as its maker.
        Assert.Equal("admin", d.Value("mtMakingPersonNo"))
        d.Post("BtnSave", PageDriver.Fields("nmEDIOpTypeIdx", "77", "txtEDIOpTypeName", n, "ctValidFlag", "1"))
        Dim id = PageDriver.Scalar("select EDIOpMTTypeID from SysEDIOpMTType where EDIOpTypeName=@p0", n)
        ' After the first save the page refers to the new key, so it now edits that record rather
        ' than a blank one.
        Assert.Contains("MainKey=" & id.ToString(), d.Html)
        ' The second save posts only the method field. The count below shows it updated the same
        ' row instead of inserting another with the same name.
        d.Post("BtnSave", PageDriver.Fields("txtEDIOpMethod", "TMS.Test"))
        ' The Long literal matches the bigint that count(*) yields.
        Assert.Equal(1L, PageDriver.Scalar("select count(*) from SysEDIOpMTType where EDIOpTypeName=@p0", n))
        ' Reopening by key proves the method was stored and is not just echoed back in the posted
        ' form.
        d.Open("SysEDITypeRec.aspx?MainKey=" & id.ToString())
        Assert.Equal("TMS.Test", d.Value("txtEDIOpMethod"))
    End Sub

    <Fact>
    Public Sub SysEDIObjectRecSavesWithAnEmptyStartRow()
        Dim d = PageDriver.Login(), n = "对象" & Rnd.Next(100000, 999999)
        d.Open("SysEDIObjectRec.aspx")
        ' The start row is posted empty on purpose: the save must still go through and create the
        ' row found by its description below.
        d.Post("BtnSave", PageDriver.Fields("txtEDIDesc", n, "txtRowStart", "", "ctEDIType", "1"))
        Dim id = PageDriver.Scalar("select EDIObjectID from SysEDIObject where EDIDesc=@p0", n)
        d.Open("SysEDIObjectRec.aspx?MainKey=" & id.ToString())
        Assert.Equal("1", d.Value("ctEDIType"))
        ' A second save with a start row of 3 must update the reopened record, and the select
        ' reads the stored value back.
        d.Post("BtnSave", PageDriver.Fields("txtRowStart", "3"))
        Assert.Equal(3, PageDriver.Scalar("select RowStart from SysEDIObject where EDIObjectID=@p0", id))
    End Sub

    <Fact>
    Public Sub SysEDIObjFieldRecSavesAField()
        Dim d = PageDriver.Login(), n = "F" & Rnd.Next(100000, 999999)
        d.Open("SysEDIObjFieldRec.aspx")
        ' The object id 5 and match column 4 are posted alongside the unique field name that the
        ' lookup uses.
        d.Post("BtnSave", PageDriver.Fields("nmEDIObjectID", "5", "txtFieldName", n, "nmMatchColIdx", "4"))
        Dim id = PageDriver.Scalar("select EDIObjFieldID from SysEDIObjField where FieldName=@p0", n)
        d.Open("SysEDIObjFieldRec.aspx?MainKey=" & id.ToString())
        Assert.Equal("4", d.Value("nmMatchColIdx"))
    End Sub

    <Fact>
    Public Sub SysEDIObjFieldRecSavesTheMustFlag()
        Dim d = PageDriver.Login(), n = "F" & Rnd.Next(100000, 999999)
        d.Open("SysEDIObjFieldRec.aspx")
        ' Only the must flag differs from the previous test, so this checks that that one field
        ' survives a save and a reopen.
        d.Post("BtnSave", PageDriver.Fields("nmEDIObjectID", "5", "txtFieldName", n, "ctMustFlag", "1"))
        Dim id = PageDriver.Scalar("select EDIObjFieldID from SysEDIObjField where FieldName=@p0", n)
        d.Open("SysEDIObjFieldRec.aspx?MainKey=" & id.ToString())
        Assert.Equal("1", d.Value("ctMustFlag"))
    End Sub

    <Fact>
    Public Sub SysPrvQryItemAndDetailRecSaveAConditionOnAnItem()
        ' The random index is at once the item's key: the page addresses the saved item by MainKey
        ' equal to this index, as the next assertion checks.
        Dim d = PageDriver.Login(), k = Rnd.Next(500000, 999999).ToString()
        d.Open("SysPrvQryItemRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("nmPrvItemIndex", k, "txtDescription", "部门" & k, "txtPrvFieldName", "DepartmentNo", "ctValidFlag", "1"))
        Assert.Contains("MainKey=" & k, d.Html)
        d.Open("SysPrvQryItemRec.aspx?MainKey=" & k)
        Assert.Equal("DepartmentNo", d.Value("txtPrvFieldName"))
        d.Open("SysPrvQryDtlRec.aspx")
        ' The detail is tied to its item only through the posted item index; the other fields
        ' (operator type 6, the placeholder value, one left bracket) are stored as given.
        d.Post("BtnSave", PageDriver.Fields("nmPrvItemIndex", k, "ctOperatorType", "6", "txtMyValue", "@CurrDep@", "ctBracketLeft", "1"))
        ' CInt makes the parameter an integer, to match the item index column rather than compare
        ' it with text.
        Dim id = PageDriver.Scalar("select PrvDetailID from SysPreviligeDetail where PrvItemIndex=@p0", CInt(k))
        d.Open("SysPrvQryDtlRec.aspx?MainKey=" & id.ToString())
        ' The detail page shows the description of its parent item, which it can only get by
        ' looking the item up through the stored index.
        Assert.Equal("部门" & k, d.Value("txtDescription"))
        Assert.Equal("6", d.Value("ctOperatorType"))
    End Sub

    <Fact>
    Public Sub SysPrvSystemKeepsTheCheckedObjectTypesAsBits()
        ' ObjTypePrv 2 is binary 010: only bit 1 is set.
        Dim id = PageDriver.Scalar("insert into SysPrevilige (PreviligeName, ObjTypePrv) values ('测试组', 2) returning PreviligeID")
        Dim d = PageDriver.Login()
        d.Open("SysPrvSystem.aspx?MainKey=" & id.ToString())
        ' So the page shows only checkbox index 1 as checked.
        Assert.Equal("1", d.Value("chkObjTypeIdx"))
        Assert.Contains("SysPrvQryItemRec.aspx?PreviligeID=" & id.ToString(), d.Html)
        ' Checking indexes 0 and 2 stores each index as its power of two: 2^0 + 2^2 = 1 + 4 = 5,
        ' and the earlier bit 1 is dropped.
        d.Post("BtnSave", PageDriver.Fields("chkObjTypeIdx", "0,2"))
        Assert.Equal(5, PageDriver.Scalar("select ObjTypePrv from SysPrevilige where PreviligeID=@p0", id))
    End Sub

    <Fact>
    Public Sub SysQRCodeRecChecksTheCodeAndSavesIt()
        Dim d = PageDriver.Login(), c = "QR" & Rnd.Next(1000000, 9999999)
        d.Open("SysQRCodeRec.aspx")
        ' A blank record renders the client check for an empty code, and the save button's script
        ' calls that check and stops the post when it fails.
        Assert.Contains("alert(""二维码不能为空"")", d.Html)
        Assert.Contains("if(!SysChkFormInput())return false", d.Html)
        d.Post("BtnSave", PageDriver.Fields("txtQRCode", c, "txtSubCode", "S1"))
        Dim id = PageDriver.Scalar("select QRCodeID from QRCodeTB where QRCode=@p0", c)
        ' The maker is filled with the logged-in user on save.
        Assert.Equal("admin", PageDriver.Scalar("select MakingPersonNo from QRCodeTB where QRCodeID=@p0", id))
        ' The page still holds the saved record, so this post updates it; reopening by key
        ' confirms the note.
        d.Post("BtnSave", PageDriver.Fields("txtUseNote", "用了"))
        d.Open("SysQRCodeRec.aspx?MainKey=" & id.ToString())
        Assert.Equal("用了", d.Value("txtUseNote"))
        ' The new button resets the form to a blank record with an empty code.
        d.Post("BtnNew")
        Assert.Equal("", d.Value("txtQRCode"))
    End Sub

    <Fact>
    Public Sub SysCodeMakeAddsAirWaybillsWithTheirCheckDigit()
        ' A random three-digit prefix with a dash keeps this run's waybills apart, so the LIKE
        ' count below sees only them.
        Dim d = PageDriver.Login(), p = Rnd.Next(100, 999) & "-"
        d.Open("SysCodeMake.aspx")
        ' Each code is seven serial digits plus a check digit equal to the serial mod 7. From
        ' 1234567 (check 5) to 1234570 (check 1) this makes four codes: 12345675, 12345686,
        ' 12345690, 12345701.
        d.Post("BtnSave", PageDriver.Fields("ctCodeType", "1", "txtMstCodeFrom", p & "12345675", "txtMstCodeTo", p & "12345701"))
        Assert.Contains("生成成功", d.Html)
        Assert.Equal(4L, PageDriver.Scalar("select count(*) from TsMBLCode where CodeType=1 and MBLCode like @p0", p & "%"))
        ' 1234569 mod 7 is 0, so the third code must end in 0.
        Assert.Equal(1L, PageDriver.Scalar("select count(*) from TsMBLCode where MBLCode=@p0", p & "12345690"))
        d.Open("SysCodeMake.aspx")
        ' An empty start number is refused with the error text, whatever the end number is.
        d.Post("BtnSave", PageDriver.Fields("txtMstCodeFrom", "", "txtMstCodeTo", "A1"))
        Assert.Contains("错误：起始号和结束号不能为空", d.Html)
    End Sub

    <Fact>
    Public Sub SysEDIExecSendsTheDataAndKeepsTheAnswer()
        Dim t = Rnd.Next(100000, 999999)
        ' The send address points at the site's own login page, so the send gets a real answer
        ' without any outside service; OBNENIA_URL overrides the default local address.
        PageDriver.Scalar("insert into SysEDIOpMTType (EDIOpTypeIdx, EDIOpTypeName, MTSendURL, ValidFlag) values (@p0, 'ping', @p1, 1)",
                          t, If(Environment.GetEnvironmentVariable("OBNENIA_URL"), "http://127.0.0.1:8080/") & "Login.aspx")
        ' A history row of this type with data 'old'; its key opens the execution page.
        Dim id = PageDriver.Scalar("insert into SysEDIOpHis (EDIOpTypeIdx, HisData) values (@p0, 'old') returning EDIOpHisID", t)
        Dim d = PageDriver.Login()
        d.Open("SysEDIExec.aspx?MainKey=" & id.ToString())
        Assert.Equal("old", d.Value("txtHisData"))
        ' Saving stores the edited data, sends it, and returns script that closes the window.
        d.Post("BtnSave", PageDriver.Fields("txtHisData", "new"))
        Assert.Contains("window.close()", d.Html)
        Assert.Equal("new", PageDriver.Scalar("select HisData from SysEDIOpHis where EDIOpHisID=@p0", id))
        ' The stored result is the reply to the send, and the login page's HTML contains its
        ' password field, so this shows the answer was kept.
        Assert.Contains("txtPassword", CStr(PageDriver.Scalar("select ResultData from SysEDIOpHis where EDIOpHisID=@p0", id)))
    End Sub
End Class
