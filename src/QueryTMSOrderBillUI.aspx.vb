Imports AWCRMBase
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page

Public Class QueryTMSOrderBillUI
    Inherits AWWebSvrCtl.SysPageBase
    Protected strOpenID As String

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        strOpenID = Request("OpenID")
        Dim ck_cookie As HttpCookie = Request.Cookies("TatiumSoft")
        ' The defaults are set only on the first request so that a postback keeps the dates the
        ' user entered.
        If Not IsPostBack Then
            ' Sets the range to the last seven days. The start is written as yyyy-MM-dd.
            dtFromDate.Value = DateTime.Now.AddDays(-7).ToString("yyyy-MM-dd")
            dtToDate.Value = Today
        End If

    End Sub

End Class
