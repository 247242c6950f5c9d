' Lets the user record packing of quantity, weight and volume for a consolidation bill against an
' order bill. On a first request with a positive MainKey, Page_Load fills the three inputs from
' GetTMSTodoPWV for the order bill. The Save button then sends them with the HS code and cargo
' name to AddTMSDetail and alerts the outcome.
Imports AWFMSMain
Imports System.Data.OleDb
Imports AWWebSvrCtl
Imports Newtonsoft.Json

Public Class FMSPartPackRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Bound to G_objService on every Page_Load, which runs before the Save click handler, so
    ''' DoSave always uses a configured service object.
    ''' </summary>
    Public oCon As New AWFMSMain.SvcConBill

    ''' <summary>
    ''' All three keys are re-read from the request on every request, postbacks included, so DoSave
    ''' gets the same IDs the page was opened with.
    ''' </summary>
    Public lMainKey As Integer
    Public lOrderBillID As Integer    ' 委案单号 ID
    Public lConBillID As Integer

    ''' <summary>
    ''' These receive the values fetched for the order bill before they are copied into the inputs.
    ''' </summary>
    Public tQty As Decimal
    Public tWt As Decimal
    Public tVol As Decimal

#Region " Web 窗体设计器生成的代码 "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求此调用。
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    oCon.SetService(G_objService)

    lMainKey = G_objService.SB_MyVal(Request("MainKey"))
    lOrderBillID = G_objService.SB_MyVal(Request("FatherKey"))
    lConBillID = G_objService.SB_MyVal(Request("lConBillID"))

    If Not IsPostBack Then

        ' The test is on MainKey, but the lookup uses the FatherKey order bill ID; on postback the
        ' inputs keep their posted values.
        If G_objService.SB_MyVal(Request("MainKey")) > 0 Then
            oCon.GetTMSTodoPWV(lOrderBillID, tQty, tWt, tVol)
            Me.nmConQty.Value = tQty
            Me.nmConWt.Value = tWt
            Me.nmConVol.Value = tVol
        Else
        End If
    Else

    End If
    Me.nmConQty.AttEvents = "onkeyup|Qtycalculate()"
    Me.nmConWt.AttEvents = "onkeyup|Wtcalculate()"
    Me.nmConVol.AttEvents = "onkeyup|Volcalculate()"
    PrvCheck()
End Sub
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    Private Function DoSave() As Boolean
        ' A result that converts to False shows oCon.ErrorMessage in a browser alert.
        If Not CBool(oCon.AddTMSDetail(Me.lConBillID, lOrderBillID, 0, (Me.nmConQty.Value), Me.nmConWt.Value, Me.nmConVol.Value, Me.txtHSCODE.Value, Me.txtCargoNameC.Value)) Then
            Response.Write("<script>alert('Save Data Error!" & oCon.ErrorMessage & "');</script>")
            Exit Function
        Else
            Response.Write("<script>alert('装箱成功！');</script>")
        End If

    End Function
    Private Sub ShowFrObj()
    End Sub

    Private Sub SaveToObj()
    End Sub

    Private Sub PrvCheck()

    End Sub
    
End Class
