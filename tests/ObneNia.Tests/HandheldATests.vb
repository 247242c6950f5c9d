' Handheld pages, part A: the handheld login, its menus, the GPS and upload handlers.
Public Class HandheldATests
    ''' <summary>
    ''' OBNENIA_URL overrides the local default. The trailing slash lets relative paths such as
    ''' "WMSHandle/…" resolve under the base.
    ''' </summary>
    Private Shared ReadOnly Http As New HttpClient() With {.BaseAddress = New Uri(If(Environment.GetEnvironmentVariable("OBNENIA_URL"), "http://127.0.0.1:8080/"))}
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function Send(ByVal path As String, ByVal body As HttpContent) As String
        ' The raw bytes are decoded by hand because reading the body as a string would apply the
        ' header's charset.
        Return Text.Encoding.UTF8.GetString(Http.PostAsync(path, body).Result.Content.ReadAsByteArrayAsync().Result) ' UTF-8, though the header names gb2312
    End Function

    Private Shared Function HandleLogin(ByVal uid As String, ByVal pwd As String) As String
        ' OPType picks the operation, and 61500 is the one these tests use for login. LoginType 10
        ' is stored on the employee, as checked below.
        Dim x As String = "<MethodPara><OPType>61500</OPType><UID Value=""" & uid & """/><PWD Value=""" & pwd & """/><LoginType Value=""10""/></MethodPara>"
        Return Send("WMSHandle/HandleOperate.aspx", New StringContent(x, Text.Encoding.UTF8, "text/xml"))
    End Function

    Private Shared Function NewEmployee(ByVal inetFlag As Integer, ByVal validFlag As Integer) As String
        ' Every employee gets the password "pw" and a random number, so earlier runs don't
        ' collide.
        Dim no As String = "HH" & Rnd.Next(100000, 999999).ToString()
        PageDriver.Scalar("insert into MTEmployee (EmployeeNo, EmployeeNameC, Password, InetFlag, ValidFlag) values (@p0, @p1, 'pw', @p2, @p3)", no, "手持" & no, inetFlag, validFlag)
        Return no
    End Function

    <Fact>
    Public Sub HandleOperateLogsInOnlyAValidHandheldEmployeeWithItsPassword()
        Dim ok As String = NewEmployee(1024, 1)
        ' An employee with InetFlag 1024 and ValidFlag 1 is let in and sent to the WMS menu with
        ' its UID.
        Dim r As String = HandleLogin(ok, "pw")
        Assert.Contains("<Result>1</Result>", r)
        Assert.Contains("/WMSHandle/HandleMainWMS.aspx?UID=" & ok & "</URLShow>", r)
        Assert.Equal(10, CInt(PageDriver.Scalar("select LoginType from MTEmployee where EmployeeNo=@p0", ok)))
        ' A trailing space is not trimmed, so "pw " counts as a wrong password.
        Assert.Contains("<Result>0</Result><ErrMsg>密码错误!</ErrMsg>", HandleLogin(ok, "pw "))
        ' ValidFlag 0 is refused as a wrong user name.
        Assert.Contains("<Result>0</Result><ErrMsg>用户名错误!</ErrMsg>", HandleLogin(NewEmployee(1024, 0), "pw"))
        ' InetFlag 1023 instead of 1024 is refused in the same way.
        Assert.Contains("<Result>0</Result><ErrMsg>用户名错误!</ErrMsg>", HandleLogin(NewEmployee(1023, 1), "pw"))
        Assert.Contains("<Result>0</Result><ErrMsg>用户名不能为空!</ErrMsg>", HandleLogin("", "pw"))
        Dim other As String = Send("WMSHandle/HandleOperate.aspx", New StringContent("<MethodPara><OPType>12</OPType></MethodPara>", Text.Encoding.UTF8, "text/xml"))
        ' An unknown OPType gets a reply naming the number it received.
        Assert.Equal("<XMLMethodRet><Result>0</Result><ErrMsg>Unknown OPType 12!</ErrMsg></XMLMethodRet>", other)
    End Sub

    <Fact>
    Public Sub HandleRecvGPSKeepsThePositionUnderTheDriversNameAndForwardsIt()
        Dim no As String = NewEmployee(0, 1)
        ' A new PageDriver is used without logging in.
        Dim d As New PageDriver()
        d.Open("WMSHandle/HandleRecvGPS.aspx?UserNo=" & no & "&Longitude=121.5&Latitude=31.25&GPSType=2")
        ' The position is stored with the employee's name, "手持" plus the number, in Driver, and
        ' not with the number.
        Assert.Equal(121.5D, CDec(PageDriver.Scalar("select Longitude from SysGPS where Driver=@p0 and Latitude=31.25 and GPSType=2", "手持" & no)))
        ' The same query is passed on to the GPS receiver, and Received("GPSRecv") lists the
        ' forwarded URLs.
        Assert.Contains(PageDriver.Received("GPSRecv"), Function(u) u.Contains("/AWWeiXin/SysForm/SysGPSRecv.aspx?") AndAlso u.Contains("&UserNo=" & no & "&Longitude=121.5&Latitude=31.25&GPSType=2"))
    End Sub

    <Fact>
    Public Sub HandleUploadRecvKeepsTheFileAsAnOrderPicture()
        Dim name As String = "hh" & Rnd.Next(100000, 999999).ToString() & ".jpg"
        ' The file name travels Base64-encoded from UTF-8 bytes.
        Dim r As String = Send("WMSHandle/HandleUploadRecv.aspx?ParaFileName=" & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(name)) &
                               "&ParaType=1&ParaMstKey=77&FromType=2&OutID=5&PicDocumentNo=A,B&UserNo=admin", New ByteArrayContent(Text.Encoding.ASCII.GetBytes("JPEG")))
        ' ParaMstKey becomes OrderBillID and OutID becomes OutID1. PicDocumentNo "A,B" is stored
        ' without its comma as "AB".
        Dim id As Integer = CInt(PageDriver.Scalar("select OrderPicID from SvcOrderPic where PicFileName=@p0 and OrderBillID=77 and OutID1=5 and PicDocumentNo='AB'", name))
        ' The reply carries the new row's ID in its ReturenID element.
        Assert.Equal("<XMLMethodRet><Result>1</Result><ErrMsg>Upload File Successfully!</ErrMsg><ReturenID>" & id & "</ReturenID></XMLMethodRet>", r)
    End Sub

    <Fact>
    Public Sub MenusAndScanPagesOpen()
        Dim d As New PageDriver()
        ' The WMS menu links to the inbound menu with the same UID.
        Assert.Contains("/WMSHandle/HandleMainIn.aspx?UID=u1""", d.Open("WMSHandle/HandleMainWMS.aspx?UID=u1"))
        For Each p As String In {"HandleMainIn", "HandleMainOut", "HandleMainInWH", "HandleMainScan", "HandleMainTMS", "HandleMainPAD", "HandleMainWP", "QRCode", "HandleWMSOP"}
            ' Each of these pages opens without a login and renders through to </html>.
            Assert.Contains("</html>", d.Open("WMSHandle/" & p & ".aspx?UID=u1"))
        Next
        ' HandleOpMsg is fetched with GET and decoded as UTF-8. Its message body ends with the
        ' UID.
        Assert.Contains(" UID=u1</MsgBody>", Text.Encoding.UTF8.GetString(Http.GetByteArrayAsync("WMSHandle/HandleOpMsg.aspx?UID=u1").Result))
        Dim l = PageDriver.Login()
        For Each p As String In {"B2CScanCheck", "B2CScanChkMatch", "B2CScanChkSingle", "B2CScanChkSub", "B2CScanOut", "B2CScanWeight"}
            ' The B2C scan pages need the login and each one offers a barcode field.
            Assert.Contains("txtBarCode", l.Open("WMSHandle/" & p & ".aspx"))
        Next
    End Sub

    <Fact>
    Public Sub HandleMainWMSInventoryShowsAStockTaking()
        Dim id As Integer = CInt(PageDriver.Scalar("insert into WMSInventory (InventoryBarCode, WareHouseNo, CustomerNo, Note) values ('INV-T', '001', '0001', '盘点') returning InventoryID"))
        Dim d As New PageDriver()
        d.Open("WMSHandle/HandleMainWMSInventory.aspx?InventoryID=" & id)
        ' The stock-taking record is loaded by InventoryID into its fields.
        Assert.Equal("INV-T", d.Value("txtInventoryBarCode"))
        Assert.Equal("001", d.Value("mtWareHouseNo"))
        Assert.Equal("盘点", d.Value("txtNote"))
    End Sub
End Class
