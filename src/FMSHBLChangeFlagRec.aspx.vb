Public Class FMSHBLChangeFlagRec
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Put user code to initialize the page here

    End Sub

End Class
