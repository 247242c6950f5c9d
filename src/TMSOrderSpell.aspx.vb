' Gives a set of orders one shared OP2No value and then regenerates each order's fees. Page_Load
' keeps the comma-separated MainKey list. The save click first checks every listed order, then
' writes the value to all of them in a single UPDATE, and runs fee generation only if that UPDATE
' succeeds.
Imports Newtonsoft.Json

Public Class TMSOrderSpell
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        strMainKey = G_objService.SB_MyTrim(Request.Item("MainKey"))
        oOrderBill.SetService(G_objService)
    End Sub

    ''' <summary>
    ''' Refilled from the query on every request by Page_Load, which runs before the click handler.
    ''' </summary>
    Private strMainKey As String = ""
    Dim oOrderBill As New AWSvcMain.SvcOrderBill
    Public strMsg As String = ""


#Region "保存(BtnSave_ServerClick)"

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim blnSave As Boolean = True
        Dim lKey As Integer
        Dim strKeyList As String = ""
        Dim Count As Integer = G_objService.SB_SeperateGetCount(strMainKey, ",")
        ' The batch is rejected if any loaded order already has an OP2No that differs from the
        ' typed one. For example, with keys "5,9", order 9 holding "A" and the box holding "B",
        ' the loop stops at n=2.
        For n As Integer = 1 To Count
            lKey = CInt(G_objService.SB_SeperateGetItem(strMainKey, n, ","))
            ' The key list is rebuilt from CInt-parsed integers, so a non-numeric item throws
            ' before any SQL is built.
            strKeyList = strKeyList & If(strKeyList.Length > 0, ",", "") & lKey.ToString(System.Globalization.CultureInfo.InvariantCulture)
            oOrderBill.ClearData(False)
            If oOrderBill.LoadFromDB(lKey) Then
                If oOrderBill.OP2No.Length > 0 Then
                    If txtOP2No.Value <> oOrderBill.OP2No Then
                        Response.Write("<script>alert('第" & n & " 条订单已存在拼单号。请先取消拼单号在重新拼单！！');</script>")
                        blnSave = False
                        Exit For

                    End If
                End If
            End If
        Next

        ' An empty MainKey gives Count 0, so the loop never runs and this check catches it.
        If blnSave AndAlso strKeyList.Length = 0 Then
            Response.Write("<script>alert('请先选择订单！');</script>")
            blnSave = False
        End If

        If blnSave Then
            Dim strUpdateSQL As String = ""


            ' Doubling single quotes keeps the typed value inside one SQL string literal.
            strUpdateSQL = "Update SvcOrderBill Set OP2No='" & Replace(txtOP2No.Value, "'", "''") & "'" &
                           " Where OrderBillID in (" + strKeyList + ")"


            Dim blnOK As Boolean
            blnOK = G_objService.DB_ExecUpdateSQL(strUpdateSQL, False)

            If blnOK Then

                Dim blncode As Boolean = True

                Dim strMainKeys As String = ""
                Count = G_objService.SB_SeperateGetCount(strMainKey, ",")
                For n As Integer = 1 To Count
                    lKey = CInt(G_objService.SB_SeperateGetItem(strMainKey, n, ","))

                    Dim oTrkOrderBill As New Tatium.AWTruckMain.TrkOrderBill
                    oTrkOrderBill.SetService(G_objService)
                    ' A fee failure does not undo the OP2No update. Failures build up as
                    ' ",n,message" pairs.
                    If oTrkOrderBill.GenerateOrderBillFee(lKey, -1D) = False Then
                        blncode = False
                        strMainKeys = strMainKeys & "," & n & "," & oTrkOrderBill.ErrorMessage
                    End If
                Next

                If blncode = False Then
                    ' This drops the leading comma. For example, ",2,errA" becomes "2,errA".
                    strMainKeys = Right(strMainKeys, strMainKeys.Length - 1)
                    Response.Write("<script>alert('拼单成功，但第" & strMainKeys & " 条费用生成失败，请重新生成费用信息！');</script>")
                    Exit Sub
                End If

                Response.Write("<script>alert('拼单成功 ！');</script>")
            End If
        End If
    End Sub

#End Region

End Class
