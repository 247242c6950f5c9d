Imports System
Imports System.Data.SqlClient
Imports ADODB
Imports System.Web
Imports AWWebSvrCtl

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class GPSMapFrameGPSHis
    Inherits AWWebSvrCtl.SysPageBase


    ''' <summary>
    ''' Handles Load without doing any work, so this page adds no server-side data of its own.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

End Class
