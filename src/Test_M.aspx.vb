Imports AWWebSvrCtl

Public Class Test_M
    Inherits SysPageBase

    ''' <summary>
    ''' The Load handler adds no work of its own.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

End Class
