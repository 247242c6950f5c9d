Imports AWWebSvrCtl

Public Class HandleMainTMS
    Inherits AWWebSvrCtl.SysPageBase

    Public strUID As String = ""
    Public lLoginType As Int32 = 0
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until Page_Load assigns it.
    ''' </summary>
    Public strUrlBase As String

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        strUID = G_objService.SB_MyTrim(Request("UID"))
        ' Reads strUID, so it must follow the trim above.
        lLoginType = GetLoginType(G_objService, strUID)
        strUrlBase = HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)

        ' Logs the computed URL base with an empty tag.
        G_objService.Sys_WriteDebug("", strUrlBase)
    End Sub

End Class
