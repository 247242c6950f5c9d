Imports System.Web
Imports AWSysWeb

Public Class PG_WMS_OUT : Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Public fields filled in Page_Load and readable from the page markup.
    ''' </summary>
    Public strURLBase As String = ""
    Public strUID As String = ""
    Public lLoginType As Integer = 0
    Public strWHNo As String = ""

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

        '不检查登录状态
        '**********************
        m_bCheckLogin = False
        '**********************

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The URL base is derived from this request's absolute URI.
        strURLBase = HandleGetURLBase(G_objService, Request.Url.AbsoluteUri) 'Get URL Base
        ' UID is trimmed before GetLoginType, so stray spaces from the request don't change the
        ' lookup.
        strUID = G_objService.SB_MyTrim(Request("UID")) '用户ID
        '获取LoginType类型（系统管理员，客户，是承运商）
        lLoginType = GetLoginType(G_objService, strUID)
        strWHNo = G_objService.LG_GetParaStr(110)
    End Sub

End Class
