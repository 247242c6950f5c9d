' Code-behind partial class for a web page, deriving from SysPageBase.
Imports System.Web.UI.WebControls

Partial Public Class MTVehicleNew
    Inherits AWWebSvrCtl.SysPageBase

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
