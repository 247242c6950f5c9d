''' <summary>
''' Page with no server-side logic; its load handler does nothing.
''' </summary>
Public Class TMSStowagePre
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
