Namespace Global.AWWebSvrCtl.CustomControls

    ''' <summary>
    ''' Query fields of a query definition (QryIdx: the SysListDetail rows of that FormListIndex, with
    ''' their operator SQLOperator and default DefaultSet). Each field posts as UniqueID$f&lt;DBFieldIndex&gt;;
    ''' GetQrySQL makes " And field op value" of the filled ones.
    ''' </summary>
    Public Class CtlQuery
        Inherits WebControl
        Implements IPostBackDataHandler

        ''' <summary>
        ''' The query definition index is kept in ViewState, so it survives postbacks and reads as 0
        ''' until set. It must be set before Fields is first read, because the loaded list is cached
        ''' and does not reload when this value changes.
        ''' </summary>
        Public Property QryIdx As Integer
            Get
                Return CInt(If(ViewState("QryIdx"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("QryIdx") = value
            End Set
        End Property

        ''' <summary>Fields per row.</summary>
        Public Property Cols As Integer
            Get
                ' Defaults to 3 fields per row. Render clamps the value with Math.Max(1, Cols), so
                ' 0 or a negative number puts one field on each row.
                Return CInt(If(ViewState("Cols"), 3))
            End Get
            Set(ByVal value As Integer)
                ViewState("Cols") = value
            End Set
        End Property

        Private m_oCols As List(Of CtlListCol)

        Private ReadOnly Property Fields As List(Of CtlListCol)
            Get
                ' Loaded once per control instance from QryIdx and the login's user number.
                ' GetQrySQL and Render then share this same list.
                If m_oCols Is Nothing Then m_oCols = CtlListCol.Load(QryIdx, CtlPrv.UserNo(Page))
                Return m_oCols
            End Get
        End Property

        ''' <summary>The value of one field (its default until posted).</summary>
        Public Property FieldValue(ByVal lDBFieldIndex As Integer) As String
            Get
                ' A posted or assigned value lives in ViewState under "f" plus the index. A posted
                ' empty string is stored as "" rather than Nothing, so clearing a field overrides
                ' its default and drops its condition.
                Dim o As Object = ViewState("f" & lDBFieldIndex)
                If o IsNot Nothing Then Return CStr(o)
                Dim oCol As CtlListCol = Fields.Find(Function(c) c.DBFieldIndex = lDBFieldIndex)
                ' An index that matches no field yields "".
                Return If(oCol Is Nothing, "", DefaultValue(oCol))
            End Get
            Set(ByVal value As String)
                ViewState("f" & lDBFieldIndex) = value
            End Set
        End Property

        Private Function DefaultValue(ByVal oCol As CtlListCol) As String
            Dim s As String = oCol.DefaultSet
            ' "@DateAdd@(" is 10 characters, so "@DateAdd@(-7)" leaves "-7)". Trimming the ")"
            ' gives -7, and the result is today minus 7 days as yyyy-MM-dd.
            If s.StartsWith("@DateAdd@(") Then Return Today.AddDays(CtlDB.Num(s.Substring(10).TrimEnd(")"c))).ToString("yyyy-MM-dd")
            If s = "@CurrDate@" Then Return Today.ToString("yyyy-MM-dd")
            If s = "@CurrUser@" Then Return CtlPrv.UserNo(Page)
            Return s
        End Function

        Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            For Each strKey As String In postCollection.AllKeys
                ' Takes every posted key that starts with UniqueID$f and stores the rest of the
                ' key as the ViewState key. For example, "Q1$f12" becomes "f12". The submit
                ' button's "$go" key does not match this prefix.
                If strKey IsNot Nothing AndAlso strKey.StartsWith(UniqueID & "$f") Then
                    ViewState("f" & strKey.Substring(UniqueID.Length + 2)) = postCollection(strKey).Trim()
                End If
            Next
            ' Returning False means RaisePostDataChangedEvent is never called.
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            ' No posted key equals UniqueID itself, so this registration is what makes
            ' LoadPostData run on each postback.
            If Page IsNot Nothing Then Page.RegisterRequiresPostBack(Me)
        End Sub

        ''' <summary>
        ''' SQLOperator indexes this array. Indexes 1 and 7 are the Like forms.
        ''' </summary>
        Private Shared ReadOnly s_aOps() As String = {"=", "Like", ">", ">=", "<", "<=", "<>", "Not Like"}

        ''' <summary>" And field op 'value'" for every filled field.</summary>
        Public Function GetQrySQL() As String
            Dim sb As New System.Text.StringBuilder
            For Each oCol As CtlListCol In Fields
                Dim s As String = FieldValue(oCol.DBFieldIndex)
                If s.Length = 0 OrElse oCol.FieldName.Length = 0 Then Continue For
                ' An operator index outside the array falls back to "=".
                Dim lOp As Integer = If(oCol.SQLOperator >= 0 AndAlso oCol.SQLOperator < s_aOps.Length, oCol.SQLOperator, 0)
                Dim strVal As String
                Select Case oCol.DataType
                    Case 3, 5  ' number, id
                        ' A value that does not parse as a number adds no condition. Like becomes
                        ' "=" and Not Like becomes "<>". For example, operator 1 with "12" gives "
                        ' And F = 12".
                        If Not IsNumeric(s) Then Continue For
                        strVal = CtlDB.Num(s).ToString(Globalization.CultureInfo.InvariantCulture)
                        If lOp = 1 OrElse lOp = 7 Then lOp = If(lOp = 1, 0, 6)
                    Case 4  ' date
                        Dim d As Date
                        If Not Date.TryParse(s, d) Then Continue For
                        ' Dates are written quoted as 'yyyy-MM-dd HH:mm:ss'. Like and Not Like are
                        ' mapped the same way as for numbers.
                        strVal = "'" & d.ToString("yyyy-MM-dd HH:mm:ss") & "'"
                        If lOp = 1 OrElse lOp = 7 Then lOp = If(lOp = 1, 0, 6)
                    Case Else
                        ' Text with a Like operator is wrapped in % and its quotes are doubled.
                        ' For example, "O'Neil" with operator 1 gives " And Name Like
                        ' '%O''Neil%'".
                        If lOp = 1 OrElse lOp = 7 Then s = "%" & s & "%"
                        strVal = "'" & s.Replace("'", "''") & "'"
                End Select
                ' Each clause starts with " And ", so the result is appended after an existing
                ' WHERE condition.
                sb.Append(" And " & oCol.FieldName & " " & s_aOps(lOp) & " " & strVal)
            Next
            Return sb.ToString()
        End Function

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            Dim sb As New System.Text.StringBuilder
            sb.Append("<div id=""" & ClientID & """ class=""CtlQuery""><table><tr>")
            Try
                Dim i As Integer = 0
                For Each oCol As CtlListCol In Fields
                    ' A new row opens every Cols fields. With Cols = 3, fields 3 and 6 (counting
                    ' from 0) start new rows.
                    If i > 0 AndAlso i Mod Math.Max(1, Cols) = 0 Then sb.Append("</tr><tr>")
                    ' The input name must keep the UniqueID$f prefix that LoadPostData reads back.
                    Dim strName As String = UniqueID & "$f" & oCol.DBFieldIndex
                    Dim strId As String = ClientID & "_f" & oCol.DBFieldIndex
                    Dim strVal As String = FieldValue(oCol.DBFieldIndex)
                    sb.Append("<td><label for=""" & strId & """>" & CtlDB.Html(CtlDB.Caption(Page, oCol.DBFieldIndex)) & "</label></td><td>")
                    If oCol.Consts IsNot Nothing Then
                        ' The empty first option lets the user choose no value, which adds no
                        ' condition.
                        sb.Append("<select name=""" & strName & """ id=""" & strId & """><option value=""""></option>")
                        For Each kv As KeyValuePair(Of String, String) In oCol.Consts
                            sb.Append("<option value=""" & CtlDB.Attr(kv.Key) & """" & If(kv.Key = strVal, " selected=""selected""", "") & ">" & CtlDB.Html(kv.Value) & "</option>")
                        Next
                        sb.Append("</select>")
                    Else
                        sb.Append("<input type=""text"" name=""" & strName & """ id=""" & strId & """ value=""" & CtlDB.Attr(strVal) & """ />")
                    End If
                    sb.Append("</td>")
                    i += 1
                Next
            Catch ex As Exception
                ' A load error is shown as a table cell instead of failing the page.
                sb.Append("<td>" & CtlDB.Html(ex.Message) & "</td>")
            End Try
            ' Posting this button is what carries the field values back to LoadPostData.
            sb.Append("<td><input type=""submit"" name=""" & UniqueID & "$go"" value=""查询"" /></td></tr></table></div>")
            writer.Write(sb.ToString())
        End Sub
    End Class

    ''' <summary>
    ''' Tabs of a tab set (FormPageIndex: SysFormPage rows). Each tab opens its page (TabURL with
    ''' {0}..{9} replaced by TabPara) in the frame below; TabInvisible lists FormPageItemIDs to hide;
    ''' AddTabDIV adds a tab that shows a part of this page.
    ''' </summary>
    Public Class CtlTabExt
        Inherits CtlLockBase

        ''' <summary>
        ''' Selects the SysFormPage rows that become the tabs.
        ''' </summary>
        Public Property FormPageIndex As Integer
            Get
                Return CInt(If(ViewState("FormPageIndex"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("FormPageIndex") = value
            End Set
        End Property

        ''' <summary>Parameters put into the tabs' URLs ({0}..{9}).</summary>
        Public TabPara() As String = New String(9) {}

        ''' <summary>
        ''' The index must be 0 to 9, matching the ten {n} placeholders.
        ''' </summary>
        Public Sub set_TabPara(ByVal i As Integer, ByVal strValue As String)
            TabPara(i) = strValue
        End Sub

        ''' <summary>FormPageItemIDs of the tabs not shown, "476,497".</summary>
        Public Property TabInvisible As String = ""
        Private Const FrameHeight As Integer = 400

        ''' <summary>
        ''' These tabs are not kept in ViewState, so they must be added again on each request before
        ''' Render.
        ''' </summary>
        Private ReadOnly m_oDivTabs As New List(Of String())

        Public Sub AddTabDIV(ByVal strCaption As String, ByVal strDivID As String)
            m_oDivTabs.Add(New String() {strCaption, strDivID})
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            Dim sb As New System.Text.StringBuilder
            Dim strFrame As String = ClientID & "_frame"
            Dim strFirst As String = ""
            sb.Append("<div id=""" & ClientID & """ class=""CtlTabExt""><div class=""TabBar"">")
            ' Page-part tabs come first and link to an anchor on this page instead of the frame.
            For Each a As String() In m_oDivTabs
                sb.Append("<a class=""Tab"" href=""#" & CtlDB.Attr(a(1)) & """>" & CtlDB.Html(a(0)) & "</a> ")
            Next
            Try
                ' Spaces are removed and the IDs are compared as text with FormPageItemID. An
                ' empty TabInvisible gives one empty entry, which hides no tab that has an ID.
                Dim aHide() As String = TabInvisible.Replace(" ", "").Split(","c)
                For Each oRow As DataRow In CtlDB.Table("Select FormPageItemID, CaptionIdx, Caption, TabURL From SysFormPage Where FormPageIndex=? And ValidFlag=1 Order By OrderIdx, FormPageItemID", FormPageIndex).Rows
                    If Array.IndexOf(aHide, CtlDB.Str(oRow(0))) >= 0 Then Continue For
                    Dim strCap As String = CtlDB.Str(oRow(2))
                    ' A CaptionIdx above 0 replaces the stored Caption with the looked-up caption.
                    If CtlDB.Num(oRow(1)) > 0 Then strCap = CtlDB.Caption(Page, CInt(CtlDB.Num(oRow(1))))
                    Dim strUrl As String = CtlDB.Str(oRow(3))
                    For i As Integer = 0 To TabPara.Length - 1
                        ' Nothing becomes "" and the value is URL-encoded. For example,
                        ' "Item.aspx?MainKey={0}" with "A 1" becomes "Item.aspx?MainKey=A+1".
                        strUrl = strUrl.Replace("{" & i & "}", System.Web.HttpUtility.UrlEncode(TabPara(i) & ""))
                    Next
                    ' When the control is locked, the tab page receives Locked=1, appended with
                    ' "&" if the URL already has a query string and with "?" otherwise.
                    If Locked Then strUrl &= If(strUrl.Contains("?"), "&", "?") & "Locked=1"
                    ' The first shown database tab is opened in the frame at load. The tabs reach
                    ' the frame through its name.
                    If strFirst.Length = 0 Then strFirst = strUrl
                    sb.Append("<a class=""Tab"" id=""" & ClientID & "_" & CtlDB.Str(oRow(0)) & """ href=""" & CtlDB.Attr(strUrl) & """ target=""" & strFrame & """>" & CtlDB.Html(strCap) & "</a> ")
                Next
            Catch ex As Exception
                ' An error is written as an HTML comment, so the bar still renders.
                sb.Append("<!-- " & CtlDB.Html(ex.Message) & " -->")
            End Try
            sb.Append("</div>")
            ' When no database tab is shown, no frame is written.
            If strFirst.Length > 0 Then sb.Append("<iframe name=""" & strFrame & """ id=""" & strFrame & """ src=""" & CtlDB.Attr(strFirst) & """ style=""width:100%;height:" & FrameHeight & "px;border:1px solid #ccc""></iframe>")
            sb.Append("</div>")
            writer.Write(sb.ToString())
        End Sub
    End Class
End Namespace
