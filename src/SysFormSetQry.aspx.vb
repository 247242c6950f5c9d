''' <summary>
''' Builds the per-user query settings grid for one form as HTML table rows collected in strRows.
''' Page_Load reads the current user's saved SysListUser rows for the form in m_lKeyID.
''' SubCompareToInit then appends every SysListDetail column of that form that the user has not
''' saved yet. Only after that does the loop render each row, so appended columns also appear. Each
''' row gets a show checkbox, a field caption, an operator drop-down from InitQryCbo, a
''' default-value box and a hidden ListDetailID cell.
''' </summary>
Public Class SysFormSetQry
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Operator codes. They are written as option values and compared against the stored
    ''' SQLOperator, so they must keep matching the saved data.
    ''' </summary>
    Const conSQLEqual As Integer = 0
    Const conSQLLike As Integer = 1
    Const conSQLGreater As Integer = 2
    Const conSQLGreaterOrEqual As Integer = 3
    Const conSQLLess As Integer = 4
    Const conSQLLessOrEqual As Integer = 5
    Const conSQLNotEqual As Integer = 6
    Const conSQLNotLike As Integer = 7

    ''' <summary>
    ''' Data-type codes read from SysDBField.DataType. InitQryCbo uses them to choose which
    ''' operators a column is offered.
    ''' </summary>
    Const conDataTypeConst As Integer = 0
    Const conDataTypeMaintain As Integer = 1
    Const conDataTypeText As Integer = 2
    Const conDataTypeNumber As Integer = 3
    Const conDataTypeDate As Integer = 4
    Const conDataTypeID As Integer = 5

    ''' <summary>
    ''' Accumulates the rendered rows. It stays empty when m_lKeyID is below 1, because Page_Load
    ''' exits before adding anything.
    ''' </summary>
    Public strRows As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Put user code to initialize the page here

        If m_lKeyID < 1 Then Exit Sub

        Dim strSql As String
        Dim oDT As DataTable
        Dim iRow As Integer
        Dim strChked As String

        strSql = "Select ListUserID,SysDBField.DBFieldIndex,ShowFlag,SysListUser.OrderIndex,SysListUser.SQLOperator,SysListUser.DefaultSet,SysListUser.ListDetailID,SysDBField.DataType From "
        strSql &= " SysListUser Inner Join SysListDetail ON SysListUser.ListDetailID=SysListDetail.ListDetailID"
        strSql &= " Inner Join SysDBField ON  SysListDetail.DBFieldIndex=SysDBField.DBFieldIndex"
        ' Single quotes in the user parameter are doubled so it stays inside the quoted literal.
        ' The form index is numeric and is appended bare.
        strSql &= " Where SysListUser.EmployeeNo='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' And SysListDetail.FormListIndex=" & m_lKeyID
        ' Saved rows come back with shown columns first, then in the user's own order.
        strSql &= " Order By ShowFlag DESC,SysListUser.OrderIndex"
        oDT = G_objService.DB_ExecSelectSQLTable(strSql, False)

        ' With no saved rows, bAllChk is True and every column is added already ticked. Otherwise
        ' only columns missing from the user's set are added, and they are unticked. For example,
        ' if 3 of 5 columns are saved, the other 2 arrive with ShowFlag 0.
        If oDT.Rows.Count > 0 Then
            SubCompareToInit(m_lKeyID, oDT, False)
        Else
            SubCompareToInit(m_lKeyID, oDT, True)
        End If

        ' Appended rows sit after the sorted query rows in the order SubCompareToInit added them;
        ' the table is not re-sorted.
        For iRow = 0 To oDT.Rows.Count - 1
            strRows &= "<tr>" & vbCrLf
            strChked = ""
            ' Any ShowFlag value above 0 counts as ticked.
            If G_objService.SB_MyVal(oDT.Rows(iRow)("ShowFlag")) > 0 Then strChked = " checked='checked'"
            strRows &= "    <td>" & vbCrLf
            strRows &= "        <div class='frame'>" & vbCrLf
            strRows &= "             <div class='disabled-click-text checkbox'>" & vbCrLf
            ' The checkbox id is "Chk" plus ListDetailID, and the label's for attribute repeats
            ' it, so the id must be unique per row.
            strRows &= "                 <input id='Chk" & G_objService.SB_MyTrim(oDT.Rows(iRow)("ListDetailID")) & "' name='checkbox' type='checkbox'" & strChked & ">" & vbCrLf
            strRows &= "                 <label for='Chk" & G_objService.SB_MyTrim(oDT.Rows(iRow)("ListDetailID")) & "'></label>" & vbCrLf
            strRows &= "             </div>" & vbCrLf
            strRows &= "        </div>" & vbCrLf
            strRows &= "    </td>" & vbCrLf
            strRows &= "    <td class='Columnname'>" & G_objService.DB_GetFieldCaption(CInt(G_objService.SB_MyVal(oDT.Rows(iRow)("DBFieldIndex")))) & "</td>" & vbCrLf
            strRows &= "    <td>" & vbCrLf
            strRows &= "        <select class='setup-select'>" & vbCrLf
            ' The saved operator is passed so that the matching option is pre-selected.
            strRows &= InitQryCbo(CInt(G_objService.SB_MyVal(oDT.Rows(iRow)("DataType"))), CInt(G_objService.SB_MyVal(oDT.Rows(iRow)("SQLOperator")))) & vbCrLf
            strRows &= "        </select>" & vbCrLf
            strRows &= "    </td>" & vbCrLf
            ' After HTML encoding, any remaining single quote is turned into &#39;. This keeps the
            ' text from closing the single-quoted value attribute.
            strRows &= "    <td><input type='text' class='defval-width' value='" & Replace(System.Web.HttpUtility.HtmlEncode(G_objService.SB_MyTrim(oDT.Rows(iRow)("DefaultSet"))), "'", "&#39;") & "'/></td>" & vbCrLf
            ' The hidden cell carries ListDetailID so that each row can be tied back to its
            ' column.
            strRows &= "    <td class='trid-hide'>" & G_objService.SB_MyTrim(oDT.Rows(iRow)("ListDetailID")) & "</td>" & vbCrLf
            strRows &= "</tr>" & vbCrLf
        Next
    End Sub

    ''' <summary>
    ''' Adds rows to oTable in place; the caller's table is changed directly. The new rows take
    ''' OrderIndex, SQLOperator and DefaultSet from the column's defaults.
    ''' </summary>
    Private Sub SubCompareToInit(ByVal lFormIndex As Integer, ByVal oTable As DataTable, ByVal bAllChk As Boolean)
        Dim strSql As String
        Dim oDT As DataTable
        Dim i, j As Integer
        Dim bFound As Boolean

        strSql = "Select ListDetailID,SysDBField.DBFieldIndex,OrderIndex,SQLOperator,DefaultSet,SysDBField.DBFieldIndex,SysDBField.DataType  From "
        strSql &= " SysListDetail Inner Join SysDBField ON SysListDetail.DBFieldIndex=SysDBField.DBFieldIndex"
        strSql &= " Where SysListDetail.FormListIndex = " & lFormIndex & " Order By OrderIndex"
        oDT = G_objService.DB_ExecSelectSQLTable(strSql, False)

        For i = 0 To oDT.Rows.Count - 1
            bFound = False
            For j = 0 To oTable.Rows.Count - 1
                ' IDs on both sides are compared after passing through SB_MyVal. The inner loop
                ' keeps scanning after a match; it only records that one exists.
                If G_objService.SB_MyVal(oDT.Rows(i)("ListDetailID")) = G_objService.SB_MyVal(oTable.Rows(j)("ListDetailID")) Then
                    bFound = True
                End If
            Next
            If bFound = False Then
                Dim oRow As DataRow
                oRow = oTable.NewRow()

                oRow("ListDetailID") = oDT.Rows(i)("ListDetailID")
                ' bAllChk decides whether each newly added column starts ticked (1) or unticked
                ' (0).
                If bAllChk = True Then
                    oRow("ShowFlag") = 1
                Else
                    oRow("ShowFlag") = 0
                End If

                oRow("OrderIndex") = oDT.Rows(i)("OrderIndex")
                oRow("SQLOperator") = oDT.Rows(i)("SQLOperator")
                oRow("DefaultSet") = oDT.Rows(i)("DefaultSet")
                oRow("DBFieldIndex") = oDT.Rows(i)("DBFieldIndex")
                oRow("DataType") = oDT.Rows(i)("DataType")

                oTable.Rows.Add(oRow)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns option tags for one select. Equal always comes first, and the remaining operators
    ''' depend on lDBFType. Captions come from CO_ConvertToString with the operator code as the
    ''' second argument.
    ''' </summary>
    Public Function InitQryCbo(ByVal lDBFType As Integer, ByVal lValue As Integer) As String
        Dim strList As String = ""
        Dim Sel0 As String = ""
        Dim Sel1 As String = ""
        Dim Sel2 As String = ""
        Dim Sel3 As String = ""
        Dim Sel4 As String = ""
        Dim Sel5 As String = ""
        Dim Sel6 As String = ""
        Dim Sel7 As String = ""

        ' At most one option is marked selected. If lValue is outside 0–7, or names an operator
        ' the type does not list, nothing is marked. For example, a Number column saved with Like
        ' (1) sets Sel1, but no Like option is emitted.
        Select Case lValue
            Case conSQLEqual : Sel0 = " selected='selected'"
            Case conSQLLike : Sel1 = " selected='selected'"
            Case conSQLGreater : Sel2 = " selected='selected'"
            Case conSQLGreaterOrEqual : Sel3 = " selected='selected'"
            Case conSQLLess : Sel4 = " selected='selected'"
            Case conSQLLessOrEqual : Sel5 = " selected='selected'"
            Case conSQLNotEqual : Sel6 = " selected='selected'"
            Case conSQLNotLike : Sel7 = " selected='selected'"
        End Select

        '先插入等于
        strList = "<option value='" & Convert.ToString(conSQLEqual) & "'" & Sel0 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 0) & "</option>" & vbCrLf
        ' An lDBFType outside the listed cases yields only the Equal option.
        Select Case lDBFType
            ' ID, Const, Date and Number columns get comparisons and not-equal, but neither Like
            ' nor NotLike.
            Case conDataTypeID, conDataTypeConst, conDataTypeDate, conDataTypeNumber    '第一类
                strList &= "<option value='" & Convert.ToString(conSQLGreater) & "'" & Sel2 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 2) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLGreaterOrEqual) & "'" & Sel3 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 3) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLLess) & "'" & Sel4 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 4) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLLessOrEqual) & "'" & Sel5 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 5) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLNotEqual) & "'" & Sel6 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 6) & "</option>" & vbCrLf

            Case conDataTypeMaintain  '第二类 只包含，等于 不等于
                strList &= "<option value='" & Convert.ToString(conSQLLike) & "'" & Sel1 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 1) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLNotEqual) & "'" & Sel6 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 6) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLNotLike) & "'" & Sel7 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 7) & "</option>" & vbCrLf

            ' Text columns get every operator. Here NotLike is emitted before NotEqual.
            Case conDataTypeText
                strList &= "<option value='" & Convert.ToString(conSQLLike) & "'" & Sel1 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 1) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLGreater) & "'" & Sel2 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 2) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLGreaterOrEqual) & "'" & Sel3 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 3) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLLess) & "'" & Sel4 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 4) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLLessOrEqual) & "'" & Sel5 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 5) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLNotLike) & "'" & Sel7 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 7) & "</option>" & vbCrLf
                strList &= "<option value='" & Convert.ToString(conSQLNotEqual) & "'" & Sel6 & ">" & G_objService.CO_ConvertToString(CType(7, AWSysBase.SysConst.AllConstants), 6) & "</option>" & vbCrLf

        End Select

        InitQryCbo = strList
    End Function
End Class
