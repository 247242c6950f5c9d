''' <summary>
''' Page with a list view and a save button whose Page_Load is empty, so its behaviour comes only
''' from the base page, its markup and the controls declared here.
''' </summary>
Public Class FMSJournalRec
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Ctllistview1 As Global.AWWebSvrCtl.CustomControls.CtlListView
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '不要使用代码编辑器修改此方法的内容。
        '可使用 Web 窗体设计器修改它。
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
