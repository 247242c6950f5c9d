''' <summary>
''' A page class whose init and load handlers do no work, since InitializeComponent is empty and
''' Page_Load has no code.
''' </summary>
Public Class FMSOpRec
    Inherits AWWebSvrCtl.SysPageBase

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此调用是 Web 窗体设计器所必需的。
        InitializeComponent()

        '在此处放置初始化页的用户代码
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用于设置页面的用户代码
    End Sub

End Class
