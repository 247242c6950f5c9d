' Shows and edits the TaxDifference of one invoice fee line through direct SQL rather than a fee
' object. The first request reads the column into nmTaxDifference, and saving writes the input
' back with a single UPDATE. lOK is -1 until an outcome, 0 on any error with m_strErrorMsg set,
' and 1 on success.
Imports Fennoza.AWFinMain
Imports AWSysBase

Partial Public Class BMSInvoiceFeeTaxRec
    Inherits AWWebSvrCtl.SysPageBase

    Dim linvoiceFeeid As Integer = 0
    Public lOK As Integer = -1


    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        linvoiceFeeid = G_objService.SB_MyVal(Request.Item("InvoiceFee"))
        If Not IsPostBack Then
            If linvoiceFeeid > 0 Then
                Dim strSql As String = "select TaxDifference from SvcInvoiceFee where InvoiceFeeID=" & linvoiceFeeid
                Dim tmpTable As Data.DataTable = G_objService.DB_ExecSelectSQLTable(strSql, False)
                ' When no row matches the key, the input stays unfilled and lOK becomes 0.
                If tmpTable.Rows.Count > 0 Then
                    Me.nmTaxDifference.Value = G_objService.SB_MyVal(tmpTable.Rows(0).Item("TaxDifference"))
                Else
                    m_strErrorMsg = "数据加载失败！"
                    lOK = 0
                End If
            Else
                m_strErrorMsg = "未获取到发票费用ID"
                lOK = 0
            End If
        End If
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        linvoiceFeeid = G_objService.SB_MyVal(Request.Item("InvoiceFee"))
        If linvoiceFeeid > 0 Then
            ' The input goes through SB_MyVal before it is written between quotes; success depends
            ' only on the Boolean that DB_ExecUpdateSQL returns.
            If G_objService.DB_ExecUpdateSQL("Update SvcInvoiceFee Set TaxDifference='" & G_objService.SB_MyVal(Me.nmTaxDifference.Value) & "' Where InvoiceFeeID = " & linvoiceFeeid, False) Then
                ' Only success writes a script, which alerts and then closes the dialog; errors
                ' are reported through m_strErrorMsg.
                Response.Write("<script>alert('保存成功!');G_DialogClose();</script>")
                lOK = 1
            Else
                m_strErrorMsg = "保存失败，请重试!"
                lOK = 0
            End If
        Else
            m_strErrorMsg = "未获取到发票费用ID，保存失败"
            lOK = 0
        End If
    End Sub
End Class
