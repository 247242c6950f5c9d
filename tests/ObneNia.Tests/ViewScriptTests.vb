' The scripts the views run in the browser, run here by a script engine over the page as served,
' and the tabs the views open, followed as the browser resolves them.
Public Class ViewScriptTests

    ''' <summary>Runs the page's script blocks in order (those of src= as the browser loads them) over a
    ''' stand-in document holding the page's inputs by name (values in fields override); alerts go to alerts.</summary>
    Private Shared Function RunPageScripts(ByVal d As PageDriver, ByVal alerts As List(Of String), Optional ByVal fields As Dictionary(Of String, String) = Nothing) As Jint.Engine
        Dim values As New Dictionary(Of String, String)
        ' Collects every named input, select and textarea. d.Value gives each value, and a null
        ' becomes an empty string.
        For Each m As Match In Regex.Matches(d.Html, "<(?:input|select|textarea)\b[^>]*\bname=""([^""]+)""")
            values(m.Groups(1).Value) = If(d.Value(m.Groups(1).Value), "")
        Next
        If fields IsNot Nothing Then
            For Each f In fields : values(f.Key) = f.Value : Next
        End If
        Dim e As New Jint.Engine()
        ' Each alert call is stored in the list as a string, so the tests can assert on messages.
        e.SetValue("alert", New Action(Of Object)(Sub(o) alerts.Add(CStr(o))))
        ' F maps each name to an object with id and value. getElementById and getElementsByName
        ' both look up that same map, so scripts find an input by either. window is the global
        ' object.
        e.Execute("var F = {}, V = " & Text.Json.JsonSerializer.Serialize(values) & "; for (var k in V) F[k] = { id: k, value: V[k] };" &
                  "var document = { forms: {}, getElementById: function (i) { return F[i] || null; }, getElementsByName: function (n) { return F[n] ? [F[n]] : []; } }, window = this;")
        ' Singleline lets a script body span lines, and the lazy match stops at the first closing
        ' tag.
        For Each m As Match In Regex.Matches(d.Html, "<script\b([^>]*)>(.*?)</script>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Dim src = Regex.Match(m.Groups(1).Value, "src=""([^""]+)""")
            ' A src script is downloaded from its address resolved against the page's URL. Blocks
            ' run in page order, so later blocks see functions defined by earlier ones.
            e.Execute(If(src.Success, Text.Encoding.UTF8.GetString(d.Download(New Uri(New Uri(d.Url), src.Groups(1).Value).PathAndQuery)), m.Groups(2).Value))
        Next
        Return e
    End Function

    <Fact>
    Public Sub FeeRecsWorkTheUnitPriceOutOfATypedAmount()
        Dim d = PageDriver.Login()
        Dim confirmed = PageDriver.Scalar("insert into SvcAccount (ConfirmFlag, AccountType) values (1, 4) returning AccountID")
        For Each p In {"TMS/TMSFeeRec.aspx", "TMS/TMSCarFeeRec.aspx", "TMS/TMSConBillFeeRec.aspx", "TMS/TMSCopyFeeRec.aspx?AccountType=4&OrderFeeID=" & confirmed.ToString()}
            d.Open(p)
            Dim onkeyup = WebUtility.HtmlDecode(Regex.Match(d.Html, "<input[^>]*name=""nmTotalFeeAmount""[^>]*onkeyup=""([^""]+)""").Groups(1).Value)
            ' Typing 100 with 8 units gives a unit price of 100 / 8 = 12.5.
            Dim e = RunPageScripts(d, New List(Of String), PageDriver.Fields("nmUnitPrice", "", "nmUnit", "8", "nmTotalFeeAmount", "100"))
            e.Execute(onkeyup)
            Assert.Equal("12.5", e.Evaluate("F.nmUnitPrice.value").ToString())
            ' With 0 units, the typed price of 3 is left as it is.
            e.Execute("F.nmUnit.value = '0'; F.nmUnitPrice.value = '3';" & onkeyup)
            Assert.Equal("3", e.Evaluate("F.nmUnitPrice.value").ToString())
        Next
    End Sub

    <Fact>
    Public Sub ObjectRecShowsATakenNameBesideThePagesInputCheck()
        Dim d = PageDriver.Login()
        Dim n As String = "取名" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The object number reuses the same random suffix, with Substring(2) dropping the
        ' two-character prefix.
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ValidFlag) values (@p0, @p1, 1)", "TN" & n.Substring(2), n)
        d.Open("MTObjectRec.aspx?MTType=7")
        d.Post("BtnSave", PageDriver.Fields("txtObjectNameC", n, "txtRemberCode", "R" & n))
        Dim alerts As New List(Of String)
        Dim e = RunPageScripts(d, alerts)
        ' The duplicate-name alert must come from the saved page's own scripts, and the page's
        ' input check function must still be defined beside it.
        Assert.Contains(alerts, Function(a) a.Contains("中文名称已存在"))
        Assert.Equal("function", e.Evaluate("typeof SysChkFormInput").ToString())
    End Sub

    <Fact>
    Public Sub VoucherPagesInEitherFolderOpenTheirFeeTab()
        Dim d = PageDriver.Login()
        Dim v = PageDriver.Scalar("insert into FinVoucher (VoucherCode, VOverFlag, VConfirmFlag) values ('TAB-' || gen_random_uuid(), 0, 0) returning VoucherID")
        For Each p In {"TMS/TMSFeeVoucherRec.aspx", "TMS/TMSFinvoucherRec.aspx", "FMSFinvoucherRec.aspx"}
            d.Open(p & "?MainKey=" & v.ToString())
            ' The tab link is HTML-decoded and resolved against the current page's URL. Pages in
            ' either folder must therefore reach the same fee page with the voucher id and
            ' otype=1.
            Dim href = WebUtility.HtmlDecode(Regex.Match(d.Html, "id=""CtlTabExt1_702001"" href=""([^""]+)""").Groups(1).Value)
            d.Open(New Uri(New Uri(d.Url), href).PathAndQuery)
            Assert.EndsWith("/FMSHBLFeeQuickGroup.aspx?VoucherID=" & v.ToString() & "&otype=1", d.Url)
        Next
    End Sub
End Class
