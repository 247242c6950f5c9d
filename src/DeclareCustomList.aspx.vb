' Code-behind page whose Init handler only calls an empty designer initializer and whose Load
' handler adds no logic.
Imports AWSysBase.DataBase

Partial Public Class DeclareCustomList
    Inherits AWWebSvrCtl.SysPageBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此示例允许页使用 ASP.NET 生成的设计器。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Left empty, so page behaviour comes from its markup and base class.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

End Class
