Imports Tatium.AWSysBase
Imports Tatium.AWFinMain

Public Class SvcInvoFirstSH
    Inherits AWWebSvrCtl.SysPageBase

#Region "  声明  "

    '判定是否加载成功
    Public lOK As Int32 = -1
    Public oInvo As New SvcInvoice


#End Region

    Public Sub New()
        ' Load is wired by hand; adding Handles Me.Load too would run Page_Load twice.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub
End Class
