''' <summary>
''' Page class built on SysPageBase; it adds only an empty Load handler.
''' </summary>
Public Class TMSCarLinerRec
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

End Class
