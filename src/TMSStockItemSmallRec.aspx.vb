' Edits the small-unit quantity, weight and volume of one stock item. On first load it reads the
' stock item named by the TrkStockItemID request value and shows its cargo item's number, code,
' quantity, weight and volume, plus the site of its parent stock. Saving writes the entered
' figures into the first stock detail row for that item, then stores the site back on the parent
' stock. The item ID is re-read on every request, so the save handler, which runs after Page_Load,
' always has it.
Imports AWWebSvrCtl.CustomControls
Imports Tatium.AWTruckMain
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class TMSStockItemSmallRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oTrkCargoItem As New Fennoza.AWTruckMain.TrkCargoItem '主操作表对象
    Public oOBL As New TrkOrderBill
    Dim oTrkStockItem As New Tatium.AWTruckMain.TrkStockItem
    Dim lMyTrkStockItemID As Integer = 0
    ''' <summary>
    ''' Set only on first load, so it is zero on postback; saving reloads the stock item to get the
    ''' stock ID instead.
    ''' </summary>
    Dim lMyTrkStockID As Integer = 0
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        '主操作表对象，一定要设定Service变量
        oTrkCargoItem.SetService(G_objService)
        oOBL.SetService(G_objService)
        oTrkStockItem.SetService(G_objService)
        lMyTrkStockItemID = G_objService.SB_MyVal(Request("TrkStockItemID"))
        Dim strSQL As String = ""
        Dim TTTt As DataTable = Nothing
        If Not IsPostBack Then
            If lMyTrkStockItemID > 0 Then 'Then 非新建，老数据提取
                If oTrkStockItem.LoadFromDB(lMyTrkStockItemID) Then
                    ' If the stock item or its cargo item fails to load, every field stays blank.
                    If oTrkCargoItem.LoadFromDB(oTrkStockItem.TrkCargoItemID) Then
                        mtTrkCargoNo.Value = oTrkCargoItem.TrkCargoNo
                        txtCargoItemCodeNo.Value = oTrkCargoItem.CargoItemCodeNo
                        nmCargoItemQty.Value = oTrkCargoItem.CargoItemQty
                        nmCargoItemWT.Value = oTrkCargoItem.CargoItemWT
                        nmCargoItemVol.Value = oTrkCargoItem.CargoItemVol
                        lMyTrkStockID = oTrkStockItem.TrkStockID
                        ' The site shown here comes from TrkStock.StockSiteNo, the same field that
                        ' saving writes to.
                        strSQL = "Select StockSiteNo from TrkStock where TrkStockID=" & lMyTrkStockID
                        TTTt = G_objService.DB_ExecSelectSQLTable(strSQL, FALSE)
                        If TTTt.Rows.Count > 0 Then
                            mtStockSiteNo.Value = G_objService.SB_MyTrim(TTTt.Rows(0)("StockSiteNo"))
                        End If
                    End If
                End If

            End If
        End If ' Not IsPostBack

        ' Attached on every request, not just the first, so the client key handlers stay wired
        ' after postbacks.
        nmCargoItemQty.AttEvents = "onkeyup|CargoItemQty()"
        nmCargoItemWT.AttEvents = "onkeyup|CargoItemWT()"
        nmCargoItemVol.AttEvents = "onkeyup|CargoItemVol()"
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        m_lInputChkIdx = 40002
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If lMyTrkStockItemID > 0 Then 'Then 非新建，老数据提取
            Dim strSQL As String = ""
            Dim TTTt As DataTable = Nothing
            strSQL = "Select TrkStockDetail.TrkStockDetailID from TrkStockDetail Where TrkStockItemID=" & lMyTrkStockItemID

            TTTt = G_objService.DB_ExecSelectSQLTable(strSQL, FALSE)
            ' With no detail row for the item, nothing is saved, the site included.
            If TTTt.Rows.Count > 0 Then
                Dim oTrkStockDetail As New Tatium.AWTruckMain.TrkStockDetail
                oTrkStockDetail.SetService(G_objService)
                ' Only the first returned detail row is updated.
                If oTrkStockDetail.LoadFromDB(G_objService.SB_MyVal(TTTt.Rows(0)("TrkStockDetailID"))) Then
                    oTrkStockDetail.StickDtlSmallQty = nmCargoItemQty.Value
                    oTrkStockDetail.StockDtlSmallWT = nmCargoItemWT.Value
                    oTrkStockDetail.StockDtlSmallVol = nmCargoItemVol.Value
                    If oTrkStockDetail.SaveToDB Then
                        ' Reloaded because lMyTrkStockID is unset on postback; the site is written
                        ' only after the detail save succeeded.
                        If oTrkStockItem.LoadFromDB(lMyTrkStockItemID) Then
                            ' Single quotes in the site are doubled so the value stays inside the
                            ' SQL literal.
                            strSQL = "Update TrkStock Set StockSiteNo='" & Replace(mtStockSiteNo.Value, "'", "''") & "' Where TrkStockID=" & oTrkStockItem.TrkStockID
                            G_objService.DB_ExecUpdateSQL(strSQL, FALSE)
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub PrvCheck()
        PageChkPrvObject(0, oTrkCargoItem)
    End Sub
End Class
