' The further system pages (QR codes, query settings, upload and API handlers, car bill departure,
' rail compensation, truck bill list), driven through the running site.
Public Class SystemMorePagesTests
    Private Shared ReadOnly Rnd As New Random()
    ''' <summary>
    ''' Base address of the running site, ending in a slash so relative paths can be appended
    ''' directly.
    ''' </summary>
    Private Shared ReadOnly Site As String = If(Environment.GetEnvironmentVariable("OBNENIA_URL"), "http://127.0.0.1:8080/")

    ''' <summary>Posts a body (text, or files as multipart) to a handler without a login.</summary>
    Private Shared Function Send(ByVal path As String, ByVal body As HttpContent) As String
        ' A fresh client carries no session cookie. Redirects are followed by default, so a bounce
        ' to the login page comes back as that page's HTML. Blocking on Result keeps the helper
        ' synchronous.
        Using c As New HttpClient()
            Return c.PostAsync(Site & path, body).Result.Content.ReadAsStringAsync().Result
        End Using
    End Function

    ''' <summary>
    ''' Pairs of name and content become file parts named after the key, with the key plus ".txt" as
    ''' file name. Example: Files("a", "one", "b", "two") sends a.txt holding "one" and b.txt
    ''' holding "two". An odd count of arguments runs past the end of the array.
    ''' </summary>
    Private Shared Function Files(ParamArray kv() As String) As MultipartFormDataContent
        Dim m As New MultipartFormDataContent()
        For i = 0 To kv.Length - 1 Step 2 : m.Add(New StringContent(kv(i + 1)), kv(i), kv(i) & ".txt") : Next
        Return m
    End Function

    ''' <summary>A folder of the site (src/) of this checkout.</summary>
    Private Shared Function SiteFolder(ParamArray aParts As String()) As String
        ' Walks up from the test binaries until a folder holds src/ObneNia.vbproj. If none does,
        ' the walk reaches the root, Parent becomes Nothing and the next FullName throws.
        Dim dir = New IO.DirectoryInfo(AppContext.BaseDirectory)
        Do Until IO.File.Exists(IO.Path.Combine(dir.FullName, "src", "ObneNia.vbproj")) : dir = dir.Parent : Loop
        Return IO.Path.Combine({dir.FullName, "src"}.Concat(aParts).ToArray())
    End Function

    <Fact>
    Public Sub SysQRCodeMakeMakesTheCodesAfterTheLastOne()
        Dim d = PageDriver.Login()
        d.Open("SysQRCodeMake.aspx")
        ' The page proposes the first new code. The lazy prefix and the greedy trailing digits
        ' split it so the number can be counted on.
        Dim m = Regex.Match(d.Value("txtQRCodeFrom"), "^(.*?)(\d+)$")
        d.Post("BtnSave", PageDriver.Fields("nmPrintQty", "2"))
        Assert.Contains("生成成功", d.Html)
        ' The second code keeps the digit width: for a proposed "QR000099" the digits "000099"
        ' plus one give "100", padded to "000100".
        Dim second = m.Groups(1).Value & (CLng(m.Groups(2).Value) + 1).ToString().PadLeft(m.Groups(2).Length, "0"c)
        ' Both the whole first code and its successor must exist and be marked unused.
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from QRCodeTB where QRCode in (@p0, @p1) and UseFlag=0", m.Value, second)))
        d.Open("SysQRCodeMake.aspx")
        ' With an end code whose form differs from the start code, the page reports the format
        ' mismatch error.
        d.Post("BtnSave", PageDriver.Fields("nmPrintQty", "0", "txtQRCodeTo", "X"))
        Assert.Contains("错误：起始号和结束号的格式不一致", d.Html)
    End Sub

    <Fact>
    Public Sub SysFormSetQryShowsSavedFieldsFirstAndAddsTheRestHidden()
        ' Finds the list detail of one field of query form 9301 to give it a saved setting.
        Dim id = PageDriver.Scalar("select ListDetailID from SysListDetail where FormListIndex=9301 and DBFieldIndex=930004")
        ' Removes every saved setting of admin for this form, so the single row inserted next is
        ' the only one that applies.
        PageDriver.Scalar("delete from SysListUser where EmployeeNo='admin' and ListDetailID in (select ListDetailID from SysListDetail where FormListIndex=9301)")
        ' One saved setting: shown, first in order, operator 5.
        PageDriver.Scalar("insert into SysListUser (EmployeeNo, ListDetailID, ShowFlag, OrderIndex, SQLOperator) values ('admin', @p0, 1, 1, 5)", id)
        Dim d = PageDriver.Login()
        d.Open("SysFormSetQry.aspx?MainKey=9301")
        ' The page has already been rendered, so removing the setting here leaves the assertions
        ' on the captured HTML intact.
        PageDriver.Scalar("delete from SysListUser where EmployeeNo='admin' and ListDetailID=@p0", id) ' the query of SysTreeTruckBillList follows these settings
        Dim h = d.Html
        ' The field with a saved setting is listed before a field without one.
        Assert.True(h.IndexOf("实际发车时间") < h.IndexOf("派车单号"))
        Assert.Contains("<option value='5' selected='selected'>", h)
        ' Whitespace is collapsed so the pattern works across lines. The unsaved field's row must
        ' hold a checkbox with no checked attribute and an empty label, so it is added but hidden.
        Assert.Matches("type='checkbox'>\s*<label[^>]*></label>(?:(?!</tr>).)*派车单号", Regex.Replace(h, "\s+", " "))
    End Sub

    <Fact>
    Public Sub TMSSetCompNumSavesTheCarrierCompensation()
        Dim id = PageDriver.Scalar("insert into WMSRailway (CompensateCount) values (2) returning RailwayID")
        Dim d = PageDriver.Login()
        ' The ids arrive in MainKeys, the plural parameter.
        d.Open("TMSSetCompNum.aspx?MainKeys=" & id.ToString())
        Assert.Equal("2", d.Value("nmCompensateCount"))
        ' A fractional count is accepted; the select below compares it as a Decimal.
        d.Post("BtnSave", PageDriver.Fields("nmCompensateCount", "7.5"))
        ' Success shows in a hidden lOK field set to 1.
        Assert.Contains("id=""lOK"" value=""1""", d.Html)
        Assert.Equal(7.5D, CDec(PageDriver.Scalar("select CompensateCount from WMSRailway where RailwayID=@p0", id)))
        ' The person who set the compensation is the logged-in user.
        Assert.Equal("admin", CStr(PageDriver.Scalar("select CompensatePersonNo from WMSRailway where RailwayID=@p0", id)))
    End Sub

    <Fact>
    Public Sub SysTreeTrkCarDateDepartsTheCarBillsAndTheirTruckBills()
        Dim a = PageDriver.Scalar("insert into TrkCarBill (CarBillStatus) values (0) returning TrkCarBillID")
        Dim b = PageDriver.Scalar("insert into TrkCarBill (CarBillStatus) values (0) returning TrkCarBillID")
        ' Bill a has two truck bills and bill b has one, three in all.
        PageDriver.Scalar("insert into SvcTruckBill (CarBillID) values (@p0), (@p0), (@p1)", a, b)
        Dim d = PageDriver.Login()
        ' Both car bill ids go in one comma-separated parameter.
        d.Open($"SysTreeTrkCarDate.aspx?TrkCarBillID={a},{b}")
        d.Post("BtnSave", PageDriver.Fields("dtCarActDepartDate", "2026-03-04 05:06"))
        Assert.Contains("Save Successfully!", d.Html)
        ' Both car bills are set to status 1 with the posted departure time.
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from TrkCarBill where TrkCarBillID in (@p0, @p1) and CarBillStatus=1 and CarActDepartDate='2026-03-04 05:06'", a, b)))
        ' All three truck bills follow their car bills: status 2 and the same time as actual
        ' departure.
        Assert.Equal(3L, CLng(PageDriver.Scalar("select count(*) from SvcTruckBill where CarBillID in (@p0, @p1) and StatusTruckFlag=2 and ActDepDate='2026-03-04 05:06'", a, b)))
    End Sub

    <Fact>
    Public Sub SysTreeTrkCarDateSaysWhenABillIsNotFound()
        Dim a = PageDriver.Scalar("insert into TrkCarBill (CarBillStatus) values (0) returning TrkCarBillID")
        Dim d = PageDriver.Login()
        ' The second id, -1, matches no car bill.
        d.Open($"SysTreeTrkCarDate.aspx?TrkCarBillID={a},-1")
        d.Post("BtnSave", PageDriver.Fields("dtCarActDepartDate", "2026-03-04 05:06"))
        Assert.DoesNotContain("Save Successfully!", d.Html)
        Assert.Contains("未找到车辆信息", d.Html)
        ' Instead of the success text the page shows the not-found message and sets lOK to 0.
        Assert.Contains("id=""lOK"" value=""0""", d.Html)
    End Sub

    <Fact>
    Public Sub SysTreeTruckBillListFindsTheTruckBillsByCode()
        Dim code = "TBQ" & Rnd.Next(100000, 999999)
        ' The random code, plus a decoy row that must stay out of the result.
        PageDriver.Scalar("insert into SvcTruckBill (TruckBillCode) values (@p0), ('other')", code)
        Dim d = PageDriver.Login()
        d.Open("SysTreeTruckBillList.aspx")
        ' Only the first six characters are queried (for "TBQ123456" that is "TBQ123"), so a
        ' partial code must still match. The empty target posts the form as the query control's go
        ' button.
        d.Post("", PageDriver.Fields("CtlQuery1$f930001", code.Substring(0, 6), "CtlQuery1$go", "查询"))
        Assert.Contains("<td>" & code & "</td>", d.Html)
        Assert.DoesNotContain("<td>other</td>", d.Html)
    End Sub

    <Fact>
    Public Sub UploadPagesKeepEachFileForItsRecord()
        Dim d = PageDriver.Login()
        d.Open("SysAllUploadCliNew.aspx?ParaMstKey=12&MTKeyNo=K1")
        ' The client page posts its form to the server handler with the same query parameters.
        Assert.Contains("action=""SysAllUploadSvr.aspx?ParaMstKey=12&MTKeyNo=K1""", d.Html)
        Dim key = "K" & Rnd.Next(100000, 999999)
        ' The driver's post carries the login, so both files are kept, each as a row for order 12
        ' and type 7.
        Dim r = d.PostBody("SysAllUploadSvr.aspx?ParaMstKey=12&MTType=7&MTKeyNo=" & key, Files("a", "one", "b", "two"))
        Assert.Contains("<IsOK>1</IsOK>", r)
        ' Both rows' paths lie under 0000, the same folder checked on disk below.
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from SvcOrderPic where MTKeyNo=@p0 and OrderBillID=12 and MTType=7 and PicPath like '0000%'", key)))
        ' Without a login the post is sent to the login page and keeps no file and no row.
        Dim anon = "N" & key
        Assert.Contains("Login.aspx?ReturnUrl=", Send("SysAllUploadSvr.aspx?ParaMstKey=12&MTKeyNo=" & anon, Files(anon, "one")))
        Assert.Equal(0L, CLng(PageDriver.Scalar("select count(*) from SvcOrderPic where MTKeyNo=@p0", anon)))
        Dim up = SiteFolder("UpLoadFiles", "0000")
        ' A file kept on disk would end with its original name, so an empty match shows nothing
        ' was written for the anonymous post.
        Assert.Empty(IO.Directory.GetFiles(up, "*" & anon & ".txt"))
        ' The object handler stores the same kind of row, but keyed by object type and number,
        ' keeping the original file name.
        r = d.PostBody("SysAllUploadSvrObject.aspx?ObjectType=2&ObjectNo=" & key, Files("c", "three"))
        Assert.Contains("<IsOK>1</IsOK>", r)
        Assert.Equal("c.txt", CStr(PageDriver.Scalar("select PicFileName from SvcOrderPic where ObjectNo=@p0 and ObjectType=2", key)))
        Assert.Contains("Login.aspx?ReturnUrl=", Send("SysAllUploadSvrObject.aspx?ObjectType=2&ObjectNo=" & anon, Files(anon, "three")))
        Assert.Equal(0L, CLng(PageDriver.Scalar("select count(*) from SvcOrderPic where ObjectNo=@p0", anon)))
        Assert.Empty(IO.Directory.GetFiles(up, "*" & anon & ".txt"))
        ' A kept file is sent as it is, a page among them too: the site never runs it.
        Dim page = New MultipartFormDataContent()
        ' The file part is named UpFile and given an .aspx name, with server markup as its
        ' content.
        page.Add(New StringContent("<%= 6*7 %>"), "UpFile", "p" & key & ".aspx")
        Assert.Contains("<IsOK>1</IsOK>", d.PostBody("SysAllUploadSvr.aspx?MTKeyNo=" & key, page))
        Dim path = CStr(PageDriver.Scalar("select PicPath from SvcOrderPic where PicFileName=@p0", "p" & key & ".aspx"))
        ' The path is stored with backslashes and is turned into a URL path here. The bytes
        ' downloaded must equal the uploaded markup unevaluated.
        Assert.Equal("<%= 6*7 %>", Text.Encoding.UTF8.GetString(d.Download("UpLoadFiles/" & path.Replace("\", "/"))))
    End Sub

    <Fact>
    Public Sub SysApiKeepsWhatAKnownMethodReceivesAndRefusesOthers()
        Dim method = "Test.In" & Rnd.Next(100000, 999999)
        ' Registers the method name as a valid incoming type under index 9303.
        PageDriver.Scalar("insert into SysEDIOpMTType (EDIOpTypeIdx, EDIOpMethod, MTInOutType, ValidFlag) values (9303, @p0, 1, 1)", method)
        ' The JSON body contains the method name, so the history row can be found with LIKE.
        Dim r = Send("SysApi.aspx?Method=" & method, New StringContent("{""n"":""" & method & """}"))
        Assert.Contains("""Result"":1", r)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from SysEDIOpHis where EDIOpTypeIdx=9303 and HisData like @p0", "%" & method & "%")))
        ' A method name with no registered type gets error code 002.
        Assert.Contains("""ErrorCode"":""002""", Send("SysApi.aspx?Method=No." & method, New StringContent("x")))
        ' A call with no method at all gets error code 001.
        Assert.Contains("""ErrorCode"":""001""", Send("SysApi.aspx", New StringContent(method)))
        ' The body of the call without a method is still logged, under type index 100 with a
        ' result flag of 0.
        Assert.Equal(0, CInt(PageDriver.Scalar("select ResultFlag from SysEDIOpMain where EDIOpTypeIdx=100 and DataContent=@p0", method)))
    End Sub

    <Fact>
    Public Sub BRIVEVIOPageWritesThePostUnderTheSiteFolder()
        Dim d = PageDriver.Login()
        d.Open("BRIVEVIOPage.aspx")
        Dim name = "t" & Rnd.Next(100000, 999999) & ".txt"
        Dim m = Files("SelectFile", "body-" & name)
        ' The view state taken from the opened page makes the site treat this multipart post as a
        ' postback of that page.
        m.Add(New StringContent(d.Value("__VIEWSTATE")), "__VIEWSTATE")
        d.PostBody("BRIVEVIOPage.aspx?FileName=" & name, m)
        ' The folder names are used exactly as the page writes them.
        Dim sd = SiteFolder("UpLoadFiels", "RALSAREL", "SD")
        ' the chosen file's own content only, not the whole form post around it
        Assert.Equal("body-" & name, IO.File.ReadAllText(IO.Path.Combine(sd, name)))
        ' Without a login the same post is sent to the login page and writes no file.
        m = Files("SelectFile", "body-x" & name)
        m.Add(New StringContent(d.Value("__VIEWSTATE")), "__VIEWSTATE")
        Assert.Contains("Login.aspx?ReturnUrl=", Send("BRIVEVIOPage.aspx?FileName=x" & name, m))
        Assert.False(IO.File.Exists(IO.Path.Combine(sd, "x" & name)))
    End Sub
End Class
