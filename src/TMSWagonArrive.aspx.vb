' Records a wagon arrival for a set of stock items posted by the client. Page_Load only sets the
' default arrival date and the save button captions. BtnSave_ServerClick reads eight
' comma-separated lists from the request and pairs their entries by position. For each stock item
' it calls MakeUpCargoItem and then stamps the cargo item's railway station date with the chosen
' date. Results are reported through m_strErrorMsg and lok.
Imports Tatium.AWTruckMain

Public Class TMSWagonArrive
    Inherits AWWebSvrCtl.SysPageBase

    Dim oOBLNode As New Tatium.AWTruckMain.SvcOrderNode
    Dim oTrkCarBill As New Tatium.AWTruckMain.TrkCarBill
    Public lok As Integer = 0
    Private lMyNodeType As Integer = 0
    Public strMyTitle As String = ""
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' The date defaults to now on the first load and is passed to both MakeUpCargoItem and
            ' the station date update.
            dtOrderNode3Date.Value = Now
        End If
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Dim lkey As String = G_objService.SB_MyTrim(Request.Item("lkey"))
        Dim ItemStkQty As String = G_objService.SB_MyTrim(Request.Item("ItemStkQty"))
        Dim ItemStkWT As String = G_objService.SB_MyTrim(Request.Item("ItemStkWT"))
        Dim ItemStkVol As String = G_objService.SB_MyTrim(Request.Item("ItemStkVol"))
        Dim StockItemSmallQty As String = G_objService.SB_MyTrim(Request.Item("StockItemSmallQty"))
        Dim StockItemBadInQty As String = G_objService.SB_MyTrim(Request.Item("StockItemBadInQty"))
        Dim StockItemBadInQWT As String = G_objService.SB_MyTrim(Request.Item("StockItemBadInQWT"))
        Dim StockItemBadInVol As String = G_objService.SB_MyTrim(Request.Item("StockItemBadInVol"))

        ' Entries at the same index across all eight lists belong to one stock item, so each list
        ' needs at least as many entries as lkey.
        Dim arrKey As String() = Split(lkey, ",")
        Dim arrStkQty As String() = Split(ItemStkQty, ",")
        Dim arrStkWT As String() = Split(ItemStkWT, ",")
        Dim arrStkVol As String() = Split(ItemStkVol, ",")
        Dim arrStkItamSmallQty As String() = Split(StockItemSmallQty, ",")
        Dim arrStkItamBadInQty As String() = Split(StockItemBadInQty, ",")
        Dim arrStkItamBadInQWT As String() = Split(StockItemBadInQWT, ",")
        Dim arrStkItamBadInVol As String() = Split(StockItemBadInVol, ",")

        Dim strFailMsg As String = ""
        ' The loop stops one short of the last element, so the lists are expected to end with a
        ' comma: "5,7," splits into three entries, and items 5 and 7 are processed. An empty lkey
        ' gives one empty entry, so nothing is processed.
        For ii As Integer = 0 To arrKey.Length - 2
            ' Empty entries in any of the lists become 0.
            Dim StockItemID As Integer = IIf(arrKey(ii) = "", 0, G_objService.SB_MyVal(arrKey(ii)))
            Dim dQty As Decimal = IIf(arrStkQty(ii) = "", 0, G_objService.SB_MyVal(arrStkQty(ii)))
            Dim dWt As Decimal = IIf(arrStkWT(ii) = "", 0, G_objService.SB_MyVal(arrStkWT(ii)))
            Dim dVol As Decimal = IIf(arrStkVol(ii) = "", 0, G_objService.SB_MyVal(arrStkVol(ii)))
            Dim dItemSmallQty As Decimal = IIf(arrStkItamSmallQty(ii) = "", 0, G_objService.SB_MyVal(arrStkItamSmallQty(ii)))
            Dim dItemBadQty As Decimal = IIf(arrStkItamBadInQty(ii) = "", 0, G_objService.SB_MyVal(arrStkItamBadInQty(ii)))
            Dim dItemBadWT As Decimal = IIf(arrStkItamBadInQWT(ii) = "", 0, G_objService.SB_MyVal(arrStkItamBadInQWT(ii)))
            Dim dItemBadVol As Decimal = IIf(arrStkItamBadInVol(ii) = "", 0, G_objService.SB_MyVal(arrStkItamBadInVol(ii)))
            ' A missing or non-positive ID only adds a message, and loading is still attempted.
            If Not (StockItemID > 0) Then
                strFailMsg &= "ID获取失败。"
            End If
            Dim oTrkStockItem As New Tatium.AWTruckMain.TrkStockItem
            oTrkStockItem.SetService(G_objService)
            If oTrkStockItem.LoadFromDB(StockItemID) Then
                If oTrkStockItem.MakeUpCargoItem(StockItemID, dQty, dWt, dVol, dItemSmallQty, dItemBadQty, dItemBadWT, dItemBadVol, dtOrderNode3Date.Value) = True Then
                    ' The station date is written only when MakeUpCargoItem reports success.
                    G_objService.DB_ExecUpdateSQL("Update TrkCargoItem Set RailWayStationDate='" & dtOrderNode3Date.Value & "' Where TrkCargoItemID=" & oTrkStockItem.TrkCargoItemID, False)
                    m_strErrorMsg = "操作成功！"
                Else
                    strFailMsg &= oTrkStockItem.ErrorMessage
                End If
            Else
                strFailMsg &= "ID加载数据失败。"
            End If
        Next
        ' Any failure text replaces the success message, so a mixed batch reports only its
        ' failures.
        If strFailMsg <> "" Then
            m_strErrorMsg = strFailMsg
        End If
        ' lok is set after every save click, whatever the outcome.
        lok = 1
    End Sub
End Class
