Public Class SvcInvoiceMany
    Inherits AWWebSvrCtl.SysPageBase

    Public Sub New()
        ' Load is wired by hand; adding Handles Me.Load too would run Page_Load twice.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

End Class
