' A page that clears the inherited m_bCheckLogin flag at Init and has an empty Load handler, so a
' request runs nothing of its own beyond what SysPageBase does.
Imports System.Web
Imports AWSystenTableDLL
Imports System.Data.OleDb
Imports AWSysBase
Imports AWWebSvrCtl
Imports System.Array
Imports System.Math
Imports System.String
Imports dotnetCHARTING

Public Class HandleWMSOP
    Inherits SysPageBase

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
