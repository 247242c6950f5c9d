' The tests share one running site and database: run them one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the site's pages as a browser does: cookies, redirects, the current form posted back.</summary>
Public Class PageDriver
    ''' <summary>
    ''' The default must end in a slash: Uri resolves a relative path against the base's directory,
    ''' so without the slash the last segment would be replaced.
    ''' </summary>
    Private Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("OBNENIA_URL"), "http://127.0.0.1:8080/")
    ''' <summary>
    ''' Both addresses can be redirected with environment variables so the same tests can run
    ''' against another site or database.
    ''' </summary>
    Private Shared ReadOnly ConnString As String = If(Environment.GetEnvironmentVariable("OBNENIA_DB"),
        "Host=127.0.0.1;Port=5432;Database=obnenia;Username=obnenia;Password=obnenia")
    ''' <summary>
    ''' Matches name, name="v", name='v' or name=v. A bare attribute such as checked or disabled
    ''' matches with no value group and ends up as an empty string, so callers test for it with
    ''' ContainsKey.
    ''' </summary>
    Private Shared ReadOnly Attr As New Regex("([^\s=/>]+)(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+)))?")
    ''' <summary>
    ''' Each driver has its own cookie container, so the session cookie from Login is kept for all
    ''' later requests of that driver and of no other. Redirects are followed automatically.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = True})
    Private _html As String = ""
    ''' <summary>
    ''' After each response this holds the final address, and Post resolves the form action against
    ''' it.
    ''' </summary>
    Private _url As String = BaseUrl

    Public Shared Function Login(Optional user As String = "admin", Optional password As String = "admin") As PageDriver
        Dim d As New PageDriver()
        ' The login page is fetched first so the post carries its hidden fields.
        d.Open("Login.aspx")
        d.Post("btnLogin", New Dictionary(Of String, String) From {{"txtUser", user}, {"txtPassword", password}})
        Return d
    End Function

    ''' <summary>GET (relative to site root), keeps the form.</summary>
    Public Function Open(ByVal path As String) As String
        ' The leading slash is trimmed so the path stays under BaseUrl instead of resolving to the
        ' host root.
        Return Send(New HttpRequestMessage(HttpMethod.Get, New Uri(New Uri(BaseUrl), path.TrimStart("/"c))))
    End Function

    ''' <summary>GET a file (relative to site root): its bytes, as sent.</summary>
    Public Function Download(ByVal path As String) As Byte()
        ' Download goes through the same client and cookies but does not touch _html or _url, so
        ' the current form can still be posted afterwards. A non-success status throws.
        Using resp = client.Send(New HttpRequestMessage(HttpMethod.Get, New Uri(New Uri(BaseUrl), path.TrimStart("/"c))))
            resp.EnsureSuccessStatusCode()
            Return resp.Content.ReadAsByteArrayAsync().Result
        End Using
    End Function

    ''' <summary>POSTs a body as it is (relative to site root) in this session; gives the answer.</summary>
    Public Function PostBody(ByVal path As String, ByVal body As HttpContent) As String
        Return Send(New HttpRequestMessage(HttpMethod.Post, New Uri(New Uri(BaseUrl), path.TrimStart("/"c))) With {.Content = body})
    End Function

    ''' <summary>Posts the current form as a browser would; `fields` override what the form holds.</summary>
    Public Function Post(Optional ByVal eventTarget As String = "", Optional ByVal fields As IDictionary(Of String, String) = Nothing) As String
        ' Only the first form is used; the lazy match stops at the first closing tag, and
        ' Singleline lets it span lines.
        Dim form = Regex.Match(_html, "<form\b([^>]*)>(.*?)</form>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        If Not form.Success Then Throw New InvalidOperationException("no form on " & _url)
        ' The event target is passed on so that, of all the submit buttons, only the clicked one
        ' is sent.
        Dim values = FormValues(form.Groups(2).Value, eventTarget)
        ' The target is sent both as __EVENTTARGET and, when it is a submit input, as the button's
        ' own name and value, so either kind of postback handler sees the click.
        values("__EVENTTARGET") = eventTarget
        If Not values.ContainsKey("__EVENTARGUMENT") Then values("__EVENTARGUMENT") = ""
        If fields IsNot Nothing Then
            ' Overrides are applied last, so they replace parsed values and can add fields the
            ' form does not contain.
            For Each f In fields : values(f.Key) = f.Value : Next
        End If
        ' An empty or missing action resolves to the current page.
        Dim action = Attrs(form.Groups(1).Value).GetValueOrDefault("action", "")
        Return Send(New HttpRequestMessage(HttpMethod.Post, New Uri(New Uri(_url), action)) With {.Content = New FormUrlEncodedContent(values)})
    End Function

    ''' <summary>Posts the current form as Post does, with a file chosen in input fileField (multipart).</summary>
    Public Function PostFile(ByVal eventTarget As String, ByVal fileField As String, ByVal fileName As String, ByVal content As Byte(), Optional ByVal fields As IDictionary(Of String, String) = Nothing) As String
        Dim form = Regex.Match(_html, "<form\b([^>]*)>(.*?)</form>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        Dim values = FormValues(form.Groups(2).Value, eventTarget)
        values("__EVENTTARGET") = eventTarget
        If fields IsNot Nothing Then
            For Each f In fields : values(f.Key) = f.Value : Next
        End If
        Dim body As New MultipartFormDataContent()
        ' Each form value becomes a string part named after its field, ahead of the file part.
        For Each v In values : body.Add(New StringContent(v.Value), v.Key) : Next
        body.Add(New ByteArrayContent(content), fileField, fileName)
        Dim action = Attrs(form.Groups(1).Value).GetValueOrDefault("action", "")
        Return Send(New HttpRequestMessage(HttpMethod.Post, New Uri(New Uri(_url), action)) With {.Content = body})
    End Function

    Public ReadOnly Property Html As String
        Get
            Return _html
        End Get
    End Property

    ''' <summary>The address after redirects.</summary>
    Public ReadOnly Property Url As String
        Get
            Return _url
        End Get
    End Property

    ''' <summary>Current value of a form field.</summary>
    Public Function Value(ByVal name As String) As String
        Dim v As String = Nothing
        ' Parses the whole page, not only the first form. A later field with the same name wins,
        ' and a missing field leaves v as Nothing.
        FormValues(_html, "").TryGetValue(name, v)
        Return v
    End Function

    ''' <summary>Form fields from name, value pairs: Fields("txtA", "1", "txtB", "2").</summary>
    Public Shared Function Fields(ParamArray kv() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        ' Arguments are taken as key, value pairs; a repeated key keeps its last value, and an odd
        ' count throws on the final index.
        For i = 0 To kv.Length - 1 Step 2 : d(kv(i)) = kv(i + 1) : Next
        Return d
    End Function

    ''' <summary>What a stand-in of stubs/ (SmtpSink, WeiXin, GPSRecv: start.sh runs them) has received, oldest first.</summary>
    Public Shared Function Received(ByVal strStandIn As String) As List(Of String)
        Dim strDir As String = AppContext.BaseDirectory
        ' Walks up from the test binaries until it reaches the folder that holds start.sh.
        Do Until IO.File.Exists(IO.Path.Combine(strDir, "start.sh"))
            strDir = IO.Path.GetDirectoryName(strDir.TrimEnd(IO.Path.DirectorySeparatorChar))
        Loop
        strDir = IO.Path.Combine(strDir, ".run", strStandIn)
        ' Nothing received yet gives an empty list rather than an error.
        If Not IO.Directory.Exists(strDir) Then Return New List(Of String)
        Return IO.Directory.GetFiles(strDir).OrderBy(Function(f) f).Select(Function(f) IO.File.ReadAllText(f)).ToList()
    End Function

    ''' <summary>Reads one value from the database; parameters are @p0, @p1 ...</summary>
    Public Shared Function Scalar(ByVal sql As String, ParamArray args() As Object) As Object
        ' Opens a fresh connection per call. Arguments bind by position as p0, p1 and so on, and
        ' Nothing is sent as NULL.
        Using cn As New NpgsqlConnection(ConnString)
            cn.Open()
            Using cmd As New NpgsqlCommand(sql, cn)
                For i = 0 To args.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, If(args(i), DBNull.Value))
                Next
                Dim r = cmd.ExecuteScalar()
                ' DBNull and statements with no result both come back as Nothing.
                Return If(TypeOf r Is DBNull, Nothing, r)
            End Using
        End Using
    End Function

    Private Function Send(ByVal req As HttpRequestMessage) As String
        Using resp = client.Send(req)
            ' The body and final address are stored before the status check, so after a failure
            ' Html and Url still show the error page.
            _html = resp.Content.ReadAsStringAsync().Result
            _url = resp.RequestMessage.RequestUri.ToString()
            If CInt(resp.StatusCode) >= 400 Then
                ' Style and script blocks are dropped first so their code does not reach the
                ' message; tags then become spaces.
                Dim text = Regex.Replace(Regex.Replace(_html, "<(style|script)\b.*?</\1>", "", RegexOptions.Singleline), "<[^>]+>", " ")
                text = Regex.Replace(WebUtility.HtmlDecode(text), "\s+", " ").Trim()
                ' Left caps the text at 600 characters.
                Throw New HttpRequestException($"HTTP {CInt(resp.StatusCode)} at {_url}: {Left(text, 600)}")
            End If
            Return _html
        End Using
    End Function

    ''' <summary>What a browser sends from this form: inputs (checked boxes only), selects, textareas;
    ''' of the submit buttons only the one named eventTarget.</summary>
    Private Shared Function FormValues(ByVal body As String, ByVal clicked As String) As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)
        ' The backreference \3 makes a select or textarea match only its own closing tag.
        Dim fieldRx As New Regex("<(input)\b([^>]*)>|<(select|textarea)\b([^>]*)>(.*?)</\3>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        For Each m As Match In fieldRx.Matches(body)
            Dim a = Attrs(If(m.Groups(1).Success, m.Groups(2).Value, m.Groups(4).Value))
            Dim name = a.GetValueOrDefault("name", "")
            ' Unnamed and disabled fields are never sent, as in a browser.
            If name = "" OrElse a.ContainsKey("disabled") Then Continue For
            If m.Groups(1).Success Then
                Select Case a.GetValueOrDefault("type", "text").ToLowerInvariant()
                    Case "checkbox", "radio"
                        ' Only ticked boxes are sent, with "on" when they have no value. Several
                        ' ticked boxes with one name keep only the last value.
                        If a.ContainsKey("checked") Then values(name) = a.GetValueOrDefault("value", "on")
                    Case "submit", "image"
                        If name = clicked Then values(name) = a.GetValueOrDefault("value", "")
                    ' These input types never add a value.
                    Case "button", "reset", "file"
                    Case Else
                        values(name) = a.GetValueOrDefault("value", "")
                End Select
            ElseIf m.Groups(3).Value.ToLowerInvariant() = "textarea" Then
                ' A newline right after the opening tag is dropped, as browsers do, and the text
                ' is HTML-decoded.
                values(name) = WebUtility.HtmlDecode(Regex.Replace(m.Groups(5).Value, "^\r?\n", ""))
            Else
                Dim opts = Regex.Matches(m.Groups(5).Value, "<option\b([^>]*)>([^<]*)", RegexOptions.IgnoreCase).Cast(Of Match)().ToList()
                ' The selected option wins, otherwise the first; a select with no options is not
                ' sent.
                Dim sel = If(opts.FirstOrDefault(Function(o) Attrs(o.Groups(1).Value).ContainsKey("selected")), opts.FirstOrDefault())
                If sel IsNot Nothing Then
                    ' Without a value attribute, the option's decoded and trimmed text is sent.
                    values(name) = Attrs(sel.Groups(1).Value).GetValueOrDefault("value", WebUtility.HtmlDecode(sel.Groups(2).Value).Trim())
                End If
            End If
        Next
        Return values
    End Function

    Private Shared Function Attrs(ByVal tag As String) As Dictionary(Of String, String)
        ' Attribute names are matched case-insensitively, so NAME and name are the same key.
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each m As Match In Attr.Matches(tag)
            ' Whichever of the three value forms matched supplies the value, and a bare attribute
            ' gives an empty string.
            Dim v = If(m.Groups(2).Success, m.Groups(2).Value, If(m.Groups(3).Success, m.Groups(3).Value, m.Groups(4).Value))
            d(m.Groups(1).Value) = WebUtility.HtmlDecode(v)
        Next
        Return d
    End Function
End Class
