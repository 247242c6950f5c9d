''' <summary>
''' Fills the order form with defaults on first load, then on save sends the browser to a follow-up
''' page picked by the selected mode value; nothing is stored by this page itself.
''' </summary>
Public Class OMSLogiOrderNew
    Inherits AWWebSvrCtl.SysPageBase


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        If IsPostBack = False Then
            mtMakingPersonNo.Value = G_objService.LG_GetParaStr(LoginPara.loginPersonNo)
            mtDepartmentNo.Value = G_objService.LG_GetParaStr(LoginPara.loginDeptNo)
            dtMakingDate.Value = Now
            ' Defaults to 40, so saving opens the transport page unless the type is changed.
            ctAirSeaType.Value = 40
            ' The import/export type comes from the query string, normalised by SB_MyVal before
            ' integer conversion.
            ctImExType.Value = CInt(G_objService.SB_MyVal(Me.Request("ImExType")))

        End If
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Dim strUrl As String
        ' Any value other than 30, 31 or 40 opens the whole-shipment page.
        Select Case ctAirSeaType.Value
            Case 30
                strUrl = "../WMSNew/WMSOBLRecInNew.aspx"
            Case 31
                strUrl = "../WMSNew/WMSOBLRecOutNew.aspx"
            Case 40
                strUrl = "../TMS/TMSOrderBookNew.aspx"
            Case Else
                strUrl = "../SvcCargo/SvcOBLRecSEWhole.aspx"
        End Select
        ' The target URL carries no query string, so no form values reach the next page this way.
        Response.Redirect(strUrl)
    End Sub

End Class
