Imports System.Web.UI.Page
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail

Partial Public Class FMSCWStatistics
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Only the query index is handled here. A positive QueryIndex from the request picks the query
    ''' definition CtlQuery1 uses; zero or below leaves it untouched.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim intQueryIndex As Integer = AWSvcMain.G_objService.SB_MyVal(Request.QueryString("QueryIndex"))
        If intQueryIndex > 0 Then
            Me.CtlQuery1.QryIdx = intQueryIndex
        End If
    End Sub
End Class
