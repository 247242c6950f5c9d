' Looks up a financial voucher whose code contains the Code request value, loads it, and redirects
' to a record page chosen by its voucher type. The voucher object is given the shared service
' before loading. If no row matches or loading fails, the page writes a script that closes the
' window.
Imports AWFMSMainBase

Public Class FMSOpenFinvoucher
    Inherits AWWebSvrCtl.SysPageBase

    Public fin As New Fennoza.AWFinMain.FinVoucher()


    Public vouchercode As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '将所创建的服务赋予相应的对象

        fin.SetService(G_objService)

        vouchercode = G_objService.SB_MyTrim(Request("Code"))
        ' Doubling single quotes keeps the value inside the SQL string literal, and the %
        ' wildcards match any code containing it.
        Dim str = "select * from finvoucher where vouchercode like '%" & Replace(vouchercode, "'", "''") & "%'"
        Dim dt = G_objService.DB_ExecSelectSQLTable(str, False)
        Dim jump As String = ""
        If dt.Rows.Count > 0 Then
            ' Only the first matching row is used, and Val turns a non-numeric ID into 0.
            If fin.LoadFromDB(CInt(Val(dt.Rows(0)("VoucherID").ToString))) Then
                jump = "?MainKey=" & fin.VoucherID

                If fin.VoucherType = VoucherTypeDef.EnuSFInvoice Then
                    Response.Redirect("FMSFinVoucherSFRec.aspx" & jump)
                ElseIf fin.VoucherType = VoucherTypeDef.EnuCarrierInvoice Then
                    Response.Redirect("FMSFinvoucherRec.aspx" & jump)
                Else
                    Response.Redirect("FinOtherVoucherRec.aspx" & jump)
                End If
            Else
                Response.Write("<script>window.close();</script>")
            End If
        Else
            Response.Write("<script>window.close();</script>")
        End If


    End Sub



End Class
