Imports AWWebSvrCtl

Public Class HandleMainWP
    Inherits AWWebSvrCtl.SysPageBase

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Cleared during Init, so the flag is already false for every later page stage.
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
