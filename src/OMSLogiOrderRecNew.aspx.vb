''' <summary>
''' Web page class whose Load handler is empty, so it adds no server-side behaviour.
''' </summary>
Public Class OMSLogiOrderRecNew
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
