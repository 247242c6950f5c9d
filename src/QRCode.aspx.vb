''' <summary>
''' Code-behind for the QR code page; its load handler does nothing.
''' </summary>
Public Class QRCode
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
