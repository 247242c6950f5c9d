Imports AWFinance.CommonFinance

''' <summary>
''' 类名: FMSWMSOutItem
''' ========================================================
''' 最新更新:  1.0 
''' 创建日期: 2015-06-25 
'''========================================================
''' </summary>

Partial Public Class FMSWMSOutItem
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Marks bills, listed as comma-separated IDs in the HBLIDs request value, as stocked out. A
    ''' first load with IDs pre-fills the date with now and the person from parameter 101. Saving
    ''' loads each bill into the shared oHBL, sets its stock-out flag, date and person from the
    ''' form, and writes it back.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object

    Public bOK As Boolean = False
    Public lOK As Integer = 0
    Public oHBL As New AWFMSMain.SvcCBPartBill
    Public strHBLIDs As String = ""

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此呼叫是 Web Form 设计工具所必需的。
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load, Me.Load
        ' Re-read on every request, postbacks included, because DoSave takes its ID list from this
        ' field.
        strHBLIDs = G_objService.SB_MyTrim(Request("HBLIDs"))
        If Not (IsPostBack) Then
            If strHBLIDs.Length > 0 Then
                dtStockOutDate.Value = Now
                mtStockOutPerNo.Value = G_objService.LG_GetParaStr(101)
            End If
        End If
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub

    Private Function DoSave() As Boolean
        Dim i As Integer
        Dim lCount As Integer

        Dim lHBLID As Integer

        Call oHBL.SetService(G_objService)

        lCount = G_objService.SB_SeperateGetCount(strHBLIDs, ",")
        For i = 1 To lCount
            ' Items are indexed from 1, and CInt throws if an item is not numeric.
            lHBLID = CInt(G_objService.SB_SeperateGetItem(strHBLIDs, i, ","))
            ' IDs whose bill fails to load are skipped without notice.
            If oHBL.LoadFromDB(lHBLID) = True Then
                oHBL.Obj_Stock.StockOutFlag = 1
                oHBL.Obj_Stock.StockOutDate = dtStockOutDate.Value
                oHBL.Obj_Stock.StockOutPerNo = mtStockOutPerNo.Value
                Call oHBL.SaveToDB()
            End If
        Next
        ' Set to 1 even when no bill was saved.
        lOK = 1

        Return True

    End Function


End Class
