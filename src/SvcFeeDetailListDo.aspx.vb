' Reads a bill number from the request and restricts the list control to truck bill rows of
' operation type 0 that carry that bill number.
Imports System.Web.UI

Partial Public Class FMSTransportSeaList
    Inherits AWWebSvrCtl.SysPageBase

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    Private designerPlaceholderDeclaration As System.Object

#End Region

    Public HBillID As Integer

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: 该方法调用是 Web 窗体设计器所必需的
        '不要使用代码编辑器修改它。
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the value is not numeric, CInt throws instead of producing a number.
        HBillID = CInt(G_objService.SB_MyVal(Request.Item("HBillID")))
        ' The text starts with And, so it reads as an added condition.
        Ctllistview1.AttSQL = " And SvcTruckBill.TrkOpType=0 And SvcTruckBill.HBillID=" & HBillID
    End Sub

End Class
