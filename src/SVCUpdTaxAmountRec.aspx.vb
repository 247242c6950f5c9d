''' <summary>
''' Lets a user override the tax fields of the SvcAccount row named by the lMyFeeID query value.
''' Page_Load fills the amount and rate fields on first display and attaches client-side
''' recalculation handlers. BtnSave_ServerClick reloads the row, applies the edited values and
''' writes them with a direct UPDATE only when the total fee moves by less than 1, then logs the
''' change. lOK reports the outcome: -1 untouched, 1 saved, 0 failed.
''' </summary>
Public Class SVCUpdTaxAmountRec : Inherits AWWebSvrCtl.SysPageBase
    Public lMyFeeID As Integer
    Public lInvoiceID As Integer
    Public lOK As Integer = -1
    Public fee As New AWFMSMainBase.SvcAccount
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lMyFeeID = G_objService.SB_MyTrim(Request("lMyFeeID"))
        fee.SetService(G_objService)

        If Me.IsPostBack = False Then
            If fee.LoadFromDB(lMyFeeID) Then
                nmTotalFeeAmount.Value = fee.TotalFeeAmount
                nmTotalTaxAmount.Value = fee.TotalTaxAmount
                nmTaxAmount.Value = fee.TaxAmount
                ctTaxRateType.Value = fee.TaxRateType
            End If
        End If

        ' The client handlers are attached on every request so they survive postbacks.
        ctTaxRateType.AttEvents = "onchange|calculate()"
        nmTotalTaxAmount.AttEvents = "onkeyup|Updtax()"
        nmTaxAmount.AttEvents = "onkeyup|UpTotalTax()"
        nmTotalFeeAmount.AttEvents = "onkeyup|calculatel()"
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        lMyFeeID = G_objService.SB_MyTrim(Request("lMyFeeID"))
        fee.SetService(G_objService)
        If fee.LoadFromDB(lMyFeeID) Then   '加载数据库数据

            fee.TaxRateType = ctTaxRateType.Value
            fee.TotalTaxAmount = nmTotalTaxAmount.Value
            fee.TaxAmount = nmTaxAmount.Value
            fee.TotalFeeAmount = fee.TotalFeeAmount

            Dim h As Decimal = fee.TotalFeeAmount - nmTotalFeeAmount.Value
            ' Accepted only when the stored total and the entered total differ by strictly less
            ' than 1 either way. Stored 100.00 with 100.60 entered passes, but 101.00 entered does
            ' not.
            If -1 < Val(h) And Val(h) < 1 Then
                ' The WHERE clause also requires accountID above zero.
                G_objService.DB_ExecUpdateSQL("update svcaccount set TaxRateType='" & Replace(CStr(fee.TaxRateType), "'", "''") & "',TotalTaxAmount='" & fee.TotalTaxAmount & "', TaxAmount='" & fee.TaxAmount & "'," & _
                    "TotalFeeAmount='" & nmTotalFeeAmount.Value & "' where accountID >0 and accountID=" & fee.AccountID, False)
                Tatium.AWSysPrevlige.SysAccLog.OblAccountLog(G_objService, fee.AccountID, fee.OrderBillID, "强制修改税率 ，修改人" + G_objService.LG_GetParaStr(101) + "主单ID为" & fee.OrderBillID)
                Response.Write("<script>alert('修改成功！');</script>")
                lOK = 1
            Else
                Response.Write("<script>alert('修改错误,修改金额大于或者小于1！');</script>")
                lOK = 0
            End If
        Else
            Response.Write("<script>alert('加载数据错误');</script>")
            lOK = 0
        End If
    End Sub
End Class
