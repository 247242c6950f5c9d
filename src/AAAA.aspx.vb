' Each page load stores G_objService.SB_MyVal of the AppType request value in lAppType.
Imports System.Web.UI

Public Class AAAA
    Inherits AWWebSvrCtl.SysPageBase
    Public lAppType As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    
        lAppType = G_objService.SB_MyVal(Request("AppType"))
    
    End Sub

End Class
