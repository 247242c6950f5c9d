Namespace Global.AWWebSvrCtl.CustomControls

    ''' <summary>One column of a list or query definition (SysListDetail + SysDBField).</summary>
    Friend Class CtlListCol
        ''' <summary>
        ''' The SysDBField index, which is also used as the caption id of the column header.
        ''' </summary>
        Public DBFieldIndex As Integer
        Public FieldName As String = ""
        Public DataType As Integer
        ''' <summary>
        ''' Together with a DataType of 0, a ConstTypeID above 0 makes Load fill Consts.
        ''' </summary>
        Public ConstTypeID As Integer
        ''' <summary>
        ''' A stored width that RenderList divides by 15 to get the header width in pixels.
        ''' </summary>
        Public Width As Integer
        ''' <summary>
        ''' 1 puts the column in the totals row of CtlListView.
        ''' </summary>
        Public SQLOperator As Integer
        Public DefaultSet As String = ""
        ''' <summary>
        ''' Maps a stored value, as text, to the constant's display text; Nothing for columns
        ''' without constants.
        ''' </summary>
        Public Consts As Dictionary(Of String, String)

        ''' <summary>The result column the field comes back as (the part after the last dot).</summary>
        Public ReadOnly Property ColName As String
            Get
                Dim i As Integer = FieldName.LastIndexOf("."c)
                ' Only the part after the last dot is kept, so "SysListUser.Width" gives "Width";
                ' a name with no dot is used whole, trimmed.
                Return If(i >= 0, FieldName.Substring(i + 1), FieldName).Trim()
            End Get
        End Property

        ''' <summary>The columns of a list/query definition; the employee's own settings (SysListUser) when he has some.</summary>
        Public Shared Function Load(ByVal lFormListIndex As Integer, ByVal strEmployeeNo As String) As List(Of CtlListCol)
            Dim oList As New List(Of CtlListCol)
            Dim strCols As String = "SysListDetail.DBFieldIndex, SysDBField.FieldName, SysDBField.DataType, SysDBField.ConstTypeID, "
            ' The employee's own rows come first: only those with ShowFlag above 0 on undeleted
            ' detail rows, in his OrderIndex order; the ? parameters bind in order, employee
            ' number then form list index.
            Dim oTable As DataTable = CtlDB.Table("Select " & strCols & "SysListUser.Width, SysListUser.SQLOperator, SysListUser.DefaultSet From SysListUser" &
                " Inner Join SysListDetail On SysListUser.ListDetailID=SysListDetail.ListDetailID" &
                " Inner Join SysDBField On SysListDetail.DBFieldIndex=SysDBField.DBFieldIndex" &
                " Where SysListUser.EmployeeNo=? And SysListDetail.FormListIndex=? And SysListUser.ShowFlag>0 And Coalesce(SysListDetail.DeleteFlag,0)=0" &
                " Order By SysListUser.OrderIndex", strEmployeeNo, lFormListIndex)
            ' When that query returns no rows (no settings, or none shown), the definition's own
            ' widths, operators and defaults are used instead.
            If oTable.Rows.Count = 0 Then
                oTable = CtlDB.Table("Select " & strCols & "SysListDetail.Width, SysListDetail.SQLOperator, SysListDetail.DefaultSet From SysListDetail" &
                    " Inner Join SysDBField On SysListDetail.DBFieldIndex=SysDBField.DBFieldIndex" &
                    " Where SysListDetail.FormListIndex=? And Coalesce(SysListDetail.DeleteFlag,0)=0 Order By SysListDetail.OrderIndex", lFormListIndex)
            End If
            For Each oRow As DataRow In oTable.Rows
                Dim oCol As New CtlListCol
                ' Both queries share strCols, so ordinals 0 to 3 mean the same in either, while 4
                ' to 6 come from SysListUser or SysListDetail.
                oCol.DBFieldIndex = CInt(CtlDB.Num(oRow(0)))
                oCol.FieldName = CtlDB.Str(oRow(1))
                oCol.DataType = CInt(CtlDB.Num(oRow(2)))
                oCol.ConstTypeID = CInt(CtlDB.Num(oRow(3)))
                oCol.Width = CInt(CtlDB.Num(oRow(4)))
                oCol.SQLOperator = CInt(CtlDB.Num(oRow(5)))
                oCol.DefaultSet = CtlDB.Str(oRow(6))
                ' Display texts are loaded only for DataType 0 columns with a constant type; a
                ' later constant row with the same value overwrites an earlier one.
                If oCol.DataType = 0 AndAlso oCol.ConstTypeID > 0 Then
                    oCol.Consts = New Dictionary(Of String, String)
                    For Each oC As DataRow In CtlDB.ConstList(oCol.ConstTypeID).Rows
                        oCol.Consts(CtlDB.Str(oC(0))) = CtlDB.Str(oC(1))
                    Next
                End If
                oList.Add(oCol)
            Next
            Return oList
        End Function

        ''' <summary>The cell text of this column in a row.</summary>
        Public Function CellText(ByVal oRow As DataRow) As String
            ' A column missing from the result, and a null value, both give an empty cell.
            If Not oRow.Table.Columns.Contains(ColName) Then Return ""
            Dim o As Object = oRow(ColName)
            If o Is Nothing OrElse IsDBNull(o) Then Return ""
            ' A value that matches a constant shows the constant's text instead of the raw value.
            If Consts IsNot Nothing AndAlso Consts.ContainsKey(CtlDB.Str(o)) Then Return Consts(CtlDB.Str(o))
            If TypeOf o Is Date Then
                Dim d As Date = CDate(o)
                ' Dates in 1900 or earlier are shown blank, the same "no date" rule CtlDate uses;
                ' midnight times show the date alone.
                If d.Year <= 1900 Then Return ""
                Return If(d.TimeOfDay.Ticks = 0, d.ToString("yyyy-MM-dd"), d.ToString("yyyy-MM-dd HH:mm"))
            End If
            Return CtlDB.Str(o)
        End Function
    End Class

    ''' <summary>
    ''' A list of a list definition (FormIndex: SysFormList's SQL with AttSQL and ListPrvAttSQL added,
    ''' its columns from SysListDetail captioned by SysCaption). Each row links to the definition's
    ''' record page (RecURL?MainKey=key); buttons come from SysFormListBtn and AddBtn.
    ''' </summary>
    Public Class CtlListView
        Inherits WebControl

        ''' <summary>
        ''' The SysFormList row the list is built from; 0 when unset.
        ''' </summary>
        Public Property FormIndex As Integer
            Get
                Return CInt(If(ViewState("FormIndex"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("FormIndex") = value
            End Set
        End Property

        ''' <summary>Condition added to the list's SQL ("And ...").</summary>
        Public Overridable Property AttSQL As String
            Get
                Return CStr(If(ViewState("AttSQL"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("AttSQL") = value
            End Set
        End Property

        ''' <summary>The page buttons the list offers (flags: 1 = add new, shown as a New link; 2 = update/delete).</summary>
        Public Property DoNewUpdate As Integer
            Get
                Return CInt(If(ViewState("DoNewUpdate"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("DoNewUpdate") = value
            End Set
        End Property

        ''' <summary>False: the list shows no rows on this request (the query does not run).</summary>
        Public Property Running As Boolean = True

        Public Property IsMultiGrid As Boolean
        ''' <summary>Shows a check box per row, posted as UniqueID$chk with the row's key.</summary>
        Public Property IsCheckBox As Boolean
        Public Property MatchIdx As Integer
        ''' <summary>The ID of a CtlQuery of the page whose conditions the list adds (markup).</summary>
        Public Property QueryID As String = ""
        ''' <summary>
        ''' Rows after the 500th are neither rendered nor added to the totals.
        ''' </summary>
        Private Const MaxRows As Integer = 500
        ''' <summary>Parameters of the list's buttons: %0%..%9% in their functions.</summary>
        Public BtnPara() As String = New String(9) {}

        ''' <summary>The condition the login's right group adds to this list (SysPreviligeForm.AttSQL), "" when none.</summary>
        Public ReadOnly Property ListPrvAttSQL As String
            Get
                ' Looked up through CtlPrv on every read, so it always follows the current login.
                Return CtlPrv.ListPrvAttSQL(Page, FormIndex)
            End Get
        End Property

        ''' <summary>Adds a button: strCaption "caption,title"; strFunction runs in the browser.</summary>
        Public Sub AddBtn(ByVal strName As String, ByVal strCaption As String, ByVal strFunction As String, Optional ByVal bSelect As Boolean = False, Optional ByVal lWidth As Integer = 0, Optional ByVal bLock As Boolean = False)
            ' Added buttons are kept in ViewState, so ones added on the first request still render
            ' after postbacks; adding the same name and function again is ignored.
            Dim oBtns As ArrayList = If(TryCast(ViewState("Btns"), ArrayList), New ArrayList)
            For Each a As String() In oBtns
                If a(0) = strName AndAlso a(2) = strFunction Then Return
            Next
            ' Each entry is {name, "caption,title", function, width}, the shape ButtonsHtml reads
            ' by position.
            oBtns.Add(New String() {strName, strCaption, strFunction, CStr(lWidth)})
            ' The list is put back into ViewState so that a list created on the first call is
            ' stored.
            ViewState("Btns") = oBtns
        End Sub

        Friend Function Definition() As DataRow
            ' The definition is read from the database on every call; RenderList and GetListSQL
            ' each call it, so it runs twice per render.
            Dim oTable As DataTable = CtlDB.Table("Select ListSQL, KeyField, RecURL, OrderSQL, FormListName From SysFormList Where FormListIndex=?", FormIndex)
            If oTable.Rows.Count = 0 Then Return Nothing
            Return oTable.Rows(0)
        End Function

        ''' <summary>The full SQL the list runs.</summary>
        Public Function GetListSQL() As String
            Dim oDef As DataRow = Definition()
            If oDef Is Nothing Then Return ""
            ' The parts are joined as ListSQL, a space, AttSQL, then ListPrvAttSQL, with nothing
            ' between the conditions, so each condition must carry its own leading " And ".
            Dim strSQL As String = CtlDB.Str(oDef("ListSQL")) & " " & AttSQL & ListPrvAttSQL
            If QueryID.Length > 0 Then
                ' The query control is looked for in this list's naming container; when it is not
                ' found, or is not a CtlQuery, its conditions are left out.
                Dim oQry As CtlQuery = TryCast(NamingContainer.FindControl(QueryID), CtlQuery)
                If oQry IsNot Nothing Then strSQL &= oQry.GetQrySQL()
            End If
            ' The ordering goes last, after every added condition.
            If CtlDB.Str(oDef("OrderSQL")).Length > 0 Then strSQL &= " Order By " & CtlDB.Str(oDef("OrderSQL"))
            Return strSQL
        End Function

        ''' <summary>
        ''' The overridable point where the SQL is run; the default goes through the page's
        ''' CtlDB.Service.
        ''' </summary>
        Protected Overridable Function GetRows(ByVal strSQL As String) As DataTable
            Return CtlDB.Service(Page).DB_ExecSelectSQLTable(strSQL, False)
        End Function

        Protected Function ButtonsHtml(ByVal oDef As DataRow) As String
            Dim sb As New System.Text.StringBuilder
            Dim strRec As String = CtlDB.Str(oDef("RecURL"))
            ' The New link needs both a record page and the RecActNew bit in DoNewUpdate.
            If strRec.Length > 0 AndAlso (DoNewUpdate And clsSvrDataPage.RecActNew) <> 0 Then
                sb.Append("<a class=""ListNew"" href=""" & CtlDB.Attr(strRec) & """>" & "新增" & "</a> ")
            End If
            Dim oBtns As New List(Of String())
            Try
                For Each oRow As DataRow In CtlDB.Table("Select BtnName, BtnCaption, BtnTitle, FunctionName, BtnCaptionIdx, BtnTitleIdx From SysFormListBtn Where FormListIndex=? And ValidFlag=1 Order By OrderIdx", FormIndex).Rows
                    Dim strCap As String = CtlDB.Str(oRow(1))
                    ' A caption or title id above 0 replaces the stored text with the looked-up
                    ' caption.
                    If CtlDB.Num(oRow(4)) > 0 Then strCap = CtlDB.Caption(Page, CInt(CtlDB.Num(oRow(4))))
                    Dim strTitle As String = CtlDB.Str(oRow(2))
                    If CtlDB.Num(oRow(5)) > 0 Then strTitle = CtlDB.Caption(Page, CInt(CtlDB.Num(oRow(5))))
                    ' Database buttons are stored in the same {name, "caption,title", function}
                    ' shape as AddBtn's, so one loop below renders both kinds.
                    oBtns.Add(New String() {CtlDB.Str(oRow(0)), strCap & "," & strTitle, CtlDB.Str(oRow(3))})
                Next
            Catch ex As Exception
                sb.Append("<!-- " & CtlDB.Html(ex.Message) & " -->")
            End Try
            ' Buttons added through AddBtn are rendered after the database buttons.
            Dim oAdded As ArrayList = TryCast(ViewState("Btns"), ArrayList)
            If oAdded IsNot Nothing Then
                For Each a As String() In oAdded
                    oBtns.Add(a)
                Next
            End If
            For Each a As String() In oBtns
                ' The appended comma makes sure there is a title part: "Save" becomes {"Save",
                ' ""}.
                Dim aCap() As String = (a(1) & ",").Split(","c)
                Dim strFun As String = a(2)
                For i As Integer = 0 To BtnPara.Length - 1
                    ' Each %i% in the function is replaced by BtnPara(i), and & "" turns an unset
                    ' parameter into an empty string; for example "open(%0%)" with BtnPara(0) =
                    ' "12" becomes "open(12)".
                    strFun = strFun.Replace("%" & i & "%", BtnPara(i) & "")
                Next
                sb.Append("<input type=""button"" id=""" & ClientID & "_" & CtlDB.Attr(a(0)) & """ value=""" & CtlDB.Attr(aCap(0)) & """ title=""" & CtlDB.Attr(aCap(1)) & """ onclick=""" & CtlDB.Attr(strFun) & """ /> ")
            Next
            Return sb.ToString()
        End Function

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            Dim sb As New System.Text.StringBuilder
            sb.Append("<div id=""" & ClientID & """ class=""CtlListView"">")
            Try
                ' Anything RenderList appended before an exception stays in the output, followed
                ' by the error message, so the rest of the page still renders.
                RenderList(sb)
            Catch ex As Exception
                sb.Append("<div class=""ListError"">" & CtlDB.Html(ex.Message) & "</div>")
            End Try
            sb.Append("</div>")
            writer.Write(sb.ToString())
        End Sub

        Protected Overridable Sub RenderList(ByVal sb As System.Text.StringBuilder)
            Dim oDef As DataRow = Definition()
            If oDef Is Nothing Then
                ' An unknown FormIndex renders only this message, with no buttons and no table.
                sb.Append("<div class=""ListError"">FormIndex " & FormIndex & "?</div>")
                Return
            End If
            sb.Append("<div class=""ListBtns"">" & ButtonsHtml(oDef) & "</div>")
            ' The columns follow the logged-in user's own list settings when he has any.
            Dim oCols As List(Of CtlListCol) = CtlListCol.Load(FormIndex, CtlPrv.UserNo(Page))
            Dim strKey As String = CtlDB.Str(oDef("KeyField"))
            Dim strRec As String = CtlDB.Str(oDef("RecURL"))
            sb.Append("<table class=""ListTable"" border=""1"" cellspacing=""0"" cellpadding=""2""><tr>")
            If IsCheckBox Then sb.Append("<th></th>")
            For Each oCol As CtlListCol In oCols
                ' The stored width is divided by 15 with integer division, so 1500 becomes 100px;
                ' 0 leaves the width unset.
                sb.Append("<th" & If(oCol.Width > 0, " style=""width:" & (oCol.Width \ 15) & "px""", "") & ">" & CtlDB.Html(CtlDB.Caption(Page, oCol.DBFieldIndex)) & "</th>")
            Next
            sb.Append("</tr>")
            ' With Running off, only the header row is drawn and the query never runs.
            If Running Then
                Dim oRows As DataTable = GetRows(GetListSQL())
                ' One running total per column, used only for columns whose SQLOperator is 1.
                Dim aSum(oCols.Count - 1) As Double
                Dim lCount As Integer = 0
                If oRows IsNot Nothing Then
                    For Each oRow As DataRow In oRows.Rows
                        lCount += 1
                        ' The counter passes MaxRows on the 501st row, so at most 500 rows are
                        ' drawn.
                        If lCount > MaxRows Then Exit For
                        ' The key is empty when KeyField is blank or not in the result; CellHtml
                        ' then writes no link, and the row's check box posts an empty value.
                        Dim strKeyVal As String = If(strKey.Length > 0 AndAlso oRows.Columns.Contains(strKey), CtlDB.Str(oRow(strKey)), "")
                        sb.Append("<tr>")
                        If IsCheckBox Then sb.Append("<td><input type=""checkbox"" name=""" & UniqueID & "$chk"" value=""" & CtlDB.Attr(strKeyVal) & """ /></td>")
                        For i As Integer = 0 To oCols.Count - 1
                            Dim strText As String = oCols(i).CellText(oRow)
                            ' Totals are added from the displayed cell text parsed by CtlDB.Num.
                            If oCols(i).SQLOperator = 1 Then aSum(i) += CtlDB.Num(strText)
                            sb.Append("<td>" & CellHtml(i, strText, strKeyVal, strRec, oRow) & "</td>")
                        Next
                        sb.Append("</tr>")
                    Next
                    ' The totals row appears only when some column sums, with blank cells under
                    ' the other columns.
                    If oCols.Exists(Function(c) c.SQLOperator = 1) Then
                        sb.Append("<tr class=""ListTotal"">" & If(IsCheckBox, "<td></td>", ""))
                        For i As Integer = 0 To oCols.Count - 1
                            sb.Append("<td>" & If(oCols(i).SQLOperator = 1, CStr(aSum(i)), "") & "</td>")
                        Next
                        sb.Append("</tr>")
                    End If
                End If
            End If
            sb.Append("</table>")
        End Sub

        ''' <summary>The first column links to the record page.</summary>
        Protected Overridable Function CellHtml(ByVal lCol As Integer, ByVal strText As String, ByVal strKey As String, ByVal strRec As String, ByVal oRow As DataRow) As String
            ' Only the first column links to the record page, and only when both a record page and
            ' a key exist; "?" or "&" is chosen by whether the URL already has a query.
            If lCol = 0 AndAlso strRec.Length > 0 AndAlso strKey.Length > 0 Then
                ' The key is URL-encoded, so "A 1" gives "MainKey=A+1"; an empty cell shows the
                ' key as the link text.
                Return "<a href=""" & CtlDB.Attr(strRec & If(strRec.Contains("?"), "&", "?") & "MainKey=" & System.Web.HttpUtility.UrlEncode(strKey)) & """>" & CtlDB.Html(If(strText = "", strKey, strText)) & "</a>"
            End If
            Return CtlDB.Html(strText)
        End Function
    End Class

    ''' <summary>A list definition rendered as plain HTML rows (handheld pages), with image columns.</summary>
    Public Class CtlListHTML
        Inherits CtlListView

        Private ReadOnly Property Images As ArrayList
            Get
                ' Created in ViewState on first use, so image columns added once stay through
                ' postbacks.
                If ViewState("Images") Is Nothing Then ViewState("Images") = New ArrayList
                Return CType(ViewState("Images"), ArrayList)
            End Get
        End Property

        ''' <summary>
        ''' Adds an image link in column lCol: strUrl is its target (or script), strPara is added
        ''' to it with the row's key (%KEY%) put in.
        ''' </summary>
        Public Sub ImageColAdd(ByVal lCol As Integer, ByVal strImage As String, ByVal strUrl As String, ByVal strTitle As String, ByVal strPara As String, ByVal strTarget As String)
            ' Each entry is {column, image, url, title, para, target}, read by position in
            ' CellHtml.
            Images.Add(New String() {CStr(lCol), strImage, strUrl, strTitle, strPara, strTarget})
        End Sub

        Protected Overrides Function CellHtml(ByVal lCol As Integer, ByVal strText As String, ByVal strKey As String, ByVal strRec As String, ByVal oRow As DataRow) As String
            ' The base cell, with its record link for column 0, comes first, followed by every
            ' image registered for this column.
            Dim strHtml As String = MyBase.CellHtml(lCol, strText, strKey, strRec, oRow)
            For Each a As String() In Images
                If CInt(a(0)) = lCol Then
                    ' The target and its parameters are joined before the key is put in, so %KEY%
                    ' may appear in either part.
                    Dim strHref As String = (a(2) & a(4)).Replace("%KEY%", System.Web.HttpUtility.UrlEncode(strKey))
                    For c As Integer = oRow.Table.Columns.Count - 1 To 0 Step -1   ' @COL(n)@: the row's n-th column
                        ' Each row value put into a @COL(n)@ token is URL-encoded.
                        strHref = strHref.Replace("@COL(" & c & ")@", System.Web.HttpUtility.UrlEncode(CtlDB.Str(oRow(c))))
                    Next
                    strHtml &= " <a href=""" & CtlDB.Attr(strHref) & """ target=""" & CtlDB.Attr(a(5)) & """ title=""" & CtlDB.Attr(a(3)) & """><img src=""" & CtlDB.Attr(a(1)) & """ alt=""" & CtlDB.Attr(a(3)) & """ /></a>"
                End If
            Next
            Return strHtml
        End Function
    End Class

    ''' <summary>
    ''' A list of the rows a page gives (SetData), captioned by CaptionString
    ''' ("caption[width/...],caption..." or caption ids).
    ''' </summary>
    Public Class CtlListViewMy
        Inherits WebControl

        ''' <summary>
        ''' The data is not kept in ViewState, so SetData must be called on every request before
        ''' render, or no table is drawn.
        ''' </summary>
        Protected m_oData As DataTable
        Private m_oColors As New List(Of Integer())

        Public Property CaptionString As String
            Get
                Return CStr(If(ViewState("CaptionString"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("CaptionString") = value
            End Set
        End Property

        Public Property DoNewUpdate As Integer
            Get
                Return CInt(If(ViewState("DoNewUpdate"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("DoNewUpdate") = value
            End Set
        End Property

        Public Property Running As Boolean = True
        Public Property IsSort As Boolean
        Public Property PrtTempletIdx As Integer

        ''' <summary>
        ''' Unlike CtlListView's, these buttons are held only for the current request, so AddBtn
        ''' must run on every request.
        ''' </summary>
        Private ReadOnly m_oBtns As New List(Of String())

        Public Sub AddBtn(ByVal strName As String, ByVal strCaption As String, ByVal strFunction As String, Optional ByVal bSelect As Boolean = False, Optional ByVal lWidth As Integer = 0, Optional ByVal bLock As Boolean = False)
            m_oBtns.Add(New String() {strName, strCaption, strFunction})
        End Sub

        ''' <summary>The rows to show, every column under its caption (bFirstColKey: the first column is the row key).</summary>
        Public Sub SetData(ByVal oData As Object, Optional ByVal bFirstColKey As Boolean = True)
            If TypeOf oData Is DataView Then
                ' A DataView is copied to a new table holding the view's rows in the view's order;
                ' any other object that is not a DataTable leaves no data.
                m_oData = CType(oData, DataView).ToTable()
            Else
                m_oData = TryCast(oData, DataTable)
            End If
        End Sub

        ''' <summary>Colours column lCol's cells by lColorType (a class name ColorN).</summary>
        Public Sub ColorFunCellAdd(ByVal lCol As Integer, ByVal lColorType As Integer, Optional ByVal oPara As Object = Nothing)
            ' When a column is given more than one colour, the one added last is used, because
            ' Render keeps the last match.
            m_oColors.Add(New Integer() {lCol, lColorType})
        End Sub

        Protected Function Captions() As String()
            ' "Code[80],12" becomes {"Code", caption 12}: the bracketed part is cut off, and a
            ' number above 0 is looked up as a caption id.
            Dim a() As String = CaptionString.Split(","c)
            For i As Integer = 0 To a.Length - 1
                Dim j As Integer = a(i).IndexOf("["c)
                If j >= 0 Then a(i) = a(i).Substring(0, j)
                If IsNumeric(a(i)) AndAlso CtlDB.Num(a(i)) > 0 Then a(i) = CtlDB.Caption(Page, CInt(CtlDB.Num(a(i))))
            Next
            Return a
        End Function

        Protected Overridable Function HeaderHtml(ByVal aCap() As String) As String
            Dim sb As New System.Text.StringBuilder("<tr>")
            For i As Integer = 0 To m_oData.Columns.Count - 1
                ' Columns beyond the captions, or with an empty caption, are headed by their
                ' column name.
                Dim strCap As String = If(i < aCap.Length AndAlso aCap(i).Length > 0, aCap(i), m_oData.Columns(i).ColumnName)
                sb.Append("<th>" & CtlDB.Html(strCap) & "</th>")
            Next
            Return sb.Append("</tr>").ToString()
        End Function

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            Dim sb As New System.Text.StringBuilder
            sb.Append("<div id=""" & ClientID & """ class=""CtlListView"">")
            ' Buttons render before the table and show only the caption part of "caption,title".
            For Each a As String() In m_oBtns
                sb.Append("<input type=""button"" id=""" & ClientID & "_" & CtlDB.Attr(a(0)) & """ value=""" & CtlDB.Attr((a(1) & ",").Split(","c)(0)) & """ onclick=""" & CtlDB.Attr(a(2)) & """ /> ")
            Next
            If m_oData IsNot Nothing Then
                sb.Append("<table class=""ListTable"" border=""1"" cellspacing=""0"" cellpadding=""2"">")
                sb.Append(HeaderHtml(Captions()))
                For Each oRow As DataRow In m_oData.Rows
                    sb.Append("<tr>")
                    For i As Integer = 0 To m_oData.Columns.Count - 1
                        Dim lColor As Integer = -1
                        For Each c As Integer() In m_oColors
                            If c(0) = i Then lColor = c(1)
                        Next
                        ' Dates show the date alone here, with no time.
                        Dim strVal As String = If(TypeOf oRow(i) Is Date, CDate(oRow(i)).ToString("yyyy-MM-dd"), CtlDB.Str(oRow(i)))
                        sb.Append("<td" & If(lColor >= 0, " class=""Color" & lColor & """", "") & ">" & CtlDB.Html(strVal) & "</td>")
                    Next
                    sb.Append("</tr>")
                Next
                sb.Append("</table>")
            End If
            sb.Append("</div>")
            writer.Write(sb.ToString())
        End Sub
    End Class

    ''' <summary>CtlListViewMy with group headers over its columns.</summary>
    Public Class CtlListViewGrid
        Inherits CtlListViewMy

        ''' <summary>
        ''' Groups, like the data, are held only for the current request.
        ''' </summary>
        Private ReadOnly m_oGroups As New List(Of Object())

        ''' <summary>A header cell strCaption over lCount columns from column lFrom.</summary>
        Public Sub AddGroupHeader(ByVal lFrom As Integer, ByVal lCount As Integer, ByVal strCaption As String)
            m_oGroups.Add(New Object() {lFrom, lCount, strCaption})
        End Sub

        Protected Overrides Function HeaderHtml(ByVal aCap() As String) As String
            ' With no groups, the header is the single caption row of the base class.
            If m_oGroups.Count = 0 Then Return MyBase.HeaderHtml(aCap)
            Dim sb As New System.Text.StringBuilder("<tr>")
            Dim i As Integer = 0
            ' The columns are walked from 0: a group starting at column i spans its count, and an
            ' uncovered column gets an empty cell; for example the group {1, 2, "Qty"} over 4
            ' columns gives empty, Qty spanning 2, empty.
            Do While i < m_oData.Columns.Count
                Dim oGrp As Object() = m_oGroups.Find(Function(g) CInt(g(0)) = i)
                If oGrp IsNot Nothing Then
                    sb.Append("<th colspan=""" & CInt(oGrp(1)) & """>" & CtlDB.Html(oGrp(2)) & "</th>")
                    ' Math.Max keeps the walk moving when a group's count is 0 or negative; a
                    ' group that starts inside another group's span is never reached.
                    i += Math.Max(1, CInt(oGrp(1)))
                Else
                    sb.Append("<th></th>")
                    i += 1
                End If
            Loop
            ' The group row goes above the normal caption row, which keeps one cell per column.
            Return sb.Append("</tr>").ToString() & MyBase.HeaderHtml(aCap)
        End Function
    End Class
End Namespace
