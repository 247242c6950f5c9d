Imports AWWebSvrCtl

Public Class HandleMainWMS
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Has no initializer, so it is Nothing until Page_Load sets it.
    ''' </summary>
    Public strUrlBase As String
    Public strUID As String = ""
    Public lLoginType As Int32 = 0

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Cleared during Init, so the flag is already false when Page_Load runs.
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        strUID = G_objService.SB_MyTrim(Request("UID"))
        strUrlBase = HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)

        ' Reads strUID, so it must stay after the trim.
        lLoginType = GetLoginType(G_objService, strUID)
    End Sub

End Class
