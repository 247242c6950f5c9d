Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports AWWebSvrCtl
Public Class HD_WMS_SelectPallet
    Inherits AWWebSvrCtl.SysPageBase


    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        '此页面不检查是否登录
        m_bCheckLogin = False
    End Sub

    ''' <summary>
    ''' No record is loaded here; m_lKeyID is only forwarded to the tab control as its first
    ''' parameter, under this page's own form page index.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CtlTabExt1.FormPageIndex = 11260
        CtlTabExt1.TabPara(0) = Me.m_lKeyID
    End Sub
End Class
