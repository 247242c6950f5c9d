' The "Other" pages: notices, the location-status charts, the billing dashboard and the test pages.
Public Class OtherPagesTests
    ''' <summary>
    ''' Source of unique suffixes for notice subjects and location numbers across runs.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function Cell(ByVal d As PageDriver, ByVal id As String) As Decimal
        ' Reads the number written directly inside the element with that id. If the markup around
        ' it changes, the match is empty and CDec("") throws.
        Return CDec(Regex.Match(d.Html, "id=""" & id & """>(-?[\d.]+)<").Groups(1).Value)
    End Function

    ''' <summary>The chart's values as its image's alt text gives them ("name=value; ...").</summary>
    Private Shared Function Chart(ByVal d As PageDriver) As String
        ' Only the base64 PNG image with id pre is read. A failed match gives an empty string, the
        ' same result as an empty alt text.
        Return Regex.Match(d.Html, "<img id=""pre"" src=""data:image/png;base64,[^""]+"" alt=""([^""]*)""").Groups(1).Value
    End Function

    <Fact>
    Public Sub MessageSendRecSavesANoticeAndSendsItOnlyWithARecipient()
        Dim d = PageDriver.Login(), n = "通知" & Rnd.Next(100000, 999999)
        d.Open("MessageSendRec.aspx")
        ' The author field defaults to the logged-in user.
        Assert.Equal("admin", d.Value("mtMakingPersonNo"))
        d.Post("BtnSave", PageDriver.Fields("txtSubstract", n, "txtContent", "正文", "nmLevelCount", "2"))
        Dim id = CInt(PageDriver.Scalar("select MessageID from MsgMessage where Substract=@p0", n))
        ' Without an explicit end date, the notice stays valid for seven days from its making
        ' date.
        Assert.Equal(CDate(PageDriver.Scalar("select MakingDate from MsgMessage where MessageID=@p0", id)).AddDays(7),
                     CDate(PageDriver.Scalar("select ValidToDate from MsgMessage where MessageID=@p0", id)))
        d.Open("MessageSendRec.aspx?MainKey=" & id)
        ' Sending with no recipients shows the error and leaves MSGStatus at 0.
        d.Post("BtnSend")
        Assert.Contains("请选择至少一个发送人!", d.Html)
        Assert.Equal(0, CInt(PageDriver.Scalar("select MSGStatus from MsgMessage where MessageID=@p0", id)))
        ' the list buttons' OnAdd()/OnRemove() hand the ticked rows to their stored code, as here
        d.Open("MessageSendRec.aspx?MainKey=" & id)
        Assert.Contains("onclick=""OnAdd()""", d.Html)
        Assert.Contains("function OnAdd()", d.Html)
        ' OPType 920201 adds recipients: Para1 is the notice ID and Para2 a comma-separated list
        ' of employee numbers. The duplicate in the list and the repeated call below still leave
        ' one MsgToPerson row, so an already listed recipient is not added twice.
        Assert.Contains("<IsOK>1</IsOK>", ScriptPrintTests.Ajax("<MethodPara><OPType>920201</OPType><AjaxType>1</AjaxType><Para1 Value=""" & id & """/><Para2 Value=""admin,admin""/></MethodPara>"))
        ScriptPrintTests.Ajax("<MethodPara><OPType>920201</OPType><AjaxType>1</AjaxType><Para1 Value=""" & id & """/><Para2 Value=""admin""/></MethodPara>")
        Assert.Equal(1L, PageDriver.Scalar("select count(*) from MsgToPerson where MessageID=@p0", id))
        d.Open("MessageSendRec.aspx?MainKey=" & id)
        Assert.Matches("CtlListView1\$chk"" value=""\d+"" /></td><td>admin</td>", d.Html)   ' the recipients, not the employees to pick from
        Assert.Contains("function OnRemove()", d.Html)
        Dim toId = PageDriver.Scalar("select ToPersonID from MsgToPerson where MessageID=@p0", id)
        ' OPType 920101 removes a recipient by its ToPersonID, not by employee number.
        ScriptPrintTests.Ajax("<MethodPara><OPType>920101</OPType><AjaxType>1</AjaxType><Para1 Value=""" & id & """/><Para2 Value=""" & toId.ToString() & """/></MethodPara>")
        Assert.Equal(0L, PageDriver.Scalar("select count(*) from MsgToPerson where MessageID=@p0", id))
        ' Re-adds admin so the following send has a recipient and sets MSGStatus to 1.
        ScriptPrintTests.Ajax("<MethodPara><OPType>920201</OPType><AjaxType>1</AjaxType><Para1 Value=""" & id & """/><Para2 Value=""admin""/></MethodPara>")
        d.Open("MessageSendRec.aspx?MainKey=" & id)
        d.Post("BtnSend")
        Assert.Equal(1, CInt(PageDriver.Scalar("select MSGStatus from MsgMessage where MessageID=@p0", id)))
        d.Open("MessageSendRec.aspx?MainKey=" & id)
        Assert.Matches("name=""txtSubstract""[^>]*readonly", d.Html)    ' a sent notice is locked
    End Sub

    <Fact>
    Public Sub MessageSendRecStillListsTheRecipientsAfterASave()
        Dim d = PageDriver.Login(), n = "通知" & Rnd.Next(100000, 999999)
        ' The notice and its recipient are inserted directly, so the only post the page sees is
        ' the save.
        Dim id = CInt(PageDriver.Scalar("insert into MsgMessage (MakingPersonNo, MakingDate, Substract, Content) values ('admin', now(), @p0, '正文') returning MessageID", n))
        PageDriver.Scalar("insert into MsgToPerson (MessageID, ToPersonNo) values (@p0, 'admin')", id)
        d.Open("MessageSendRec.aspx?MainKey=" & id)
        ' After a save, the page must still render the recipient list and the add button, not the
        ' employee picker.
        d.Post("BtnSave", PageDriver.Fields("txtContent", "改过"))
        Assert.Matches("CtlListView1\$chk"" value=""\d+"" /></td><td>admin</td>", d.Html)
        Assert.Contains("onclick=""OnAdd()""", d.Html)
    End Sub

    <Fact>
    Public Sub ChartsCountTheLocationsOfTheWarehouseByStatus()
        ' The login's warehouse is read before the charts are opened; coalesce turns a missing
        ' warehouse into an empty string so it can be bound as a parameter.
        Dim k = Rnd.Next(100000, 999999).ToString(), wh = CStr(PageDriver.Scalar("select coalesce(WareHouseNo, '') from MTEmployee where EmployeeNo='admin'"))
        Dim d = PageDriver.Login()
        d.Open("FormLCStatus.aspx?Title=T")
        Dim before = Chart(d)
        ' Two status-100 locations go into the login's warehouse and one status-1 location into
        ' another warehouse. The whole alt text is compared below, so only the 已配库位 count may
        ' change, by exactly 2.
        PageDriver.Scalar("insert into MTLocation (LocationNo, WareHouseNo, LCStatus) values (@p0 || 'a', @p1, 100), (@p0 || 'b', @p1, 100), (@p0 || 'c', 'X' || @p0, 1)", k, wh)
        d.Open("FormLCStatus.aspx?Title=T")
        Dim m = Regex.Match(before, "已配库位=(\d+)")
        Assert.Equal(before.Replace(m.Value, "已配库位=" & (CInt(m.Groups(1).Value) + 2)), Chart(d))
        d.Open("LCPressurePic.aspx?Type=2&Title=T")
        before = Chart(d)
        ' One status-3 location in warehouse 00028 must raise the 保留库位 count of the Type=2 chart
        ' by one and leave every other series alike.
        PageDriver.Scalar("insert into MTLocation (LocationNo, WareHouseNo, LCStatus) values (@p0 || 'd', '00028', 3)", k)
        d.Open("LCPressurePic.aspx?Type=2&Title=T")
        m = Regex.Match(before, "保留库位=(\d+)")
        Assert.Equal(before.Replace(m.Value, "保留库位=" & (CInt(m.Groups(1).Value) + 1)), Chart(d))
        d.Open("LCPressurePic.aspx?Type=7")
        Assert.Equal("", Chart(d))    ' a type outside 1 to 3 draws an empty series
    End Sub

    <Fact>
    Public Sub BoardBMSAgesOpenAmountsAndSumsTheLastDays()
        Dim d = PageDriver.Login()
        d.Open("BoardBMS.aspx")
        ' Baselines are taken first, because the shared database already holds other invoices.
        Dim ar30 = Cell(d, "ARAging30"), ap0 = Cell(d, "APAging0"), all30 = Cell(d, "Aging30"), dap = Cell(d, "dAPmoney7"), dgm = Cell(d, "dGrossMargin7")
        ' on conflict do nothing lets reruns reuse the fee object.
        PageDriver.Scalar("insert into MTObject (ObjectNo) values ('OTHC1') on conflict do nothing")
        ' Each row is days ago, CreditDebitType, FirstSHFlag, total and written off. Row 1 is 35
        ' days old and receivable: 1000 − 100 = 900 in the 30-day buckets. Row 2 is one day old
        ' and payable: 650 raises AP and the seven-day payables and lowers the margin. Row 3 has
        ' FirstSHFlag 0. Row 4 has 80 − 80 = 0 open.
        For Each row In {({35, 1, 1, 1000, 100}), ({1, 0, 1, 650, 0}), ({35, 1, 0, 500, 0}), ({35, 1, 1, 80, 80})}
            ' Adding nine hours keeps each invoice inside its day.
            Dim inv = PageDriver.Scalar("insert into SvcInvoice (InvoiceDate, CreditDebitType, FirstSHFlag) values (current_date - @p0 + interval '9 hours', @p1, @p2) returning InvoiceID", row(0), row(1), row(2))
            PageDriver.Scalar("insert into SvcAccount (FeeObjectNo, TotalFeeAmount, OverFeeAmount, InvoID) values ('OTHC1', @p0, @p1, @p2)", row(3), row(4), inv)
        Next
        d.Open("BoardBMS.aspx")
        Assert.Equal(ar30 + 900, Cell(d, "ARAging30"))    ' open amount; unchecked and settled lines left out
        Assert.Equal(all30 + 900, Cell(d, "Aging30"))
        Assert.Equal(ap0 + 650, Cell(d, "APAging0"))
        Assert.Equal(dap + 650, Cell(d, "dAPmoney7"))
        Assert.Equal(dgm - 650, Cell(d, "dGrossMargin7"))
    End Sub

    <Fact>
    Public Sub TestPagesShowWhatTheyAreGiven()
        Dim d = PageDriver.Login()
        ' The page echoes its AppType parameter into a div.
        d.Open("AAAA.aspx?AppType=3")
        Assert.Contains("<div id=""AppType"">3</div>", d.Html)
        d.Open("TestCtl.aspx")
        Assert.Equal("5", d.Value("ctStkGetType"))
        ' TestCtl answers by listing each control's value, separated by <BR>. StkGetType is not
        ' overridden, so it keeps its default of 5.
        d.Post("BtnSave", PageDriver.Fields("nmTrkQty", "7", "CtlMT4", "00009"))
        Assert.StartsWith("StkGetType=5<BR>", d.Html)
        Assert.Contains("<BR>CtlMT4=00009<BR>nmTrkQty=7<BR>", d.Html)
        d.Open("TestEditGridList.aspx")
        Assert.Equal("admin", d.Value("CtlEditGrid1$0_1"))    ' the query's default: the login's own row
        ' Value gives Nothing for a field the page does not render, so the grid has exactly one
        ' row.
        Assert.Null(d.Value("CtlEditGrid1$1_1"))
        d.Open("Test_M.aspx")
        ' The remaining pages are only checked to render.
        Assert.Contains("id=""Form1""", d.Html)
        d.Open("BoardWMS_v1.aspx")
        Assert.Contains("<title>", d.Html)
    End Sub
End Class
