Namespace Global.AWWebSvrCtl
    ''' <summary>
    ''' The controls' own look-ups (constants, list and query definitions, maintain types, tabs):
    ''' parameterized reads through SysServer.DB_CmdTable.
    ''' </summary>
    Friend Module CtlDB

        Friend Function Service(ByVal oPage As System.Web.UI.Page) As AWSysBase.SysServer
            Dim oBase As SysPageBase = TryCast(oPage, SysPageBase)
            If oBase IsNot Nothing AndAlso oBase.G_objService IsNot Nothing Then Return oBase.G_objService
            Return SysPageBase.SessionService(System.Web.HttpContext.Current)
        End Function

        Private ReadOnly s_oSvc As New AWSysBase.SysServer

        ''' <summary>Runs a select with ? placeholders filled by args, in order (SysServer.DB_CmdTable).</summary>
        Friend Function Table(ByVal strSQL As String, ByVal ParamArray args() As Object) As DataTable
            Return s_oSvc.DB_CmdTable(strSQL, args)
        End Function

        Friend Function Str(ByVal o As Object) As String
            If o Is Nothing OrElse IsDBNull(o) Then Return ""
            Return CStr(o).Trim()
        End Function

        Friend Function Num(ByVal o As Object) As Double
            Dim s As String = Str(o)
            Dim d As Double
            If Double.TryParse(s, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return d
            Return Val(s)
        End Function

        Friend Function Html(ByVal o As Object) As String
            Return System.Web.HttpUtility.HtmlEncode(Str(o))
        End Function

        Friend Function Attr(ByVal o As Object) As String
            Return System.Web.HttpUtility.HtmlAttributeEncode(Str(o))
        End Function

        ''' <summary>Caption text of a caption id, "" when there is no service or no caption.</summary>
        Friend Function Caption(ByVal oPage As System.Web.UI.Page, ByVal lIdx As Integer) As String
            If lIdx <= 0 Then Return ""
            Dim oSvc As AWSysBase.SysServer = Service(oPage)
            If oSvc Is Nothing Then Return ""
            Return Str(oSvc.DB_GetFieldCaption(lIdx))
        End Function

        ''' <summary>Constant values and names of one constant type, in their order.</summary>
        Friend Function ConstList(ByVal lConstType As Integer) As DataTable
            Return Table("Select ConstValue, Language0 From SysConst Where ConstTypeID=? And ValidFlag=1 Order By OrderIdx, ConstValue", lConstType)
        End Function

        ''' <summary>Writes "event|handler()" pairs (as in AttEvents) as attributes.</summary>
        Friend Function EventAttrs(ByVal strEvents As String) As String
            Dim sb As New System.Text.StringBuilder
            If String.IsNullOrEmpty(strEvents) Then Return ""
            Dim a() As String = strEvents.Split("|"c)
            Dim i As Integer = 0
            Do While i + 1 < a.Length
                If a(i).Trim().Length > 0 Then sb.Append(" " & a(i).Trim() & "=""" & Attr(a(i + 1).Trim()) & """")
                i += 2
            Loop
            Return sb.ToString()
        End Function
    End Module
End Namespace
