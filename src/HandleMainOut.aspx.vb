Imports AWWebSvrCtl
Imports ADODB

Public Class HandleMainOut
    Inherits AWWebSvrCtl.SysPageBase

    Public strURLBase As String = ""
    Public strWHNo As String = ""
    Public strUID As String = ""
    Public lLoginType As Int32 = 0

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Cleared during Init, so the flag is already false when Page_Load runs.
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Built from AbsoluteUri, the full request URL including any query string.
        strURLBase = HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)
        strUID = G_objService.SB_MyTrim(Request("UID"))

        strWHNo = G_objService.LG_GetParaStr(110)
        ' Placed after the trim because it reads strUID.
        lLoginType = GetLoginType(G_objService, strUID)
    End Sub

End Class
