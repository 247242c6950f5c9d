' Decides whether the invoice named by MainKey can be reprinted and reports through public fields.
' When it cannot, our is 1 and strmsg holds the reason; when it can, our is 0 and strSaveJosn
' holds the stored print parameters.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports Tatium.AWFinMain
Imports Tatium.SysInterface
Imports Newtonsoft.Json

Public Class BMSReprint
    Inherits AWWebSvrCtl.SysPageBase
    Public lMainKey As Integer
    Public strmsg As String
    Public strSaveJosn As String
    Public our As Integer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 打印操作加入到发票
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim qInvoice As SvcInvoice = New SvcInvoice

        qInvoice.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        ' The checks run in order and the first failure wins: InvoiceSpecies must be 0, then
        ' ServiceTransFlag must be 1, then the stored parameter string must be present. A failed
        ' load exits with our still 0 and no message.
        If qInvoice.LoadFromDB(lMainKey) Then
            If qInvoice.InvoiceSpecies <> 0 Then
                strmsg = "只有纸票才可打印！"
                our = 1
                Exit Sub
            End If
            If qInvoice.ServiceTransFlag <> 1 Then
                strmsg = "请先去开票，未开票无法打印！"
                our = 1
                Exit Sub
            End If
            If qInvoice.SaveJosn Is Nothing Or qInvoice.SaveJosn = "" Then
                strmsg = "打印失败！无打印参数！"
                our = 1
                Exit Sub
            Else
                Me.strSaveJosn = qInvoice.SaveJosn
                our = 0
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

End Class
