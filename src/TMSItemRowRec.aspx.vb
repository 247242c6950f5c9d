' Shows and edits the row number of the cargo item linked to the transaction item whose ID is
' m_lKeyID. Each load runs a join of TrkTransItem and TrkCargoItem, but only the first load copies
' the result into txtItemRow and txtItemID. Saving reads those two fields back, updates
' CargoItemRow, and reports the outcome through m_strErrorMsg.
Imports System.Globalization
Imports AWSysBase.SysConst
Public Class TMSItemRowRec
    Inherits AWWebSvrCtl.SysPageBase
    Private lTrkCargoItemID As Integer = 0
    ''' <summary>
    ''' Stays 0 unless an update in the save handler succeeds, which sets it to 1.
    ''' </summary>
    Public lok As Integer = 0

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strQuery As String = ""
        Dim mDataTable As DataTable = Nothing
        Dim enmStatus As SysObjStatusConstants = Nothing

        strQuery = ""
        strQuery = strQuery & Chr(13) & Chr(10) & "Select"
        strQuery = strQuery & Chr(13) & Chr(10) & vbTab & "TrkCargoItem.TrkCargoItemID,"
        strQuery = strQuery & Chr(13) & Chr(10) & vbTab & " TrkCargoItem.CargoItemRow,"
        strQuery = strQuery & Chr(13) & Chr(10) & vbTab & " TrkTransItem.TrkCargoItemID"
        strQuery = strQuery & Chr(13) & Chr(10) & "From "
        strQuery = strQuery & Chr(13) & Chr(10) & vbTab & "TrkTransItem Inner Join TrkCargoItem On TrkTransItem.TrkCargoItemID = TrkCargoItem.TrkCargoItemID"
        strQuery = strQuery & Chr(13) & Chr(10) & "Where"
        ' The key is concatenated as a number, so a key of 15 gives "TrkTransItemID =15".
        strQuery = strQuery & Chr(13) & Chr(10) & vbTab & "TrkTransItem.TrkTransItemID =" & m_lKeyID

        mDataTable = G_objService.DB_ExecSelectSQLTable(strQuery, False)

        If Not IsPostBack Then
            If m_lKeyID > 0 Then
                ' If no row matches, the fields stay empty and only the error message is set.
                If mDataTable.Rows.Count > 0 Then
                    txtItemRow.Value = G_objService.SB_MyTrim(mDataTable.Rows(0)("CargoItemRow"))
                    ' This hidden cargo item ID is the key the save handler uses in its Update.
                    txtItemID.Value = G_objService.SB_MyVal(mDataTable.Rows(0)("TrkCargoItemID"))
                Else
                    m_strErrorMsg = "数据查询失败！"
                End If
            End If
        End If

        ' Captions are reassigned on every request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Dim lItemID As Long
        ' An empty, non-numeric or zero ID, such as "0" or "abc", skips the update and reports an
        ' empty ID.
        If Long.TryParse(Convert.ToString(txtItemID.Value, CultureInfo.InvariantCulture), NumberStyles.Integer, CultureInfo.InvariantCulture, lItemID) AndAlso lItemID > 0 Then
            Dim decItemRow As Decimal
            ' Invariant culture means "12.5" is the only accepted decimal form, and because
            ' group separators are not allowed, "12,5" is rejected.
            If Not Decimal.TryParse(txtItemRow.Value, NumberStyles.Number And Not NumberStyles.AllowThousands, CultureInfo.InvariantCulture, decItemRow) Then
                m_strErrorMsg = "修改行号失败！"
                Exit Sub
            End If
            ' Both values are formatted with invariant culture, so a row of 12.5 reaches the SQL
            ' as "12.5" under any server culture.
            If Not G_objService.DB_ExecUpdateSQL("Update TrkCargoItem Set CargoItemRow=" & decItemRow.ToString(CultureInfo.InvariantCulture) & " Where TrkCargoItemID= " & lItemID.ToString(CultureInfo.InvariantCulture), False) Then
                m_strErrorMsg = "修改行号失败！"
                Exit Sub
            Else
                m_strErrorMsg = "修改行号成功！"
                lok = 1
            End If
        Else
            m_strErrorMsg = "ID 为空！"
        End If


    End Sub
End Class
