''' <summary>
''' Page code-behind whose empty load handler adds no server-side logic.
''' </summary>
Public Class GPSTestAmap
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置初始化页的用户代码

    End Sub

End Class
