''' <summary>
''' Control fields live in the designer partial file; declaring one again here will not compile.
''' </summary>
Public Class OriginalTrust
    Inherits AWWebSvrCtl.SysPageBase

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Init fires before Load, so InitializeComponent always runs before Page_Load.
    ''' </summary>
    Private Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

    End Sub

End Class
