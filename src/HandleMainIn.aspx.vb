Imports AWWebSvrCtl
Imports ADODB

Public Class HandleMainIn
    Inherits AWWebSvrCtl.SysPageBase

    Public strURLBase As String = ""
    Public strWHNo As String = ""
    Public strUID As String = ""
    Public lLoginType As Int32 = 0

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Cleared during Init, so the flag is already false when Page_Load and later stages run.
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        strURLBase = HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)
        strUID = G_objService.SB_MyTrim(Request("UID"))
        ' Uses strUID, so this call must stay after the trim above.
        lLoginType = GetLoginType(G_objService, strUID)
        strWHNo = G_objService.LG_GetParaStr(110)
        ' Logs two parameter strings joined by dashes; this changes none of the fields.
        G_objService.Sys_WriteDebug("HandleUID", G_objService.LG_GetParaStr(100) & "--------" & G_objService.LG_GetParaStr(101))
    End Sub

End Class
