Option Explicit On

Imports System.Web.UI.WebControls
Imports AWWebSvrCtl.CustomControls
Imports Tatium.AWTruckMain
Partial Public Class TMSCargoItemWagonQuantity
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Not read or written anywhere in this class.
    ''' </summary>
    Public lok As Integer = 0
    ''' <summary>
    ''' One shared instance serves the whole page. BtnSave reloads it with LoadFromDB for each grid
    ''' row, so the values it holds always belong to the row most recently loaded.
    ''' </summary>
    Dim oTrkCargoItem As New Fennoza.AWTruckMain.TrkCargoItem
    Dim strTrkStockItemID As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' SetService must run before the object is used. BtnSave calls it again because that
        ' handler uses the same field.
        oTrkCargoItem.SetService(G_objService)
        ' The request value can be a comma-separated list of stock item IDs, since it feeds the IN
        ' clause below.
        strTrkStockItemID = G_objService.SB_MyTrim(Request("TrkStockItemID"))
        ' The query, grid fill and script setup run only on the first request. On postbacks
        ' BtnSave reads whatever CtlGridEdit1 then holds.
        If Not IsPostBack Then
            Dim strSql As String = ""
            Dim objDt As Data.DataTable = Nothing

            strSql = ""
            strSql += vbCrLf & "Select"
            strSql += vbCrLf & "	 TrkStockItem.TrkCargoItemID"
            strSql += vbCrLf & "	 ,TrkStockDetail.StockDtlInOutType"
            strSql += vbCrLf & "	 ,TrkCargoItem.TrkCargoNo"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemCodeNo"
            strSql += vbCrLf & "	 ,TrkCargoItem.UnNo"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemQty"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemWT"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemVol"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemBadQty"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemBadWT"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemBadVol"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemSmallQty"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemSmallWT"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemSmallVol"
            strSql += vbCrLf & "	 ,TrkCargoItem.TrkCargoItemID"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemWagonArriveType"
            strSql += vbCrLf & "	 ,TrkCargoItem.RailWayStationDate"
            strSql += vbCrLf & "	 ,SvcOrderBill.OrderBillID"
            strSql += vbCrLf & "	 ,TrkCargoItem.CargoItemPerWT"
            strSql += vbCrLf & "From "
            strSql += vbCrLf & "	TrkStockItem"
            strSql += vbCrLf & "	Inner Join TrkCargoItem On TrkStockItem.TrkCargoItemID = TrkCargoItem.TrkCargoItemID"
            strSql += vbCrLf & "	Inner Join SvcOrderBill On TrkCargoItem.OrderBillID = SvcOrderBill.OrderBillID"
            ' With a left join, a stock item that has no detail row still comes back, with a null
            ' StockDtlInOutType. An item with several detail rows comes back once per detail.
            strSql += vbCrLf & "	Left Join TrkStockDetail On TrkStockItem.TrkStockItemID = TrkStockDetail.TrkStockItemID"
            strSql += vbCrLf & "	"
            strSql += vbCrLf & "Where "

            ' SafeIdList reduces the request value to integers. For example, " 12, abc,7" becomes
            ' "12,7".
            strSql += vbCrLf & "	TrkStockItem.TrkStockItemID In (" & SafeIdList(strTrkStockItemID) & ")"

            objDt = G_objService.DB_ExecSelectSQLTable(strSql, False)

            If objDt.Rows.Count > 0 Then
                Dim arrResults() As DataRow
                ' 且有出库单
                arrResults = objDt.Select("StockDtlInOutType=1")
                ' If any returned row has type 1, the page leaves before adding any grid rows.
                ' This also skips the onkeyup script setup below, so the grid stays empty with no
                ' handlers.
                If arrResults.Length > 0 Then
                    Exit Sub
                End If
                ' Grid row i is filled from table row i, right after AddRow creates it. This
                ' assumes the grid starts empty, so the indices line up.
                For i As Integer = 0 To objDt.Rows.Count - 1
                    CtlGridEdit1.AddRow()
                    ' Text columns go through SB_MyTrim, and numeric columns go through SB_MyVal.
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkCargoNo")) = G_objService.SB_MyTrim(objDt.Rows(i)("TrkCargoNo"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemCodeNo")) = G_objService.SB_MyTrim(objDt.Rows(i)("CargoItemCodeNo"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("UnNo")) = G_objService.SB_MyTrim(objDt.Rows(i)("UnNo"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemQty")) = G_objService.SB_MyVal(objDt.Rows(i)("CargoItemQty"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemWT")) = G_objService.SB_MyVal(objDt.Rows(i)("CargoItemWT"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemVol")) = G_objService.SB_MyVal(objDt.Rows(i)("CargoItemVol"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemBadQty")) = G_objService.SB_MyVal(objDt.Rows(i)("CargoItemBadQty"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemBadWT")) = G_objService.SB_MyVal(objDt.Rows(i)("CargoItemBadWT"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemBadVol")) = G_objService.SB_MyVal(objDt.Rows(i)("CargoItemBadVol"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemSmallQty")) = G_objService.SB_MyVal(objDt.Rows(i)("CargoItemSmallQty"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemSmallWT")) = G_objService.SB_MyVal(objDt.Rows(i)("CargoItemSmallWT"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemSmallVol")) = G_objService.SB_MyVal(objDt.Rows(i)("CargoItemSmallVol"))
                    ' BtnSave relies on the ID stored here to reload each cargo item.
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID")) = G_objService.SB_MyVal(objDt.Rows(i)("TrkCargoItemID"))
                    ' The date is passed through DB_MyDate. BtnSave later writes this cell back
                    ' into two tables.
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("RailWayStationDate")) = G_objService.DB_MyDate(objDt.Rows(i)("RailWayStationDate"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("OrderBillID")) = G_objService.SB_MyVal(objDt.Rows(i)("OrderBillID"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = G_objService.SB_MyVal(objDt.Rows(i)("CargoItemPerWT"))
                Next
            End If
            Dim strScript As String
            ' The string takes the form "event|handler call". %ROW% is left for the grid to fill
            ' in, and the column indices are built into the call. For example, with BadQty at 7,
            ' BadWT at 8 and PerWT at 15, the result is "onkeyup|OnGridTotalBadQty(%ROW%,7,8,15)".
            strScript = "onkeyup|OnGridTotalBadQty(%ROW%," & CtlGridEdit1.CvtColNameToIdx("CargoItemBadQty") & "," & CtlGridEdit1.CvtColNameToIdx("CargoItemBadWT") & "," & CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT") & ")"
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemBadQty")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemBadWT")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = strScript

            Dim strScriptSmall As String
            strScriptSmall = "onkeyup|OnGridTotalSmallQty(%ROW%," & CtlGridEdit1.CvtColNameToIdx("CargoItemSmallQty") & "," & CtlGridEdit1.CvtColNameToIdx("CargoItemSmallWT") & "," & CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT") & ")"
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemSmallQty")) = strScriptSmall
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemSmallWT")) = strScriptSmall
            ' PerWT feeds both totals, so its script runs both calls. The small-quantity part is
            ' cut after the "|", which drops its "onkeyup" prefix so the two calls join under a
            ' single event. This replaces the PerWT value set earlier.
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = strScript & ";" & strScriptSmall.Substring(strScriptSmall.IndexOf("|") + 1)
        End If
    End Sub

    ''' <summary>
    ''' Splits on commas and keeps only the pieces Long.TryParse accepts. Empty or non-numeric
    ''' pieces are dropped, and kept values are rewritten in canonical form, so " 007" becomes "7".
    ''' Nothing returns "". If no piece parses, the result is also "".
    ''' </summary>
    Private Function SafeIdList(ByVal strIds As String) As String
        If strIds Is Nothing Then Return ""
        Dim lstIds As New List(Of String)
        For Each strId As String In strIds.Split(","c)
            Dim lngId As Long
            If Long.TryParse(strId.Trim(), lngId) Then lstIds.Add(lngId.ToString())
        Next
        Return String.Join(",", lstIds)
    End Function

    ''' <summary>
    ''' Each grid row is written back to its cargo item, then the row's station date is copied into
    ''' both the order bill and the cargo item.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        oTrkCargoItem.SetService(G_objService)
        Dim strRst As String = ""
        For i = 0 To CtlGridEdit1.Rows - 1
            ' A row whose ID does not load is skipped without any message.
            If oTrkCargoItem.LoadFromDB(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID"))) Then
                ' Only the bad and small quantity, weight and volume fields are taken from the
                ' grid. All other fields keep the values just loaded from the database.
                oTrkCargoItem.CargoItemBadQty = G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemBadQty")))
                oTrkCargoItem.CargoItemBadWT = G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemBadWT")))
                oTrkCargoItem.CargoItemBadVol = G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemBadVol")))
                oTrkCargoItem.CargoItemSmallQty = G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemSmallQty")))
                oTrkCargoItem.CargoItemSmallWT = G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemSmallWT")))
                oTrkCargoItem.CargoItemSmallVol = G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemSmallVol")))
                ' On the first failed save, the error is logged and the loop stops. Rows saved
                ' earlier stay saved, and the failed row gets no date updates.
                If Not oTrkCargoItem.SaveToDB() Then
                    G_objService.Sys_WriteDebug("ErrorMessage", oTrkCargoItem.ErrorMessage)
                    ' i is zero-based, so the first grid row is reported as 0. Each new message is
                    ' placed in front of any earlier m_strErrorMsg text.
                    m_strErrorMsg = "第" & i & "货物保存失败！" & oTrkCargoItem.ErrorMessage & "," & m_strErrorMsg
                    Exit For
                End If
                ' Single quotes are doubled so that the value can sit inside the quoted SQL
                ' literal below.
                Dim strStationDate As String = Convert.ToString(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("RailWayStationDate"))).Replace("'", "''")
                G_objService.DB_ExecUpdateSQL("Update SvcOrderBill Set ArriveDate='" & strStationDate & "' Where OrderBillID=" & G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("OrderBillID"))), False)
                ' This uses the ID from the loaded object rather than the grid cell. Because it
                ' runs after SaveToDB, this update is the row's last write to RailWayStationDate
                ' in this loop.
                G_objService.DB_ExecUpdateSQL("Update TrkCargoItem Set RailWayStationDate='" & strStationDate & "' Where TrkCargoItemID=" & oTrkCargoItem.TrkCargoItemID, False)
            End If
        Next
    End Sub
End Class
