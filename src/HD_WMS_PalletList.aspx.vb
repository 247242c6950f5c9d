Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports AWWebSvrCtl
Public Class HD_WMS_PalletList
    Inherits AWWebSvrCtl.SysPageBase
    Public strUID As String = ""
    Public lLoginType As Integer = 0


    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        '此页面不检查是否登录
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lLoginType = GetLoginType(G_objService, strUID)
        ' The location number comes from the request, trimmed by the service helper. It is handed
        ' to the tab control as its first parameter in place of a numeric record key.
        Dim strLocationNo As String = G_objService.SB_MyTrim(Request("LocationNo"))
        CtlTabExt1.FormPageIndex = 11114
        CtlTabExt1.TabPara(0) = strLocationNo
    End Sub
End Class
