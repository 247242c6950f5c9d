Imports System.Web
Imports AWSysBase.SysConst
''' <summary>
''' Builds the rows of a column-settings table for one list, identified by m_lKeyID, for the
''' logged-in employee. The finished HTML is collected in strRows.
''' </summary>
Public Class SysFormSetList
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the generated table rows. It stays empty when no key is passed. Each row holds a
    ''' checkbox, the field caption, a width box, a total selector and a hidden ListDetailID.
    ''' </summary>
    Public strRows As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If m_lKeyID < 1 Then Exit Sub '检查是否不传值就进入这个网页,不传值就返回
        '抓出已经是使用的
        Dim strTBSQL As String
        ' Reads the employee's saved settings for this list, joined to SysListDetail for the field
        ' index and delete flag, in the employee's own OrderIndex. PxQty is the stored Width
        ' divided by 15, so 1500 becomes 100.
        strTBSQL = "Select ListUserID,SysListDetail.DBFieldIndex,ShowFlag," _
                          + "SysListUser.OrderIndex,SysListUser.Width/15 AS PxQty," _
                          + "SysListUser.SQLOperator,SysListUser.DefaultSet," _
                          + "SysListUser.ListDetailID,SysListDetail.DeleteFlag From "
        strTBSQL = strTBSQL + " SysListUser Inner Join SysListDetail ON SysListUser.ListDetailID=SysListDetail.ListDetailID"
        strTBSQL = strTBSQL + " Inner Join SysDBField ON  SysListDetail.DBFieldIndex=SysDBField.DBFieldIndex"
        strTBSQL = strTBSQL + " Where SysListUser.EmployeeNo='" + G_objService.LG_GetParaStr(LoginParas.LG_EmNo) + "'" _
                    + " And SysListDetail.FormListIndex=" + CStr(m_lKeyID)
        strTBSQL = strTBSQL + " Order By SysListUser.OrderIndex"
        Dim oTable As DataTable
        oTable = G_objService.DB_ExecSelectSQLTable(strTBSQL, False)
        '如果没有就抓出来,初始化
        If oTable.Rows.Count > 0 Then
            SubCompareToInit(m_lKeyID, oTable, False)
        Else
            SubCompareToInit(m_lKeyID, oTable, True)
        End If

        Dim strWid As String
        ' Wid is optional. It is Base64-decoded, then URL-decoded, giving comma-separated widths
        ' that are applied to the shown columns in order.
        strWid = G_objService.SB_MyTrim(Request("Wid"))
        Dim ii As Integer
        If strWid.Length > 0 Then
            strWid = HttpUtility.UrlDecode(G_objService.SB_Base64Decode(strWid))
            SubMatchWidAll(oTable, strWid)
        End If

        ' The first row of the merged table is not rendered.
        If oTable.Rows.Count > 0 Then oTable.Rows.RemoveAt(0)
        For ii = 0 To oTable.Rows.Count - 1
            strRows += "<tr>" + vbCrLf
            Dim strCheck As String = ""
            If G_objService.SB_MyVal(oTable.Rows(ii)("ShowFlag")) > 0 Then
                strCheck = " checked='checked'"
            End If
            ' A row flagged as deleted still renders, but its checkbox is disabled so its
            ' visibility cannot be toggled.
            If G_objService.SB_MyVal(oTable.Rows(ii)("DeleteFlag")) > 0 Then
                strCheck = strCheck & " disabled='disabled'"
            End If

            Dim strSel0 As String = ""
            Dim strSel1 As String = ""
            Dim strSel2 As String = ""
            ' SQLOperator 1 selects the column total and 2 selects the selected-rows total. Any
            ' other value falls back to option 0, no total.
            If G_objService.SB_MyVal(oTable.Rows(ii)("SQLOperator")) = 1 Then
                strSel1 = " selected='selected'"
            ElseIf G_objService.SB_MyVal(oTable.Rows(ii)("SQLOperator")) = 2 Then
                strSel2 = " selected='selected'"
            Else
                strSel0 = " selected='selected'"
            End If
            strRows += "    <td>" + vbCrLf
            strRows += "        <div class='frame'>" + vbCrLf
            strRows += "             <div class='disabled-click-text checkbox'>" + vbCrLf
            ' The checkbox id is Chk plus ListDetailID. The label's for attribute must carry the
            ' same id for the label to toggle the checkbox.
            strRows += "                 <input id='Chk" & G_objService.SB_MyTrim(oTable.Rows(ii)("ListDetailID")) & "' name='checkbox' type='checkbox'" & strCheck & ">" + vbCrLf
            strRows += "                 <label for='Chk" & G_objService.SB_MyTrim(oTable.Rows(ii)("ListDetailID")) & "'></label>" + vbCrLf
            strRows += "             </div>" + vbCrLf
            strRows += "        </div>" + vbCrLf
            strRows += "    </td>" + vbCrLf
            strRows += "    <td class='Columnname'>" & G_objService.DB_GetFieldCaption(CInt(G_objService.SB_MyVal(oTable.Rows(ii)("DBFieldIndex")))) & "</td>" + vbCrLf
            strRows += "    <td><input type='text' class='setup-width' value='" & G_objService.SB_MyTrim(oTable.Rows(ii)("PxQty")) & "'/> px</td>" + vbCrLf
            strRows += "    <td>" + vbCrLf
            strRows += "        <select class='setup-select'>" + vbCrLf
            strRows += "            <option value='0'" & strSel0 & ">不合计</option>" + vbCrLf
            strRows += "            <option value='1'" & strSel1 & ">列总计</option>" + vbCrLf
            strRows += "            <option value='2'" & strSel2 & ">选中合计</option>" + vbCrLf
            strRows += "        </select>" + vbCrLf
            strRows += "    </td>" + vbCrLf
            ' This hidden cell carries ListDetailID, so each rendered row can be tied back to its
            ' SysListDetail entry.
            strRows += "    <td class='trid-hide'>" & G_objService.SB_MyTrim(oTable.Rows(ii)("ListDetailID")) & "</td>" + vbCrLf
            strRows += "</tr>" + vbCrLf
        Next

    End Sub

    ''' <summary>
    ''' Merges the list's full column definition from SysListDetail into oTable. bAllChk is true
    ''' only when the employee has no saved rows. oTable is changed in place.
    ''' </summary>
    Private Sub SubCompareToInit(ByVal lFormIndex As Integer, ByRef oTable As DataTable, ByVal bAllChk As Boolean)
        Dim strTBSQL As String
        Dim ii As Integer, jj As Integer
        strTBSQL = "Select ListDetailID,SysDBField.DBFieldIndex,OrderIndex,Width/15 AS PxQty,SQLOperator,DefaultSet,SysDBField.DBFieldIndex,SysListDetail.DeleteFlag From "
        strTBSQL = strTBSQL + " SysListDetail Inner Join SysDBField ON SysListDetail.DBFieldIndex=SysDBField.DBFieldIndex"
        strTBSQL = strTBSQL + " Where SysListDetail.FormListIndex = " + CStr(lFormIndex) + " Order By OrderIndex"
        Dim oTable2 As DataTable
        oTable2 = G_objService.DB_ExecSelectSQLTable(strTBSQL, False)
        Dim oNewRow As DataRow
        If bAllChk Then

            ' First use: every defined column is copied with ShowFlag 1, so all start ticked in
            ' the definition's OrderIndex order. ListUserID is left unset.
            For ii = 0 To oTable2.Rows.Count - 1
                oNewRow = oTable.NewRow

                oNewRow("ListDetailID") = oTable2.Rows(ii)("ListDetailID")
                oNewRow("ShowFlag") = 1
                oNewRow("OrderIndex") = oTable2.Rows(ii)("OrderIndex")
                oNewRow("PxQty") = oTable2.Rows(ii)("PxQty")
                oNewRow("SQLOperator") = oTable2.Rows(ii)("SQLOperator")
                oNewRow("DefaultSet") = oTable2.Rows(ii)("DefaultSet")
                oNewRow("DBFieldIndex") = oTable2.Rows(ii)("DBFieldIndex")
                oNewRow("DeleteFlag") = oTable2.Rows(ii)("DeleteFlag")
                oTable.Rows.Add(oNewRow)
            Next
        Else
            ' For each defined column, every saved row is scanned for the same ListDetailID. The
            ' inner loop does not stop at a match, so the cost is defined rows times saved rows.
            For ii = 0 To oTable2.Rows.Count - 1
                Dim bIn As Boolean = False
                For jj = 0 To oTable.Rows.Count - 1
                    If G_objService.SB_MyVal(oTable2.Rows(ii)("ListDetailID")) = G_objService.SB_MyVal(oTable.Rows(jj)("ListDetailID")) Then
                        bIn = True
                    End If
                Next
                If Not bIn Then
                    oNewRow = oTable.NewRow

                    oNewRow("ListDetailID") = oTable2.Rows(ii)("ListDetailID")
                    ' ShowFlag 0 makes columns the employee never configured appear unticked. They
                    ' keep their definition's width, total mode and order value.
                    oNewRow("ShowFlag") = 0
                    oNewRow("OrderIndex") = oTable2.Rows(ii)("OrderIndex")
                    oNewRow("PxQty") = oTable2.Rows(ii)("PxQty")
                    oNewRow("SQLOperator") = oTable2.Rows(ii)("SQLOperator")
                    oNewRow("DefaultSet") = oTable2.Rows(ii)("DefaultSet")
                    oNewRow("DBFieldIndex") = oTable2.Rows(ii)("DBFieldIndex")
                    oNewRow("DeleteFlag") = oTable2.Rows(ii)("DeleteFlag")
                    oTable.Rows.Add(oNewRow)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Width number i is applied to the (i+1)th shown column. Widths past the table's row count are
    ''' skipped, so "80,120,90" on a two-row table applies only the first two.
    ''' </summary>
    Private Sub SubMatchWidAll(ByRef oTable As DataTable, ByVal strWid As String)
        Dim ii As Integer, aryWid() As String
        aryWid = strWid.Split(","c)
        For ii = 0 To aryWid.Length - 1
            If ii < oTable.Rows.Count Then
                SubMatchWidOne(oTable, ii, CInt(G_objService.SB_MyVal(aryWid(ii))))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Counts only rows with ShowFlag above 0 and writes lWidth into the row where that count
    ''' reaches lIdx+1. For example, flags 1,0,1 with lIdx 1 update the third row. If there are too
    ''' few shown rows, nothing changes.
    ''' </summary>
    Private Sub SubMatchWidOne(ByRef oTable As DataTable, ByVal lIdx As Integer, ByVal lWidth As Integer)
        Dim ii As Integer, lRowIndex As Integer = 0
        For ii = 0 To oTable.Rows.Count - 1
            If G_objService.SB_MyVal(oTable.Rows(ii)("ShowFlag")) > 0 Then
                lRowIndex += 1
            End If
            If lRowIndex = lIdx + 1 Then
                oTable.Rows(ii)("PxQty") = lWidth
                Exit For
            End If
        Next
    End Sub

End Class
