''' <summary>
''' This packing-list page sets no AttSQL, unlike the danger list. So no house bill condition is
''' added to its list.
''' </summary>
Public Class FMSMBLPakingList
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Ctllistview1 As AWWebSvrCtl.CustomControls.CtlListView
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#Region " Web Form Designer Generated Code "

    Private designerPlaceholderDeclaration As System.Object

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
