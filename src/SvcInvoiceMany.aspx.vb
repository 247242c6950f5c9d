''' <summary>
''' A page that wires up an empty Page_Load handler and does nothing else.
''' </summary>
Public Class SvcInvoiceMany
    Inherits AWWebSvrCtl.SysPageBase

    Public Sub New()
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
