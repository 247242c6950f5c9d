' Loads the invoice named by the MainKey request value and exposes its date in the public
' strdtInvoiceDate field. The field keeps its default when the key is not positive or the load
' fails.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports Tatium.AWFinMain
Imports Newtonsoft.Json

Public Class BMSPrint
    Inherits AWWebSvrCtl.SysPageBase
    Public lMainKey As Integer
    Public strdtInvoiceDate As Date

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        InitializeComponent()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim qInvoice As SvcInvoice = New SvcInvoice
        ' Put user code to initialize the page here

        qInvoice.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        If lMainKey > 0 Then
            If qInvoice.LoadFromDB(lMainKey) Then
                strdtInvoiceDate = qInvoice.InvoiceDate
            End If
        End If
    End Sub

End Class
