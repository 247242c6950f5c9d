''' <summary>
''' Page code-behind inheriting SysPageBase, whose load handler does nothing.
''' </summary>
Public Class B2CScanWeight
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
