Imports AWSysBase
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Public Class TMSSwitchSite
    Inherits AWWebSvrCtl.SysPageBase
    Public bAutoClose As Boolean = False

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Page_Load runs on every request, postbacks included, so the from-department field is
        ' refilled from stored parameter 112 before BtnSave_ServerClick runs.
        mtDepartmentFromNo.Value = G_objService.LG_GetParaStr(112)
        mtTMSSiteNo.Value = G_objService.LG_GetParaStr(113)
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004018)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004019)
    End Sub

    Private Sub BtnSave_ServerClick(sender As System.Object, e As System.EventArgs) Handles BtnSave.ServerClick
        ' An empty target leaves the session and parameter 112 untouched and only sets the error
        ' message.
        If mtDepartmentToNo.Value.Length = 0 Then
            m_strErrorMsg = "请输入要切换到的分公司!"
        Else
            Session("LGSwitchDepNo") = mtDepartmentToNo.Value
            G_objService.LG_SetParaStr(112, mtDepartmentToNo.Value)
            ' Parameter 112 is read back after the write, so the field shows the value as stored
            ' by the service.
            mtDepartmentFromNo.Value = G_objService.LG_GetParaStr(112)
        End If
    End Sub
End Class
