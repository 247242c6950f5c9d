Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System
Imports AWFinance.ConstFinance
Imports System.Web.UI.WebControls
Imports Tatium.AWTruckMain


Public Class TMSPicOrderSubList
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Holds the trimmed StrURL query value on each load; it is public so the page markup can read
    ''' it.
    ''' </summary>
    Public strURL As String
    ''' <summary>
    ''' A new TrkTrace instance is created with every page object.
    ''' </summary>
    Public otrans As New Tatium.AWTruckMain.TrkTrace


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        strURL = G_objService.SB_MyTrim(Me.Request.Item("StrURL"))
    End Sub

End Class
