Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWFMSMain
Imports AWFMSMainBase
Imports AWSysBase
Imports AWSysBase.CLSDBImpExp

Public Class FMSWearHouse
    Inherits AWWebSvrCtl.SysPageBase

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(sender As System.Object, e As System.EventArgs) Handles MyBase.Init
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Page_Load has an empty body, so requests to this page run no page-specific server logic
    ''' beyond the inherited SysPageBase handling.
    ''' </summary>
    Protected Sub Page_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
