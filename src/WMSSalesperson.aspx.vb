' Sets one SalesNo on every order bill listed in the ALLMainKey request value. The first load
' checks that the listed orders share a single SalesNo, records any mix in ViewState, and shows
' the SalesNo of the m_lKeyID record. On save, DoSave reloads the MainKey record, refuses if the
' mix flag is set, and runs one UPDATE over the whole list. SafeKeyList reduces each key list to
' numbers before it is placed in SQL.
Imports AWFMSMain.SvcCBWholeBill

Public Class WMSSalesperson
    Inherits AWWebSvrCtl.SysPageBase
    Public lALLMainKey As String = ""
    Public lMainKey As String = ""
    Public oOBL As New AWFMSMain.SvcCBWholeBill

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lALLMainKey = G_objService.SB_MyTrim(Request("ALLMainKey"))
        lMainKey = G_objService.SB_MyTrim(Request("MainKey"))

        oOBL.SetService(G_objService)
        If Page.IsPostBack = False Then '第一次运行此页面
            Dim strSQL As String = "Select SalesNo from SvcOrderBill where OrderBillID in (" & SafeKeyList(lALLMainKey) & ")  Group by SalesNo"
            Dim rsTmp As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)
            If Not rsTmp.EOF Then
                ' Group by gives one row per distinct SalesNo, so orders 5 and 6 with SalesNo A
                ' and B return two rows and are blocked.
                If rsTmp.RecordCount > 1 Then
                    m_strErrorMsg = "无法修改！所选订单的销售员需要一致，请选择正确的数据！"
                    ' Kept in ViewState so the flag survives to the postback, where DoSave checks
                    ' it.
                    ViewState("VS_Mixed") = True
                    rsTmp.Close()
                    Exit Sub
                End If
            End If
            rsTmp.Close()
            If m_lKeyID > 0 Then
                If oOBL.LoadFromDB(m_lKeyID) Then
                    mtSalesNo.Value = oOBL.Obj_OrderBill.SalesNo
                Else
                    m_strErrorMsg = "Load Data Error!" & oOBL.ErrorMessage
                End If
            End If
        End If
    End Sub


    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            If oOBL.LoadFromDB(lMainKey) Then
                If ViewState("VS_Mixed") = True Then
                    m_strErrorMsg = "无法修改！所选订单的销售员需要一致，请选择正确的数据！"
                    Return False
                End If
                Dim lMS As String = mtSalesNo1.Value
                ' If turns a Nothing value into an empty string, and doubling single quotes keeps
                ' the value inside its literal.
                Dim strSQL = "Update SvcOrderBill set SalesNo='" & If(lMS, "").Replace("'", "''") & "' where OrderBillID in (" & SafeKeyList(lALLMainKey) & ")"
                G_objService.DB_ExecUpdateSQL(strSQL, False)
            End If
        End If

    End Function

    ''' <summary>
    ''' Splits on commas and keeps only items that parse as Long, so "12, x,7" becomes "12,7".
    ''' Nothing or no valid items give an empty string.
    ''' </summary>
    Private Function SafeKeyList(ByVal strKeys As String) As String
        Dim lstKeys As New List(Of String)
        If strKeys Is Nothing Then Return ""
        For Each strKey As String In strKeys.Split(","c)
            Dim lKey As Long
            If Long.TryParse(strKey.Trim(), lKey) Then lstKeys.Add(lKey.ToString())
        Next
        Return String.Join(",", lstKeys)
    End Function

End Class
