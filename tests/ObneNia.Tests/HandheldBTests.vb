' Handheld pages, part B: notices on the handheld, the location scan, WeChat accounts and notices.
Public Class HandheldBTests
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>A notice from sFrom about bill 77 sent to sTo: its MessageID and the recipient row's ToPersonID.</summary>
    Private Shared Function Notice(ByVal s As String, ByVal sFrom As String, ByVal sTo As String) As Integer()
        ' MainID 77 ties every notice to the same bill, and the subject s goes into Substract.
        Dim m = CInt(PageDriver.Scalar("insert into MsgMessage (MakingPersonNo, MakingDate, Substract, Content, MainID) values (@p0, now(), @p1, 'body', 77) returning MessageID", sFrom, s))
        Return {m, CInt(PageDriver.Scalar("insert into MsgToPerson (MessageID, ToPersonNo) values (@p0, @p1) returning ToPersonID", m, sTo))}
    End Function

    <Fact>
    Public Sub ReceivedNoticeIsListedAndMarkedReadWhenOpened()
        ' u is both the recipient and a unique subject suffix, so the list and row checks match
        ' only this notice.
        Dim u = "U" & Rnd.Next(100000, 999999), n = Notice("S" & u, "admin", u)
        Dim d As New PageDriver()
        d.Open("WMSHandle/ScanMsgRecvList.aspx?UID=" & u)
        Assert.Contains("S" & u, d.Html)
        ' The list links to the notice page with the HTML-encoded &amp; between parameters.
        Assert.Contains($"ScanMsgRecvRec.aspx?ToPersonID={n(1)}&amp;MessageID={n(0)}&amp;UID={u}", d.Html)
        d.Open($"WMSHandle/ScanMsgRecvRec.aspx?ToPersonID={n(1)}&MessageID={n(0)}&UID={u}")
        Assert.Equal("S" & u, d.Value("txtSubstract"))
        Assert.Equal("0", d.Value("ctReadFlag"))   ' shows the state before this reading
        ' Opening the notice sets the stored ReadFlag to 1.
        Assert.Equal(1, CInt(PageDriver.Scalar("select ReadFlag from MsgToPerson where ToPersonID=@p0", n(1))))
    End Sub

    <Fact>
    Public Sub ReplyGoesToTheSenderAboutTheSameBill()
        Dim u = "U" & Rnd.Next(100000, 999999), n = Notice("S" & u, "admin", u)
        Dim d As New PageDriver()
        d.Open($"WMSHandle/ScanMessageReplyRec.aspx?MessageID={n(0)}&UID={u}")
        ' The reply subject defaults to "Re:" plus the original subject.
        Assert.Equal("Re:S" & u, d.Value("txtSubstract"))
        d.Post("", PageDriver.Fields("txtContent", "A" & u, "ImageButton1.x", "3", "ImageButton1.y", "3"))
        Dim m = CInt(PageDriver.Scalar("select MessageID from MsgMessage where Content=@p0 and MakingPersonNo=@p1 and MainID=77", "A" & u, u))
        ' The reply comes from u, keeps MainID 77 and goes to the original sender, admin.
        Assert.Equal("admin", CStr(PageDriver.Scalar("select ToPersonNo from MsgToPerson where MessageID=@p0", m)))
    End Sub

    <Fact>
    Public Sub ReplyKeepsTheSubjectTheUserWrites()
        Dim u = "U" & Rnd.Next(100000, 999999), n = Notice("S" & u, "admin", u)
        Dim d As New PageDriver()
        d.Open($"WMSHandle/ScanMessageReplyRec.aspx?MessageID={n(0)}&UID={u}")
        d.Post("", PageDriver.Fields("txtSubstract", "T" & u, "txtContent", "B" & u, "ImageButton1.x", "3", "ImageButton1.y", "3"))
        ' A subject the user types replaces the "Re:" default.
        Assert.Equal("T" & u, CStr(PageDriver.Scalar("select Substract from MsgMessage where Content=@p0 and MakingPersonNo=@p1", "B" & u, u)))
    End Sub

    <Fact>
    Public Sub LocationScanListsTheScannedLocationOnly()
        Dim k = "L" & Rnd.Next(100000, 999999)
        ' The second location's number extends the first one, for example L123456 and L123456X, so
        ' a prefix match would list both.
        PageDriver.Scalar("insert into MTLocation (LocationNo, WareHouseNo) values (@p0, 'W1'), (@p1, 'W2')", k, k & "X")
        Dim d As New PageDriver()
        d.Open("WMSHandle/ScanLCByPallet.aspx?MainKey=" & k)
        Assert.Contains("<td>" & k & "</td><td>W1</td>", d.Html)
        Assert.DoesNotContain(k & "X", d.Html)
    End Sub

    <Fact>
    Public Sub WeChatAccountIsSavedAndReopened()
        Dim d = PageDriver.Login(), k = "APP" & Rnd.Next(100000, 999999)
        d.Open("WXMTCustomerRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtCustomerName", "C" & k, "txtAppID", k, "ctCustomerType", "1"))
        Dim id = CInt(PageDriver.Scalar("select WXCustomerID from WXMTCustomer where AppID=@p0 and CustomerType=1", k))
        ' After the save the URL carries the new row's key.
        Assert.Contains("MainKey=" & id, d.Url)
        Assert.Equal("C" & k, d.Value("txtCustomerName"))
    End Sub

    <Fact>
    Public Sub NoticeSendsOnlyTheLeadingFilledFieldsToEachFollower()
        ' WeChat account 1 gets an AppID and secret before the send.
        PageDriver.Scalar("update WXMTCustomer set AppID='wxapp', AppSecret='sec' where WXCustomerID=1")
        Dim o = "o" & Rnd.Next(100000, 999999), id = CInt(PageDriver.Scalar("insert into WXMTUser (OpenID) values (@p0) returning WXUserID", o))
        ' Messages already received are counted, so Skip leaves only this send's messages and
        ' Single requires exactly one.
        Dim lKept As Integer = PageDriver.Received("WeiXin").Count
        Dim d = PageDriver.Login()
        d.Open("WXSendNotiMsg.aspx?KeyNo=" & id)
        ' MSG0 and MSG1 are sent, with MSG1 as keyword1. MSG2 is empty, so sending stops there and
        ' MSG3 would have been keyword3.
        d.Post("BtnSend", PageDriver.Fields("txtTempletID", "T1", "txtMSG0", "a", "txtMSG1", "b", "txtMSG2", "", "txtMSG3", "d"))
        Dim msg = Assert.Single(PageDriver.Received("WeiXin").Skip(lKept))
        Assert.Contains("""touser"":""" & o & """", msg)
        Assert.Contains("""keyword1"":{""value"":""b""}", msg)
        Assert.DoesNotContain("keyword3", msg)
    End Sub

    <Fact>
    Public Sub WeChatQueryWithoutABoundUserGoesToBinding()
        Dim d = PageDriver.Login()
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() d.Open("WeiXinApp_QueryInMainPicUI.aspx?OpenID=o1"))
        ' With no user bound to OpenID o1, the page redirects to binding and passes on its target
        ' page.
        Assert.Contains("UserBind.aspx?OpenID=o1&RedirUrl=QueryPriceUI.aspx", ex.Message)
    End Sub
End Class
