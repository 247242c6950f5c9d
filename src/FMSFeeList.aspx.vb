''' <summary>
''' Web page class derived from SysPageBase; its Init and Load handlers do no work, so it adds
''' nothing to what it inherits.
''' </summary>
Public Class FMSFeeList
    Inherits AWWebSvrCtl.SysPageBase

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        InitializeComponent()

    End Sub

#End Region

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

End Class
