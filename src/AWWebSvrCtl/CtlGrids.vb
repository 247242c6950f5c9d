Namespace Global.AWWebSvrCtl.CustomControls

    ''' <summary>
    ''' An editable grid of a list definition (FormIndex): column 0 is the row key (KeyField), then the
    ''' definition's columns. The rows (FormData) are kept in ViewState; a cell posts as
    ''' UniqueID$&lt;row&gt;_&lt;col&gt;. NewRowCount blank rows are offered (while IsRunning) and a
    ''' posted blank row with any value becomes a row. FormXML gives the rows as
    ''' &lt;rows&gt;&lt;row&gt;&lt;c_0&gt;key&lt;/c_0&gt;...&lt;/row&gt;&lt;/rows&gt;.
    ''' A list of its definition (CtlListHTML) in the grid's own rendering, so a page may set AttSQL through the list type.
    ''' </summary>
    Public MustInherit Class CtlGridBase
        Inherits CtlListHTML
        Implements IPostBackDataHandler, ICtlLock

        ''' <summary>
        ''' When set, Render marks every input readonly and offers no blank rows, and LoadPostData
        ''' ignores all posted values, so the rows stay as they were.
        ''' </summary>
        Public Property Locked As Boolean Implements ICtlLock.Locked
            Get
                Return CBool(If(ViewState("Locked"), False))
            End Get
            Set(ByVal value As Boolean)
                ViewState("Locked") = value
            End Set
        End Property

        ''' <summary>
        ''' How many blank rows Render appends after the data rows; only those blank rows that come
        ''' back with a value are kept.
        ''' </summary>
        Public Property NewRowCount As Integer
            Get
                Return CInt(If(ViewState("NewRowCount"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("NewRowCount") = value
            End Set
        End Property

        ''' <summary>False: no blank rows are offered.</summary>
        Public Property IsRunning As Boolean
            Get
                ' Defaults to True when never set, so blank rows are offered unless a page turns
                ' this off.
                Return CBool(If(ViewState("IsRunning"), True))
            End Get
            Set(ByVal value As Boolean)
                ViewState("IsRunning") = value
            End Set
        End Property

        ''' <summary>
        ''' Setting AttSQL ("And ...") fills the grid with the definition's rows on the page's first
        ''' request and when the condition changes (a query posted back); else a postback keeps the
        ''' rows as posted.
        ''' </summary>
        Public Overrides Property AttSQL As String
            Get
                Return CStr(If(ViewState("AttSQL"), ""))
            End Get
            Set(ByVal value As String)
                ' Compared before the new value is stored, since the getter reads ViewState.
                Dim bChanged As Boolean = (value <> AttSQL)
                ViewState("AttSQL") = value
                ' With no page the grid is always filled; on a postback with an unchanged
                ' condition the rows come from ViewState and the posted inputs instead, so the
                ' user's edits are not overwritten.
                If Page Is Nothing OrElse Not Page.IsPostBack OrElse bChanged Then MakingData(value)
            End Set
        End Property

        ''' <summary>
        ''' Neither field is kept in ViewState: the columns are reloaded, and the rows rebuilt from
        ''' ViewState("Data"), on first use in each request.
        ''' </summary>
        Private m_oCols As List(Of CtlListCol)
        Private m_oData As DataTable

        Private ReadOnly Property Cols As List(Of CtlListCol)
            Get
                ' Loaded once per request for the current user, so column set and order can differ
                ' between users; every column index in this class is one more than its index in
                ' this list.
                If m_oCols Is Nothing Then m_oCols = CtlListCol.Load(FormIndex, CtlPrv.UserNo(Page))
                Return m_oCols
            End Get
        End Property

        ''' <summary>A per-column setting kept in ViewState (strKind &amp; column), "" when unset.</summary>
        Private Property ColSetting(ByVal strKind As String, ByVal lCol As Integer) As String
            Get
                ' Keys join kind and column number, e.g. "Def3" holds the default of column 3.
                Return CStr(If(ViewState(strKind & lCol), ""))
            End Get
            Set(ByVal value As String)
                ViewState(strKind & lCol) = value
            End Set
        End Property

        ''' <summary>Client events of column lCol's inputs ("event|handler(%ROW%)").</summary>
        Public Property ColAttScript(ByVal lCol As Integer) As String
            Get
                Return ColSetting("Script", lCol)
            End Get
            Set(ByVal value As String)
                ColSetting("Script", lCol) = value
            End Set
        End Property

        ''' <summary>Condition for the choices of column lCol (kept for the page).</summary>
        Public Property ColAttSQL(ByVal lCol As Integer) As String
            Get
                Return ColSetting("SQL", lCol)
            End Get
            Set(ByVal value As String)
                ColSetting("SQL", lCol) = value
            End Set
        End Property

        ''' <summary>Value of column lCol in a new row.</summary>
        Public Property ColDefault(ByVal lCol As Integer) As String
            Get
                Return ColSetting("Def", lCol)
            End Get
            Set(ByVal value As String)
                ColSetting("Def", lCol) = value
            End Set
        End Property

        ''' <summary>The rows: column 0 the key, then one column per field (named as the field).</summary>
        Public ReadOnly Property FormData As DataTable
            Get
                If m_oData Is Nothing Then
                    m_oData = New DataTable
                    m_oData.Columns.Add("__Key", GetType(Object))
                    For Each oCol As CtlListCol In Cols
                        ' A second column of the same name gets the field index appended, e.g.
                        ' Amount_57, so column positions still match Cols; CvtColNameToIdx still
                        ' finds only the first of them.
                        If Not m_oData.Columns.Contains(oCol.ColName) Then m_oData.Columns.Add(oCol.ColName, GetType(Object)) Else m_oData.Columns.Add(oCol.ColName & "_" & oCol.DBFieldIndex, GetType(Object))
                    Next
                    ' Rows saved by SaveViewState come back as string arrays; an array shorter
                    ' than the current columns leaves the rest Nothing, and extra entries are
                    ' dropped.
                    Dim oRows As ArrayList = TryCast(ViewState("Data"), ArrayList)
                    If oRows IsNot Nothing Then
                        For Each a As String() In oRows
                            Dim aVal(m_oData.Columns.Count - 1) As Object
                            For i As Integer = 0 To Math.Min(a.Length, aVal.Length) - 1
                                aVal(i) = a(i)
                            Next
                            m_oData.Rows.Add(aVal)
                        Next
                    End If
                End If
                Return m_oData
            End Get
        End Property

        Public ReadOnly Property Rows As Integer
            Get
                Return FormData.Rows.Count
            End Get
        End Property

        ''' <summary>Index of a field's column (0 is the key), -1 when the grid has none.</summary>
        Public Function CvtColNameToIdx(ByVal strName As String) As Integer
            For i As Integer = 0 To Cols.Count - 1
                ' Case-insensitive; the first matching column wins, and the index is shifted by
                ' one past the key column.
                If String.Compare(Cols(i).ColName, strName, True) = 0 Then Return i + 1
            Next
            Return -1
        End Function

        ''' <summary>A cell: a number for number columns, else text.</summary>
        Public Property CellData(ByVal lRow As Integer, ByVal lCol As Integer) As Object
            Get
                Dim o As Object = FormData.Rows(lRow)(lCol)
                ' Columns of data type 3 or 5 go through CtlDB.Num, so an empty or unparseable
                ' cell reads as 0; the key column is always returned as text.
                If lCol > 0 AndAlso (Cols(lCol - 1).DataType = 3 OrElse Cols(lCol - 1).DataType = 5) Then Return CtlDB.Num(o)
                Return CtlDB.Str(o)
            End Get
            Set(ByVal value As Object)
                ' Stored as text whatever the column type, matching what the postback and
                ' ViewState keep.
                FormData.Rows(lRow)(lCol) = If(value Is Nothing, "", CStr(value))
            End Set
        End Property

        Public Sub AddRow()
            Dim aVal(FormData.Columns.Count - 1) As Object
            ' "-1" as key marks a row added here rather than read by MakingData; column i takes
            ' ColDefault(i), the same default Render shows in blank rows.
            aVal(0) = "-1"
            For i As Integer = 1 To aVal.Length - 1
                aVal(i) = ColDefault(i)
            Next
            FormData.Rows.Add(aVal)
        End Sub

        Public Sub ClearGridCtl(Optional ByVal lFlag As Integer = 0)
            FormData.Rows.Clear()
        End Sub

        ''' <summary>Fills the grid with the definition's rows (its SQL with strAttSQL added).</summary>
        Public Sub MakingData(ByVal strAttSQL As String)
            Dim oDef As DataTable = CtlDB.Table("Select ListSQL, KeyField, OrderSQL From SysFormList Where FormListIndex=?", FormIndex)
            ' Cleared before the definition is checked, so an unknown FormIndex or a select that
            ' returns Nothing leaves the grid empty.
            FormData.Rows.Clear()
            If oDef.Rows.Count = 0 Then Return
            Dim strSQL As String = CtlDB.Str(oDef.Rows(0)("ListSQL")) & " " & strAttSQL
            ' The order clause follows the caller's condition, so strAttSQL must not carry its own
            ' Order By.
            If CtlDB.Str(oDef.Rows(0)("OrderSQL")).Length > 0 Then strSQL &= " Order By " & CtlDB.Str(oDef.Rows(0)("OrderSQL"))
            Dim oRows As DataTable = CtlDB.Service(Page).DB_ExecSelectSQLTable(strSQL, False)
            If oRows Is Nothing Then Return
            Dim strKey As String = CtlDB.Str(oDef.Rows(0)("KeyField"))
            For Each oRow As DataRow In oRows.Rows
                Dim aVal(FormData.Columns.Count - 1) As Object
                ' The key is empty when the definition names no key field or the select does not
                ' return it.
                aVal(0) = If(strKey.Length > 0 AndAlso oRows.Columns.Contains(strKey), CtlDB.Str(oRow(strKey)), "")
                For i As Integer = 0 To Cols.Count - 1
                    Dim o As Object = If(oRows.Columns.Contains(Cols(i).ColName), oRow(Cols(i).ColName), Nothing)
                    ' A field the select does not return gives an empty cell; dates keep only the
                    ' day, as yyyy-MM-dd, and the time is dropped.
                    aVal(i + 1) = If(TypeOf o Is Date, CDate(o).ToString("yyyy-MM-dd"), CtlDB.Str(o))
                Next
                FormData.Rows.Add(aVal)
            Next
        End Sub

        ''' <summary>The rows as XML: &lt;rows&gt;&lt;row&gt;&lt;c_0&gt;..&lt;/c_0&gt;..&lt;/row&gt;&lt;/rows&gt;.</summary>
        Public ReadOnly Property FormXML As String
            Get
                Dim oDoc As New System.Xml.XmlDocument
                Dim oRoot As System.Xml.XmlElement = oDoc.CreateElement("rows")
                oDoc.AppendChild(oRoot)
                ' Every column, the key included, is written as c_0 onward with trimmed text, in
                ' FormData's column order.
                For Each oRow As DataRow In FormData.Rows
                    Dim oElem As System.Xml.XmlElement = oDoc.CreateElement("row")
                    For i As Integer = 0 To FormData.Columns.Count - 1
                        Dim oCell As System.Xml.XmlElement = oDoc.CreateElement("c_" & i)
                        oCell.InnerText = CtlDB.Str(oRow(i))
                        oElem.AppendChild(oCell)
                    Next
                    oRoot.AppendChild(oElem)
                Next
                Return oDoc.OuterXml
            End Get
        End Property

        Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            ' Returning False means RaisePostDataChangedEvent is never called; the rows are
            ' updated here in place.
            If Locked Then Return False
            Dim lRows As Integer = Rows
            ' The blank-row count Render wrote into the hidden field, not NewRowCount, so the
            ' posted names read here match the inputs that were shown.
            Dim lNew As Integer = CInt(CtlDB.Num(postCollection(UniqueID & "$new")))
            ' Posted names continue the row numbers past the data rows: with 2 rows and 3 blank
            ' ones, inputs 2 to 4 are read as blank rows.
            For r As Integer = 0 To lRows + lNew - 1
                Dim bAny As Boolean = False
                Dim aVal(FormData.Columns.Count - 1) As String
                For c As Integer = 1 To aVal.Length - 1
                    aVal(c) = postCollection(UniqueID & "$" & r & "_" & c)
                    If Not String.IsNullOrEmpty(aVal(c)) Then bAny = True
                Next
                If r >= lRows Then
                    ' A blank row with no value is dropped and later ones move up: if blank rows 2
                    ' and 4 are filled and 3 is empty, they become rows 2 and 3.
                    If Not bAny Then Continue For
                    AddRow()
                End If
                ' A new row is always the one AddRow just appended, at the end.
                Dim lRow As Integer = If(r < lRows, r, Rows - 1)
                For c As Integer = 1 To aVal.Length - 1
                    ' A field missing from the post keeps its cell; a field posted empty clears
                    ' it.
                    If aVal(c) IsNot Nothing Then FormData.Rows(lRow)(c) = aVal(c).Trim()
                Next
            Next
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            ' No input is named UniqueID itself, so without this registration LoadPostData would
            ' not be called on the next postback.
            If Page IsNot Nothing Then Page.RegisterRequiresPostBack(Me)
        End Sub

        Protected Overrides Function SaveViewState() As Object
            ' Only rows built during this request are saved, as trimmed strings; when FormData was
            ' never touched, ViewState("Data") is not reassigned here.
            If m_oData IsNot Nothing Then
                Dim oRows As New ArrayList
                For Each oRow As DataRow In m_oData.Rows
                    Dim a(m_oData.Columns.Count - 1) As String
                    For i As Integer = 0 To a.Length - 1
                        a(i) = CtlDB.Str(oRow(i))
                    Next
                    oRows.Add(a)
                Next
                ViewState("Data") = oRows
            End If
            Return MyBase.SaveViewState()
        End Function

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            Dim sb As New System.Text.StringBuilder
            sb.Append("<div id=""" & ClientID & """ class=""CtlGridEdit"">")
            Try
                ' A locked or stopped grid offers no blank rows, and the hidden field posts this
                ' same count back to LoadPostData.
                Dim lNew As Integer = If(IsRunning AndAlso Not Locked, NewRowCount, 0)
                sb.Append("<input type=""hidden"" name=""" & UniqueID & "$new"" value=""" & lNew & """ />")
                sb.Append("<table class=""ListTable"" border=""1"" cellspacing=""0"" cellpadding=""1""><tr>")
                For Each oCol As CtlListCol In Cols
                    sb.Append("<th>" & CtlDB.Html(CtlDB.Caption(Page, oCol.DBFieldIndex)) & "</th>")
                Next
                sb.Append("</tr>")
                For r As Integer = 0 To Rows + lNew - 1
                    sb.Append("<tr>")
                    For c As Integer = 1 To Cols.Count
                        ' Blank rows show the column default, so an untouched blank row posts its
                        ' defaults and, if any of them is non-empty, is kept as a new row.
                        Dim strVal As String = If(r < Rows, CtlDB.Str(FormData.Rows(r)(c)), ColDefault(c))
                        Dim strEvents As String = CtlDB.EventAttrs(ColAttScript(c).Replace("%ROW%", CStr(r)))
                        ' Events are written only when the script holds a | pair; %ROW% becomes
                        ' the row number, so a handler knows which row fired it.
                        sb.Append("<td><input type=""text"" name=""" & UniqueID & "$" & r & "_" & c & """ value=""" & CtlDB.Attr(strVal) & """" &
                                  If(ColAttScript(c).Contains("|"), strEvents, "") & If(Locked, " readonly=""readonly""", "") & " /></td>")
                    Next
                    sb.Append("</tr>")
                Next
                sb.Append("</table>")
            Catch ex As Exception
                ' A failure while rendering shows its encoded message inside the grid's div
                ' instead of breaking the page.
                sb.Append(CtlDB.Html(ex.Message))
            End Try
            sb.Append("</div>")
            writer.Write(sb.ToString())
        End Sub
    End Class

    ''' <summary>The editable grid of the list pages (see CtlGridBase).</summary>
    Public Class CtlGridEdit
        Inherits CtlGridBase
    End Class

    ''' <summary>The editable grid of the record pages (see CtlGridBase).</summary>
    Public Class CtlEditGrid
        Inherits CtlGridBase
    End Class
End Namespace
