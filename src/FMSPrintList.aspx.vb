' A page built on SysPageBase that only runs designer initialisation; its Load handler does
' nothing.
Imports AWFMSMain
Imports System.Data.OleDb
Imports AWWebSvrCtl
Imports Newtonsoft.Json

Public Class FMSPrintList
    Inherits AWWebSvrCtl.SysPageBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求此调用。
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

     


Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

End Class
