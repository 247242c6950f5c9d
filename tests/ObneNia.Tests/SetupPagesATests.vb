' The system setup pages (captions, system values, constants, flow numbers, lists, desk top, tasks), driven through the running site.
Public Class SetupPagesATests
    ''' <summary>
    ''' Random suffixes and keys that keep the rows each test saves apart from those already there.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    <Fact>
    Public Sub SysCaptionRecUpdatesTheCaption()
        Dim d = PageDriver.Login()
        Dim t As String = "cap" & Rnd.Next(100000, 999999)
        ' Caption 7004001 is one whose Caption0 reads 新增一条记录; only Caption2 is posted and read
        ' back.
        d.Open("SysCaptionRec.aspx?MainKey=7004001")
        Assert.Equal("新增一条记录", d.Value("txtCaption0"))
        d.Post("BtnSave", PageDriver.Fields("txtCaption2", t))
        Assert.Contains("修改成功！", d.Html)
        Assert.Equal(t, CStr(PageDriver.Scalar("select Caption2 from SysCaption where CaptionIndex=7004001")))
    End Sub

    <Fact>
    Public Sub SystemSetRecSavesANewValueAndShowsIt()
        Dim d = PageDriver.Login()
        ' A setting index from 990000 to 998999, posted as text to the form and passed as a number
        ' to the query.
        Dim k As String = Rnd.Next(990000, 999999).ToString()
        d.Open("SystemSetRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("nmSetIndex", k, "txtSetDescription", "测试参数", "txtSetValue", "v" & k))
        Assert.Equal("v" & k, CStr(PageDriver.Scalar("select SetValue from SystemSet where SetIndex=@p0", CInt(k))))
        d.Open("SystemSetRec.aspx?MainKey=" & k)
        Assert.Equal("v" & k, d.Value("txtSetValue"))
        ' Reopened, the index field is read-only, so a saved setting keeps its key.
        Assert.Matches("name=""nmSetIndex""[^>]*readonly", d.Html)
    End Sub

    <Fact>
    Public Sub SysConstRecAddsAConstantToItsType()
        Dim d = PageDriver.Login()
        Dim v As String = Rnd.Next(1000, 999999).ToString()
        ' FatherKey picks the constant type 9000105 that the new constant joins.
        d.Open("SysConstRec.aspx?FatherKey=9000105")
        d.Post("BtnSave", PageDriver.Fields("txtConstValue", v, "txtLanguage0", "值" & v, "ctValidFlag", "1"))
        ' Scalar gives Nothing when no row matches, which the NotNull check relies on; the value
        ' is compared as a number.
        Dim idx = PageDriver.Scalar("select ConstIdx from SysConst where ConstTypeID=9000105 and ConstValue=@p0", CInt(v))
        Assert.NotNull(idx)
        ' After saving, the page still shows the posted name.
        Assert.Equal("值" & v, d.Value("txtLanguage0"))
        d.Open("SysConstRec.aspx?MainKey=" & idx.ToString())
        Assert.Equal(v, d.Value("txtConstValue"))
    End Sub

    <Fact>
    Public Sub SysConstTypeRecSavesANewType()
        Dim d = PageDriver.Login()
        Dim n As String = "类型" & Rnd.Next(100000, 999999)
        d.Open("SysConstTypeRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtConstTypeName", n, "txtTableName", "TestTable"))
        ' The new type is found by its random name, and its key is read from that row.
        Dim id = PageDriver.Scalar("select ConstTypeID from SysConstType where ConstTypeName=@p0", n)
        Assert.NotNull(id)
        d.Open("SysConstTypeRec.aspx?MainKey=" & id.ToString())
        Assert.Equal("TestTable", d.Value("txtTableName"))
    End Sub

    <Fact>
    Public Sub SysFlowNoRecEndsThePartsAtTheFirstNoneAndRefusesAUsedIndex()
        Dim d = PageDriver.Login()
        Dim k As String = Rnd.Next(800000, 899999).ToString()
        d.Open("SysFlowNoRec.aspx")
        ' Part 3 is -1 (none), so part 4, posted as 3, is saved as -1: the parts end at the first
        ' none, while part 2 keeps its 4.
        Dim form = PageDriver.Fields("nmFlowNoIndex", k, "txtDescription", "规则" & k, "txtFlowNoLength", "4", "ctValidFlag", "1",
                     "ctFlowIndex1", "0", "ctFlowIndex2", "4", "ctFlowIndex3", "-1", "ctFlowIndex4", "3")
        d.Post("BtnSave", form)
        Assert.Equal(4, CInt(PageDriver.Scalar("select FlowIndex2 from SysFlowNo where FlowNoIndex=@p0", CInt(k))))
        Assert.Equal(-1, CInt(PageDriver.Scalar("select FlowIndex4 from SysFlowNo where FlowNoIndex=@p0", CInt(k))))
        Assert.Contains("规则" & k, d.Html) ' the list of rules below the form
        ' Posting the same form again from a fresh page reuses the index and is refused.
        d.Open("SysFlowNoRec.aspx")
        d.Post("BtnSave", form)
        Assert.Contains("该索引号已存在", d.Html)
    End Sub

    <Fact>
    Public Sub SysFormListBtnRecSavesAButton()
        Dim d = PageDriver.Login()
        Dim n As String = "btn" & Rnd.Next(100000, 999999)
        d.Open("SysFormListBtnRec.aspx")
        ' The button is saved on list 9001 with valid flag 0, then found by its random name.
        d.Post("BtnSave", PageDriver.Fields("nmFormListIndex", "9001", "txtBtnName", n, "txtBtnCaption", "测试", "ctValidFlag", "0"))
        Dim id = PageDriver.Scalar("select FormListBtnID from SysFormListBtn where BtnName=@p0", n)
        Assert.NotNull(id)
        d.Open("SysFormListBtnRec.aspx?MainKey=" & id.ToString())
        Assert.Equal("测试", d.Value("txtBtnCaption"))
    End Sub

    <Fact>
    Public Sub SysFormSetListShowsTheListColumnsButTheKey()
        Dim d = PageDriver.Login()
        ' The list's columns are shown by their captions, all but the key.
        d.Open("SysFormSetList.aspx?MainKey=9001")
        Assert.Contains("<td class='Columnname'>说明</td>", d.Html)
        Assert.DoesNotContain("<td class='Columnname'>索引号</td>", d.Html)
    End Sub

    <Fact>
    Public Sub SysFormSetListDisablesADeletedFieldMissingFromTheUsersSettings()
        Dim f As Integer = Rnd.Next(800000, 899999)
        ' A list of its own with three fields; the third is marked deleted.
        Dim a = PageDriver.Scalar("insert into SysListDetail (FormListIndex, DBFieldIndex, OrderIndex) values (@p0, 900101, 1) returning ListDetailID", f)
        Dim b = PageDriver.Scalar("insert into SysListDetail (FormListIndex, DBFieldIndex, OrderIndex) values (@p0, 900102, 2) returning ListDetailID", f)
        Dim c = PageDriver.Scalar("insert into SysListDetail (FormListIndex, DBFieldIndex, OrderIndex, DeleteFlag) values (@p0, 900103, 3, 1) returning ListDetailID", f)
        ' The user's settings name only the first two fields, so the deleted third is listed but
        ' disabled.
        PageDriver.Scalar("insert into SysListUser (EmployeeNo, ListDetailID, OrderIndex) values ('admin', @p0, 1), ('admin', @p1, 2)", a, b)
        Dim d = PageDriver.Login()
        d.Open("SysFormSetList.aspx?MainKey=" & f)
        ' Its checkbox is found by the detail key in its id.
        Assert.Contains("disabled", Regex.Match(d.Html, "<input id='Chk" & c.ToString() & "'[^>]*>").Value)
    End Sub

    <Fact>
    Public Sub SysDeskTopItemRecSavesAnItemAndChecksItsName()
        Dim d = PageDriver.Login()
        Dim n As String = "item" & Rnd.Next(100000, 999999)
        d.Open("SysDeskTopItemRec.aspx")
        Assert.Contains("项目名称不能为空", d.Html) ' the input check the page names
        d.Post("BtnSave", PageDriver.Fields("txtItemName", n, "txtItemUrl", "Board.aspx", "nmDefWidth", "300", "nmOrderIndex", "2", "nmPreLevel", "5"))
        Dim id = PageDriver.Scalar("select DeskTopItemID from SysDeskTopItem where ItemName=@p0", n)
        Assert.NotNull(id)
        d.Open("SysDeskTopItemRec.aspx?MainKey=" & id.ToString())
        Assert.Equal("Board.aspx", d.Value("txtItemUrl"))
        ' The three numbers come back as posted.
        Assert.Equal("300 2 5", d.Value("nmDefWidth") & " " & d.Value("nmOrderIndex") & " " & d.Value("nmPreLevel"))
    End Sub

    <Fact>
    Public Sub SysDeskTopUserSetShowsTheEmployee()
        Dim d = PageDriver.Login()
        ' The admin employee's name is shown on the page.
        d.Open("SysDeskTopUserSet.aspx?MainKey=admin")
        Assert.Equal("系统管理员", d.Value("txtEmployeeNameC"))
    End Sub

    <Fact>
    Public Sub SysTaskDetailRecNeedsATimeForAOnceADayRun()
        Dim d = PageDriver.Login()
        Dim p As String = "plug" & Rnd.Next(100000, 999999)
        ' Task 7; daily type 0 runs once a day and so needs a time.
        d.Open("SysTaskDetailRec.aspx?MyID=7")
        d.Post("BtnSave", PageDriver.Fields("ctDailyType", "0", "txtTime", "", "txtPlugInName", p))
        Assert.Contains("时间格式不正确", d.Html)
        ' Nothing is saved when the time is refused.
        Assert.Null(PageDriver.Scalar("select TaskDetailID from SysTaskDetail where PlugInName=@p0", p))
        d.Post("BtnSave", PageDriver.Fields("ctDailyType", "0", "txtTime", "8:30", "txtPlugInName", p))
        ' "8:30" is stored as a time, 08:30:00.
        Assert.Equal("08:30:00", CStr(PageDriver.Scalar("select DailyTime from SysTaskDetail where PlugInName=@p0 and TaskID=7", p)))
    End Sub
End Class
