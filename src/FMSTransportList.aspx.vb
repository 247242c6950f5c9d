' Filters a list view on each load so it shows only the rows whose SVCHBILL.HBillID matches the
' MainKey request value.
Imports System.web.UI

Public Class FMSTransportList
    Inherits AWWebSvrCtl.SysPageBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Public lMainKey As Integer


    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '此调用是 ASP.NET Web 窗体设计器所必需的。
        '不要删除或移动它。
        InitializeComponent()
        '在此处放置任何初始化代码
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        ' With MainKey 42, the filter text becomes SVCHBILL.HBillID=42.
        Me.Ctllistview1.AttSQL = "SVCHBILL.HBillID=" & lMainKey
    End Sub

End Class
