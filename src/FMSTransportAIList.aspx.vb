''' <summary>
''' Web page built on SysPageBase that declares a form, a list view and a save button; its Init and
''' Load handlers do no further work.
''' </summary>
Public Class FMSTransportAIList
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Ctllistview1 As AWWebSvrCtl.CustomControls.CtlListView
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    End Sub

    ''' <summary>
    ''' Because this handles Me.Init, InitializeComponent runs before Page_Load on each request.
    ''' </summary>
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        InitializeComponent()
    End Sub

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

End Class
