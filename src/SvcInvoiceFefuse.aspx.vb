Imports Tatium.AWSysBase
Imports Tatium.AWFinMain

Public Class SvcInvoiceFefuse
    Inherits AWWebSvrCtl.SysPageBase

#Region " 声明  "

    '判定是否加载成功
    Public lOK As Int32 = -1
    Public oInvo As New SvcInvoice
#End Region

#Region " 背景事件 "


    ''' <summary>
    ''' Wired by Handles Me.Load, not in New; nothing is prepared on first load, so controls keep
    ''' their defaults.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Page.IsPostBack = False Then

        End If
    End Sub
#End Region

End Class
