Namespace Global.AWWebSvrCtl.CustomControls

    ''' <summary>Holds the lock values pages give to Locked (Imports ...CtlPageControl).</summary>
    Public Class CtlPageControl
        Public Enum ObjFieldLock
            UnLocked = 0
            Locked = 1
        End Enum
    End Class

    ''' <summary>A control that PageLockForm / PageLockCtrl can lock.</summary>
    Public Interface ICtlLock
        Property Locked As Boolean
    End Interface

    ''' <summary>Base of the controls PageLockForm locks: Locked is kept in ViewState.</summary>
    Public MustInherit Class CtlLockBase
        Inherits WebControl
        Implements ICtlLock

        ''' <summary>
        ''' The lock lives in ViewState, so once a page sets it, it survives postbacks without being
        ''' set again; when it has never been set, ViewState gives Nothing and the If falls back to
        ''' False.
        ''' </summary>
        Public Property Locked As Boolean Implements ICtlLock.Locked
            Get
                Return CBool(If(ViewState("Locked"), False))
            End Get
            Set(ByVal value As Boolean)
                ViewState("Locked") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Base of the one-value input controls. The value input is named with the control's UniqueID;
    ''' the value is kept in ViewState; a locked control renders read-only and ignores what is posted.
    ''' </summary>
    Public MustInherit Class CtlInputBase
        Inherits CtlLockBase
        Implements IPostBackDataHandler

        ''' <summary>Client events as "event|handler()", e.g. "onkeyup|calculate()".</summary>
        Public Property AttEvents As String
            Get
                ' Unset gives an empty string; InputAttrs, and CtlCheckList for each of its boxes,
                ' hand the text to CtlDB.EventAttrs to become the element's event attributes.
                Return CStr(If(ViewState("AttEvents"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("AttEvents") = value
            End Set
        End Property

        ''' <summary>Caption id (SysCaption) shown as the field's label; 0 shows none.</summary>
        Public Property CaptionIndex As Integer
            Get
                ' 0 when unset; Render passes the value to CtlDB.Caption and writes a label only
                ' when the returned text is not empty.
                Return CInt(If(ViewState("CaptionIndex"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("CaptionIndex") = value
            End Set
        End Property

        ''' <summary>The value as posted / rendered text.</summary>
        Protected Property Text As String
            Get
                ' The one string store, under the ViewState key "Value", that each subclass's
                ' typed Value property parses and formats; "" until something is stored.
                Return CStr(If(ViewState("Value"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("Value") = value
            End Set
        End Property

        ''' <summary>
        ''' Always returns False, so the page never calls RaisePostDataChangedEvent; the posted text
        ''' only updates the stored value through SetPosted.
        ''' </summary>
        Public Overridable Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            ' A locked or disabled control keeps its ViewState value whatever the browser sends,
            ' so a read-only field cannot be changed by a post.
            If Locked OrElse Not Enabled Then Return False
            Dim s As String = postCollection(postDataKey)
            ' A key missing from the post leaves the value as it was, while a posted empty string
            ' still reaches SetPosted and clears or resets it.
            If s Is Nothing Then Return False
            SetPosted(s)
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub

        ''' <summary>
        ''' The hook subclasses override to normalise posted text (trim, parse, reformat) before it
        ''' is stored; the base stores it unchanged.
        ''' </summary>
        Protected Overridable Sub SetPosted(ByVal s As String)
            Text = s
        End Sub

        ''' <summary>Common attributes of the value input: name, id, style, class, events, lock.</summary>
        Protected Function InputAttrs(ByVal strLockAttr As String) As String
            Dim sb As New System.Text.StringBuilder
            ' The name is the UniqueID because the page matches posted form keys to a control's
            ' UniqueID to decide which control gets LoadPostData; the id is the ClientID so
            ' Render's label for= points at this element.
            sb.Append(" name=""" & UniqueID & """ id=""" & ClientID & """")
            If CssClass.Length > 0 Then sb.Append(" class=""" & CtlDB.Attr(CssClass) & """")
            Dim strStyle As String = ""
            ' Width and the Style collection are merged into one style attribute, for example
            ' Width 120px and Style color:red give "width:120px;color:red".
            If Not Width.IsEmpty Then strStyle &= "width:" & Width.ToString() & ";"
            If Style.Count > 0 Then strStyle &= Style.Value
            If strStyle.Length > 0 Then sb.Append(" style=""" & CtlDB.Attr(strStyle) & """")
            For Each strKey As String In Attributes.Keys
                ' The Attributes entry named "style", in any case, is skipped because the merged
                ' style attribute above was already written.
                If String.Compare(strKey, "style", True) <> 0 Then sb.Append(" " & strKey & "=""" & CtlDB.Attr(Attributes(strKey)) & """")
            Next
            If Not String.IsNullOrEmpty(ToolTip) Then sb.Append(" title=""" & CtlDB.Attr(ToolTip) & """")
            sb.Append(CtlDB.EventAttrs(AttEvents))
            ' The caller picks the lock attribute: text inputs pass readonly, and CtlConst passes
            ' disabled because an HTML select has no readonly state.
            If Locked OrElse Not Enabled Then sb.Append(" " & strLockAttr)
            Return sb.ToString()
        End Function

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            Dim strCap As String = CtlDB.Caption(Page, CaptionIndex)
            ' The label goes before the value element, and only when the caption lookup returns
            ' text.
            If strCap.Length > 0 Then writer.Write("<label for=""" & ClientID & """>" & CtlDB.Html(strCap) & "</label>")
            RenderInput(writer)
        End Sub

        ''' <summary>
        ''' Each subclass writes its value element here; the single-value subclasses build it with
        ''' InputAttrs, so its name matches the key LoadPostData reads.
        ''' </summary>
        Protected MustOverride Sub RenderInput(ByVal writer As HtmlTextWriter)
    End Class

    ''' <summary>A text box; Rows &gt; 1 (markup) renders a text area.</summary>
    <ToolboxData("<{0}:CtlText runat=server></{0}:CtlText>")>
    Public Class CtlText
        Inherits CtlInputBase

        Public Property Value As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                ' Nothing is stored as "", so Value never returns Nothing.
                Text = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' Kept outside ViewState, so Rows must come from the markup or be set on every request.
        ''' </summary>
        Public Property Rows As Integer

        Protected Overrides Sub RenderInput(ByVal writer As HtmlTextWriter)
            ' More than one row gives a textarea with HTML-encoded content; otherwise a
            ' single-line input with the value attribute-encoded; both lock as readonly.
            If Rows > 1 Then
                writer.Write("<textarea rows=""" & Rows & """" & InputAttrs("readonly=""readonly""") & ">" & CtlDB.Html(Value) & "</textarea>")
            Else
                writer.Write("<input type=""text"" value=""" & CtlDB.Attr(Value) & """" & InputAttrs("readonly=""readonly""") & " />")
            End If
        End Sub
    End Class

    ''' <summary>A number box; an empty or unreadable entry is 0.</summary>
    Public Class CtlNumber
        Inherits CtlInputBase

        Public Property Value As Double
            Get
                ' CtlDB.Num parses the stored text, so a control never given a value reads as 0.
                Return CtlDB.Num(Text)
            End Get
            Set(ByVal value As Double)
                ' The invariant culture keeps the decimal point as "." whatever the server
                ' culture, so the text round-trips through CtlDB.Num.
                Text = value.ToString(Globalization.CultureInfo.InvariantCulture)
            End Set
        End Property

        Protected Overrides Sub SetPosted(ByVal s As String)
            ' Commas are stripped as thousands separators before parsing, so an entry such as
            ' "1,234.50" is stored in invariant form; an empty post is stored as "0" rather than
            ' blank.
            Text = CtlDB.Num(s.Replace(",", "")).ToString(Globalization.CultureInfo.InvariantCulture)
        End Sub

        Protected Overrides Sub RenderInput(ByVal writer As HtmlTextWriter)
            ' The stored text is shown rather than Value, so the box shows exactly the normalised
            ' invariant string.
            writer.Write("<input type=""text"" inputmode=""decimal"" value=""" & CtlDB.Attr(Text) & """" & InputAttrs("readonly=""readonly""") & " />")
        End Sub
    End Class

    ''' <summary>A date box (yyyy-MM-dd; with the time when it has one and ShowTime is set); empty is 1900-01-01.</summary>
    Public Class CtlDate
        Inherits CtlInputBase

        ''' <summary>True (markup): the box shows and returns the time too, else the date alone.</summary>
        Public Property ShowTime As Boolean

        Public Property Value As Date
            Get
                Dim d As Date
                ' Parsing uses the invariant culture to match the setter's formats; without
                ' ShowTime any time part is dropped through d.Date.
                If Date.TryParse(Text, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return If(ShowTime, d, d.Date)
                Return New Date(1900, 1, 1) ' no date, as the pages test it
            End Get
            Set(ByVal value As Date)
                ' Any year up to 1900, including the 1900-01-01 the getter returns for no date, is
                ' stored as empty, so "no date" round-trips as a blank box.
                If value.Year <= 1900 Then
                    Text = ""
                ElseIf value.TimeOfDay.Ticks = 0 OrElse Not ShowTime Then
                    Text = value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
                Else
                    Text = value.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                End If
            End Set
        End Property

        Protected Overrides Sub SetPosted(ByVal s As String)
            Dim d As Date
            ' The posted text is trimmed first, so a box of spaces counts as blank and clears the
            ' date.
            s = s.Trim()
            If s.Length = 0 Then
                Text = ""
            ElseIf Date.TryParse(s, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
                ' Going through the Value setter gives a posted date the same formatting rules as
                ' one set in code; text that does not parse falls through both branches and leaves
                ' the previous value.
                Value = d
            End If
        End Sub

        Protected Overrides Sub RenderInput(ByVal writer As HtmlTextWriter)
            ' The placeholder shows the expected entry format, with the time only when ShowTime is
            ' set.
            writer.Write("<input type=""text"" placeholder=""" & If(ShowTime, "yyyy-MM-dd HH:mm", "yyyy-MM-dd") & """ value=""" & CtlDB.Attr(Text) & """" & InputAttrs("readonly=""readonly""") & " />")
        End Sub
    End Class

    ''' <summary>
    ''' A drop-down of one constant type's values (SysConst, ConstType set in the markup). A value that
    ''' is not in the list is kept as an extra option.
    ''' </summary>
    Public Class CtlConst
        Inherits CtlInputBase

        ''' <summary>SysConst.ConstTypeID of the values offered.</summary>
        Public Property ConstType As Integer
            Get
                Return CInt(If(ViewState("ConstType"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("ConstType") = value
            End Set
        End Property

        Public Property Value As Integer
            Get
                ' The stored text goes through CtlDB.Num and then CInt, so an unset control reads
                ' as 0.
                Return CInt(CtlDB.Num(Text))
            End Get
            Set(ByVal value As Integer)
                Text = CStr(value)
            End Set
        End Property

        Protected Overrides Sub RenderInput(ByVal writer As HtmlTextWriter)
            Dim sb As New System.Text.StringBuilder
            Dim bFound As Boolean = False
            ' The select uses disabled as its lock attribute; a disabled select is not posted, and
            ' LoadPostData ignores locked controls anyway.
            sb.Append("<select" & InputAttrs("disabled=""disabled""") & ">")
            Dim oTable As DataTable = Nothing
            Try
                oTable = CtlDB.ConstList(ConstType)
            Catch ex As Exception
                sb.Append("<!-- " & CtlDB.Html(ex.Message) & " -->")
            End Try
            If oTable IsNot Nothing Then
                For Each oRow As DataRow In oTable.Rows
                    ' Column 0 of each constant row is the option value and column 1 its text.
                    Dim lVal As Integer = CInt(CtlDB.Num(oRow(0)))
                    ' bFound marks only the first row whose value matches as selected, even when
                    ' the list holds the same value twice.
                    Dim bSel As Boolean = (lVal = Value) AndAlso Not bFound
                    If bSel Then bFound = True
                    sb.Append("<option value=""" & lVal & """" & If(bSel, " selected=""selected""", "") & ">" & CtlDB.Html(oRow(1)) & "</option>")
                Next
            End If
            ' A stored value that is not in the list gets its own selected option showing the
            ' number, so it is posted back unchanged instead of becoming the first option; for
            ' example a value of 7 against options 1, 2 and 3 adds option 7. An unset control
            ' (Text empty) adds nothing.
            If Not bFound AndAlso Text.Length > 0 Then sb.Append("<option value=""" & Value & """ selected=""selected"">" & Value & "</option>")
            sb.Append("</select>")
            writer.Write(sb.ToString())
        End Sub
    End Class

    ''' <summary>
    ''' A pick of one maintain type's records (MTType set in the markup: SysMaintainType.MaintainType): a code box
    ''' offering the codes and names of the type's records (with AttSQL added to its SQL), and the
    ''' name of the current code beside it.
    ''' </summary>
    Public Class CtlMT
        Inherits CtlInputBase

        ''' <summary>SysMaintainType.MaintainType of the records offered.</summary>
        Public Property MTType As Integer
            Get
                Return CInt(If(ViewState("MTType"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("MTType") = value
            End Set
        End Property

        ''' <summary>Extra condition ("And ...") added to the maintain type's SQL.</summary>
        Public Property AttSQL As String
            Get
                Return CStr(If(ViewState("AttSQL"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("AttSQL") = value
            End Set
        End Property

        ''' <summary>The name of the field the pick fills (kept for the page's own script).</summary>
        Public Property SelPara As String
            Get
                Return CStr(If(ViewState("SelPara"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("SelPara") = value
            End Set
        End Property

        Public Property Value As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                ' Values are trimmed on the way in, just as posted text is in SetPosted, so code
                ' matching compares trimmed codes.
                Text = If(value, "").Trim()
            End Set
        End Property

        Protected Overrides Sub SetPosted(ByVal s As String)
            Text = s.Trim()
        End Sub

        ''' <summary>Code and name rows of the maintain type (its table, with AttSQL); Nothing when it has no definition.</summary>
        Public Function GetData() As DataTable
            ' The maintain type's row gives the table, key field and name field; MTType is bound
            ' as a parameter.
            Dim oDef As DataTable = CtlDB.Table("Select TableName, KeyField, NameField From SysMaintainType Where MaintainType=?", MTType)
            ' With no definition the caller gets Nothing, and RenderInput then writes no
            ' suggestion list and an empty name.
            If oDef.Rows.Count = 0 Then Return Nothing
            Dim strKey As String = CtlDB.Str(oDef.Rows(0)("KeyField"))
            ' "Where 1=1" lets AttSQL start with "And ..."; the rows come back as key then name,
            ' ordered by the key.
            Dim strSQL As String = "Select " & strKey & ", " & CtlDB.Str(oDef.Rows(0)("NameField")) & " From " & CtlDB.Str(oDef.Rows(0)("TableName")) &
                " Where 1=1 " & AttSQL & " Order By " & strKey
            Return CtlDB.Service(Page).DB_ExecSelectSQLTable(strSQL, False)
        End Function

        Protected Overrides Sub RenderInput(ByVal writer As HtmlTextWriter)
            Dim sb As New System.Text.StringBuilder
            Dim strName As String = ""
            ' The datalist id is derived from the ClientID and tied to the input through its list
            ' attribute.
            Dim strList As String = ClientID & "_list"
            sb.Append("<input type=""text"" list=""" & strList & """ value=""" & CtlDB.Attr(Value) & """")
            If SelPara.Length > 0 Then sb.Append(" data-selpara=""" & CtlDB.Attr(SelPara) & """")
            sb.Append(InputAttrs("readonly=""readonly""") & " />")
            Dim oTable As DataTable = Nothing
            Try
                oTable = GetData()
            Catch ex As Exception
                sb.Append("<!-- " & CtlDB.Html(ex.Message) & " -->")
            End Try
            If oTable IsNot Nothing Then
                ' A locked pick writes no datalist, so the browser offers no suggestions, but the
                ' rows are still read to find the current name.
                If Not Locked Then sb.Append("<datalist id=""" & strList & """>")
                For Each oRow As DataRow In oTable.Rows
                    Dim strCode As String = CtlDB.Str(oRow(0))
                    ' When the query returns only one column, every name is blank.
                    Dim strText As String = If(oTable.Columns.Count > 1, CtlDB.Str(oRow(1)), "")
                    ' Codes are compared ignoring case, so "a01" finds the name of "A01"; the loop
                    ' does not stop, so the last matching row sets the name.
                    If String.Compare(strCode, Value, True) = 0 Then strName = strText
                    If Not Locked Then sb.Append("<option value=""" & CtlDB.Attr(strCode) & """ label=""" & CtlDB.Attr(strText) & """>" & CtlDB.Html(strText) & "</option>")
                Next
                If Not Locked Then sb.Append("</datalist>")
            End If
            ' The name of the current code (empty when none matched) is written in a span whose id
            ' is the ClientID plus "_name".
            sb.Append(" <span id=""" & ClientID & "_name"">" & CtlDB.Html(strName) & "</span>")
            writer.Write(sb.ToString())
        End Sub
    End Class

    ''' <summary>
    ''' Check boxes of one constant type's values. Value is the mask of the checked values
    ''' (sum of 2^ConstValue); LockItems lists 0-based positions ("0,2,") that cannot change.
    ''' </summary>
    Public Class CtlCheckList
        Inherits CtlInputBase

        Public Property ConstType As Integer
            Get
                Return CInt(If(ViewState("ConstType"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("ConstType") = value
            End Set
        End Property

        Public Property LockItems As String
            Get
                Return CStr(If(ViewState("LockItems"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("LockItems") = value
            End Set
        End Property

        Public Property Value As String
            Get
                ' The stored text is parsed and cut to a Long, so an unset control gives "0".
                Return CStr(CLng(CtlDB.Num(Text)))
            End Get
            Set(ByVal value As String)
                Text = CStr(CLng(CtlDB.Num(value)))
            End Set
        End Property

        Private Function Items() As DataTable
            ' The constant list is read again on each call, once in LoadPostData and once in
            ' RenderInput; row positions are what LockItems refers to.
            Return CtlDB.ConstList(ConstType)
        End Function

        Private Function IsItemLocked(ByVal i As Integer) As Boolean
            ' Spaces are removed and the text split on commas; a trailing comma only adds an empty
            ' entry. For example "0, 2," locks positions 0 and 2 but not 1.
            Return Array.IndexOf(LockItems.Replace(" ", "").Split(","c), CStr(i)) >= 0
        End Function

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            ' Unchecked boxes are not posted at all, so ask for LoadPostData on every postback.
            If Page IsNot Nothing Then Page.RegisterRequiresPostBack(Me)
        End Sub

        Public Overrides Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean
            If Locked OrElse Not Enabled Then Return False
            ' Checked boxes all share the UniqueID as their name, so the collection returns their
            ' values joined by commas, for example "1,3"; a missing key means no box was checked.
            Dim aChecked() As String = If(postCollection(postDataKey), "").Split(","c)
            ' lOld is the mask before this post; locked positions take their state from it because
            ' disabled boxes are never posted.
            Dim lOld As Long = CLng(Value), lNew As Long = CLng(Value)
            Dim oTable As DataTable = Items()
            For i As Integer = 0 To oTable.Rows.Count - 1
                Dim lVal As Integer = CInt(CtlDB.Num(oTable.Rows(i)(0)))
                ' A constant value n owns bit 2^n, for example value 3 owns 8. Worked example:
                ' mask 5, values 0, 1 and 2, posted "1", position 0 locked, gives 1 (kept) + 2
                ' (checked) + 0 = 3.
                Dim lBit As Long = CLng(2 ^ lVal)
                ' Bits of values not offered stay as they were.
                lNew = lNew And Not lBit
                Dim bOn As Boolean
                If IsItemLocked(i) Then
                    bOn = (lOld And lBit) <> 0
                Else
                    bOn = Array.IndexOf(aChecked, CStr(lVal)) >= 0
                End If
                If bOn Then lNew = lNew Or lBit
            Next
            ' The new mask is stored as text, replacing the value in ViewState.
            Text = CStr(lNew)
            Return False
        End Function

        Protected Overrides Sub RenderInput(ByVal writer As HtmlTextWriter)
            Dim sb As New System.Text.StringBuilder
            ' The current mask decides which boxes are drawn checked.
            Dim lMask As Long = CLng(Value)
            sb.Append("<span id=""" & ClientID & """>")
            Dim oTable As DataTable = Nothing
            Try
                oTable = Items()
            Catch ex As Exception
                sb.Append("<!-- " & CtlDB.Html(ex.Message) & " -->")
            End Try
            If oTable IsNot Nothing Then
                For i As Integer = 0 To oTable.Rows.Count - 1
                    Dim lVal As Integer = CInt(CtlDB.Num(oTable.Rows(i)(0)))
                    Dim strId As String = ClientID & "_" & i
                    ' Every box carries the shared UniqueID name and its constant value, with an
                    ' id made from the ClientID and its row position.
                    sb.Append("<input type=""checkbox"" name=""" & UniqueID & """ id=""" & strId & """ value=""" & lVal & """")
                    If (lMask And CLng(2 ^ lVal)) <> 0 Then sb.Append(" checked=""checked""")
                    ' A box is disabled when the whole control is locked or disabled, or its
                    ' position is listed in LockItems.
                    If Locked OrElse Not Enabled OrElse IsItemLocked(i) Then sb.Append(" disabled=""disabled""")
                    sb.Append(CtlDB.EventAttrs(AttEvents) & " /><label for=""" & strId & """>" & CtlDB.Html(oTable.Rows(i)(1)) & "</label> ")
                Next
            End If
            sb.Append("</span>")
            writer.Write(sb.ToString())
        End Sub
    End Class

    ''' <summary>A plain button that calls ClickFunction in the browser (Text or CaptionIndex labels it).</summary>
    Public Class CtlButton
        Inherits CtlLockBase

        ''' <summary>
        ''' Text and CaptionIndex are plain properties outside ViewState, so they must come from the
        ''' markup or be set on every request, unlike ClickFunction.
        ''' </summary>
        Public Property Text As String = ""
        Public Property CaptionIndex As Integer
        Public Property ClickFunction As String
            Get
                Return CStr(If(ViewState("ClickFunction"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("ClickFunction") = value
            End Set
        End Property

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            Dim strText As String = Text
            ' A caption id above 0 replaces Text with the looked-up caption.
            If CaptionIndex > 0 Then strText = CtlDB.Caption(Page, CaptionIndex)
            Dim strClick As String = ClickFunction
            ' The button has no name and is of type button, so it never submits the form; it only
            ' runs the attribute-encoded ClickFunction in the browser, and it is disabled when
            ' Locked or not Enabled.
            writer.Write("<input type=""button"" id=""" & ClientID & """ value=""" & CtlDB.Attr(strText) & """" &
                         If(CssClass.Length > 0, " class=""" & CtlDB.Attr(CssClass) & """", "") &
                         If(strClick.Length > 0, " onclick=""" & CtlDB.Attr(strClick) & """", "") &
                         If(Locked OrElse Not Enabled, " disabled=""disabled""", "") & " />")
        End Sub
    End Class
End Namespace
