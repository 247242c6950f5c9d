Imports System.Web
Imports AWWebSvrCtl
Public Class WeiXinApp_QueryInMainPicUI
    Inherits SysPageBase

    Protected strOpenID As String

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        strOpenID = Request.Item("OpenID")

        '先检查是否已经绑定了用户，如果没有，就转到用户绑定页面
        Dim ck As HttpCookie = Request.Cookies("SyriTec")
        ' With no binding cookie the user is sent to UserBind with the OpenID; Response.Redirect
        ' ends the response, so nothing after it runs.
        If ck Is Nothing Then
            Response.Redirect("UserBind.aspx?OpenID=" & strOpenID & "&RedirUrl=QueryPriceUI.aspx")
            Return
        End If


    End Sub
End Class
