' Replaces one text with another inside the digests of the chosen lines of one voucher in a single
' SQL update, then closes the dialog on success.
Imports System.Web.UI
Imports System.Text.RegularExpressions

Partial Public Class FinreplaceRec
    Inherits AWWebSvrCtl.SysPageBase

    Public lMainKey As String

    Public voucherID As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lMainKey = G_objService.SB_MyTrim(Request("MainKey"))
        voucherID = G_objService.SB_MyVal(Request("VoucherID"))
        If Not IsPostBack Then
        End If
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick

        DoSave()                                                                                  '保存到数据库中去 

    End Sub

    Private Function DoSave() As Boolean

        DoSave = False
        ' The update runs only with a positive VoucherID and a MainKey of digits, commas and
        ' whitespace, such as "12,15", because that list goes straight into the IN clause;
        ' otherwise DoSave stays False and nothing is shown.
        If voucherID > 0 And lMainKey.Length > 0 AndAlso Regex.IsMatch(lMainKey, "^[0-9,\s]+$") Then
            Dim sql As String = "update FinVoucherFee  set Feenote=replace(Feenote,'" & Replace(txtOldcode.Value, "'", "''") & "','" & Replace(txtNewcode.Value, "'", "''") & "') where voucherID=" & voucherID & " and voucherfeeID in(" & lMainKey & ")"
            DoSave = G_objService.DB_ExecUpdateSQL(sql, False)
        End If
        ' This runs only when the update statement actually ran.
        If DoSave Then
            Response.Write("<script>alert('替换成功！');parent.G_DialogClose(0);</script>")
        End If


    End Function
End Class
