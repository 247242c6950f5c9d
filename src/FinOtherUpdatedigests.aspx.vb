Partial Public Class FinOtherUpdatedigests
    Inherits AWWebSvrCtl.SysPageBase
    Public OrderBillID As String
    Public lFartherKey As Integer

    Public Sub New()
        ' Load is wired here rather than with Handles; adding Handles Me.Load to Page_Load would
        ' run it twice.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Public oVoucherFee As New Tatium.AWFinMain.FinVoucherFee
    Public oVoucher As New Tatium.AWFinMain.FinVoucher
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        'CODEGEN: 该方法调用是 Web 窗体设计器所必需的
        '请勿使用代码编辑器修改它。
        '
        InitializeComponent()
    End Sub


End Class
