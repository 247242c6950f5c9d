' Code-behind page whose Load handler does nothing beyond SysPageBase.
Imports Newtonsoft.Json
Public Class TMSAParagraphTrans
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
