''' <summary>
''' Page whose Init runs designer initialization and whose Load does nothing.
''' </summary>
Public Class FMSCargoDetailList
    Inherits AWWebSvrCtl.SysPageBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles MyBase.Init
        InitializeComponent()
    End Sub

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
