''' <summary>
''' Sends the user from an account entry to the record page it belongs to, or shows a failure alert
''' and closes the window. Page_Load reads an account ID and a type code from the request and runs
''' one query joining the account to its order bill and, where present, its check note and car bill.
''' The type code picks the target page, and each target is reached only when the first returned row
''' meets that case's test. A missing result, no rows, a failed test or an unknown type each write
''' the same alert-and-close script.
''' </summary>
Public Class TMSOpAccount
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        '获取入参
        Dim strSQL As String = ""
        Dim objRet As System.Data.DataTable
        Dim intAccountID As Integer = 0
        Dim intType As Integer = 0

        ' Only item 1 of the comma-separated AccountID value is used.
        intAccountID = G_objService.SB_SeperateGetItem(G_objService.SB_MyTrim(Me.Request("AccountID")), 1, ",")
        ' Type 1 goes to the order page, 2 to the car bill, 3 to the check note and 4 to the
        ' invoice; any other value fails.
        intType = G_objService.SB_MyVal(Me.Request("Type"))
        objRet = Nothing
        strSQL = ""
        strSQL += vbCrLf + "Select"
        strSQL += vbCrLf + "	SvcOrderBill.OrderBillID"
        strSQL += vbCrLf + "	,SvcOrderBill.OBLInnerType"
        strSQL += vbCrLf + "	,SvcAccount.InvoID"
        strSQL += vbCrLf + "	,SvcAccount.CHKNumber"
        strSQL += vbCrLf + "	,SvcCheckNote.CheckNoteID"
        strSQL += vbCrLf + "	,TrkCarBill.TrkCarBillID"
        strSQL += vbCrLf + "	,SvcAccount.CreditDebitType"
        strSQL += vbCrLf + "From "
        ' The inner join drops accounts without an order bill, while the left joins can leave
        ' CheckNoteID and TrkCarBillID as DBNull.
        strSQL += vbCrLf + "	SvcAccount Inner Join SvcOrderBill On SvcAccount.OrderBillID = SvcOrderBill.OrderBillID"
        strSQL += vbCrLf + "	Left join SvcCheckNote On SvcAccount.CHKNumber=SvcCheckNote.CheckNoteFlowCode"
        strSQL += vbCrLf + "	Left Join TrkCarBill On SvcOrderBill.OrderBillID = TrkCarBill.OrderBillID"
        strSQL += vbCrLf + "Where"
        strSQL += vbCrLf + "	SvcAccount.AccountID=" & intAccountID
        objRet = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If IsNothing(objRet) Then
            Me.Response.Write("<script >alert('跳转失败');window.close();</script>")
            Exit Sub
        Else
            ' Only the first row is read.
            If objRet.Rows.Count > 0 Then
                Select Case intType
                    Case 1
                        If objRet.Rows(0)("OBLInnerType") = 182 Then
                            Me.Response.Redirect("../TMS/TMSOrderRec.aspx?MainKey=" & objRet.Rows(0)("OrderBillID"))
                        Else
                            Me.Response.Write("<script >alert('跳转失败');window.close();</script>")
                            Exit Sub
                        End If
                    Case 2
                        If objRet.Rows(0)("OBLInnerType") = 800 Then
                            Me.Response.Redirect("../TMS/TMSCarBillRec.aspx?MainKey=" & objRet.Rows(0)("TrkCarBillID"))
                        Else
                            Me.Response.Write("<script >alert('跳转失败');window.close();</script>")
                            Exit Sub
                        End If
                    Case 3
                        ' An empty CHKNumber fails here, because the check note join matches on
                        ' that number.
                        If objRet.Rows(0)("CHKNumber").ToString.Length > 0 Then
                            ' MatchIndex is 2 when CreditDebitType is 0 and 1 for any other value,
                            ' so a type of 1 gives MatchIndex=1.
                            Me.Response.Redirect("../TMS/TMSChkAccountRec.aspx?MainKey=" & objRet.Rows(0)("CheckNoteID") & "&MatchIndex=" & IIf(objRet.Rows(0)("CreditDebitType") = 0, 2, 1))
                        Else
                            Me.Response.Write("<script >alert('跳转失败');window.close();</script>")
                            Exit Sub
                        End If
                    Case 4
                        ' Both 0 and 1 fail, because InvoID must be greater than 1.
                        If objRet.Rows(0)("InvoID") > 1 Then
                            Me.Response.Redirect("../TMS/TMSInvoiceRec.aspx?MainKey=" & objRet.Rows(0)("InvoID"))
                        Else
                            Me.Response.Write("<script >alert('跳转失败');window.close();</script>")
                            Exit Sub
                        End If
                    Case Else
                        Me.Response.Write("<script >alert('跳转失败');window.close();</script>")
                        Exit Sub
                End Select
            Else
                Me.Response.Write("<script >alert('跳转失败');window.close();</script>")
                Exit Sub
            End If
        End If
    End Sub

End Class
