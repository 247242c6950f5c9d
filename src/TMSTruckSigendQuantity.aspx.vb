Imports AWWebSvrCtl.DBUTILLib
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls
Imports Fennoza.AWTruckMain
Imports Tatium.AWTruckMain
Imports Fennoza.AWFinMain
Partial Public Class TMSTruckSigendQuantity
    Inherits SysPageBase
    ''' <summary>
    ''' Car bill ID read from the query string on every request; SaveToDB and the helper routines
    ''' receive it from here.
    ''' </summary>
    Private lMyTrkCarBillID As Integer = 0
    Private lMyOrderBillID As Integer = 0
    Private lMySiteType As Integer = 0  '网点类型 2 一级 分拨 3 二级配送网点 11 住宅
    Private oTrkStock As New TrkStock
    Private oTrkTransItem As New TrkTransItem
    Public lok As Integer = 0
    Public strTitle As String = ""
    Private strTransBillID As String
    ''' <summary>
    ''' Runs on every request. The grid is filled only on the first load. The column scripts and
    ''' button captions are reapplied on every request, including postbacks.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Put user code to initialize the page here
        oTrkStock.SetService(Me.G_objService)
        oTrkTransItem.SetService(Me.G_objService)

        lMyTrkCarBillID = G_objService.SB_MyVal(Request("TrkCarBillID"))
        lMySiteType = G_objService.SB_MyVal(Request("SiteType"))
        ' A SiteType of zero is treated as 2. Every later check compares only against 11, so any
        ' value other than 11 follows the non-11 path.
        If lMySiteType = 0 Then lMySiteType = 2
        If lMySiteType = 11 Then
            strTitle = "到达客户"
        Else
            strTitle = "运输达到"
        End If
        Dim strSQL As String = ""
        Dim oDataTable As DataTable = Nothing
        ' On postback the grid is not re-queried. The save handler reads the rows and any user
        ' edits from CtlGridEdit1 itself.
        If Not Page.IsPostBack Then
            ' This default date is used later as the order-node date and as the push time string.
            ' A user change to it flows into both.
            dtOrderNode9Date.Value = Now
            '显示子运单的情况
            strSQL = ""
            ' Builds one row per transport item on the car bill. Bad and short quantities come
            ' back as zero when null, so the grid never receives a null numeric cell.
            strSQL += vbCrLf & "Select "
            strSQL += vbCrLf & vbTab & "TrkTransItem.TrkTransItemID,"
            strSQL += vbCrLf & vbTab & "TrkTransBill.TrkTransBillID,"
            strSQL += vbCrLf & vbTab & "SvcOrderBill.OrderBillID,"
            strSQL += vbCrLf & vbTab & "TrkTransItem.TrkCargoItemID,"
            strSQL += vbCrLf & vbTab & "SvcOrderBill.OrderBillCode,"
            strSQL += vbCrLf & vbTab & "SvcOrderBill.SubOrderBillCode,"
            strSQL += vbCrLf & vbTab & "SvcOrderCustomer.CustomerCode,"
            strSQL += vbCrLf & vbTab & "MTObject.ObjectNameC,"
            strSQL += vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemQty,0) As TransItemQty,"
            strSQL += vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemVol,0) As TransItemVol,"
            strSQL += vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemWT,0) As TransItemWT,"
            strSQL += vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemBadQty,0) As TransItemBadQty,"
            strSQL += vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemBadWT,0) As TransItemBadWT,"
            strSQL += vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemBadVol,0) As TransItemBadVol,"
            strSQL += vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemSmallQty,0) As TransItemSmallQty,"
            strSQL += vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemSmallWT,0) As TransItemSmallWT,"
            strSQL += vbCrLf & vbTab & "IsNull(TrkTransItem.TransItemSmallVol,0) As TransItemSmallVol,"
            strSQL += vbCrLf & vbTab & "TrkCarBill.LocDestNo"
            strSQL += vbCrLf & vbTab & ",TrkCargoItem.CargoItemPerWT"
            strSQL += vbCrLf & "From"
            strSQL += vbCrLf & vbTab & "TrkCarBill Inner Join TrkTransBill On TrkCarBill.TrkCarBillID = TrkTransBill.TrkCarBillID"
            strSQL += vbCrLf & vbTab & "Inner Join TrkTransItem On TrkTransBill.TrkTransBillID = TrkTransItem.TrkTransBillID"
            strSQL += vbCrLf & vbTab & "inner join TrkCargoItem On TrkTransItem.TrkCargoItemID =TrkCargoItem.TrkCargoItemID"
            strSQL += vbCrLf & vbTab & "Inner Join SvcOrderBill On TrkTransBill.OrderBillID = SvcOrderBill.OrderBillID"
            strSQL += vbCrLf & vbTab & "Inner Join SvcOrderCustomer On SvcOrderBill.OrderCustomerID = SvcOrderCustomer.OrderCustomerID"
            strSQL += vbCrLf & vbTab & "Inner Join MTObject On SvcOrderCustomer.CustomerNo = MTObject.ObjectNo"
            strSQL += vbCrLf & "Where "

            ' The ID is concatenated directly into the SQL text. A car bill with no transport
            ' bills yields no rows and leaves the grid empty.
            strSQL += vbCrLf & vbTab & "TrkCarBill.TrkCarBillID = " & lMyTrkCarBillID
            oDataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            Dim i As Integer
            If oDataTable.Rows.Count > 0 Then
                ' Row i of the grid is filled right after AddRow. This assumes the grid starts
                ' empty, so each appended row lands at index i.
                For i = 0 To oDataTable.Rows.Count - 1
                    CtlGridEdit1.AddRow()
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkTransItemID")) = G_objService.SB_MyVal(oDataTable.Rows(i)("TrkTransItemID"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("OrderBillID")) = G_objService.SB_MyTrim(oDataTable.Rows(i)("OrderBillID"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID")) = G_objService.SB_MyTrim(oDataTable.Rows(i)("TrkCargoItemID"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("OrderBillCode")) = G_objService.SB_MyTrim(oDataTable.Rows(i)("OrderBillCode"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("SubOrderBillCode")) = G_objService.SB_MyTrim(oDataTable.Rows(i)("SubOrderBillCode"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CustomerCode")) = G_objService.SB_MyTrim(oDataTable.Rows(i)("CustomerCode"))
                    ' The CustomerNo column holds the object's display name (ObjectNameC), not the
                    ' CustomerNo field from the query.
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CustomerNo")) = G_objService.SB_MyTrim(oDataTable.Rows(i)("ObjectNameC"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemQty")) = G_objService.SB_MyVal(oDataTable.Rows(i)("TransItemQty"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemWT")) = G_objService.SB_MyVal(oDataTable.Rows(i)("TransItemWT"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemVol")) = G_objService.SB_MyVal(oDataTable.Rows(i)("TransItemVol"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadQty")) = G_objService.SB_MyVal(oDataTable.Rows(i)("TransItemBadQty"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadWT")) = G_objService.SB_MyVal(oDataTable.Rows(i)("TransItemBadWT"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadVol")) = G_objService.SB_MyVal(oDataTable.Rows(i)("TransItemBadVol"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) = G_objService.SB_MyVal(oDataTable.Rows(i)("TransItemSmallQty"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT")) = G_objService.SB_MyVal(oDataTable.Rows(i)("TransItemSmallWT"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallVol")) = G_objService.SB_MyVal(oDataTable.Rows(i)("TransItemSmallVol"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("LocDestNo")) = G_objService.SB_MyTrim(oDataTable.Rows(i)("LocDestNo"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = G_objService.SB_MyVal(oDataTable.Rows(i)("CargoItemPerWT"))
                    ' For site type 11 the destination from the car bill is replaced. SaveToDB
                    ' later passes this LocDestNo value into the stock-in call.
                    If lMySiteType = 11 Then CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("LocDestNo")) = "0002" '无锡配送点
                    ' Accumulates the transport bill IDs into a comma-separated list. For example,
                    ' rows with bills 12, 12 and 15 give "12,12,15", because duplicates are kept.
                    If i = 0 Then
                        strTransBillID = G_objService.SB_MyTrim(oDataTable.Rows(i)("TrkTransBillID"))
                    Else
                        strTransBillID = strTransBillID & "," & G_objService.SB_MyTrim(oDataTable.Rows(i)("TrkTransBillID"))
                    End If
                Next
            End If
        End If
        Dim jScript As String
        ' Builds an attribute string in the form event|call. %ROW% stays a placeholder and the
        ' three column indexes are embedded. For example, if the bad quantity, bad weight and
        ' per-weight columns are 9, 10 and 17, the call becomes OnGridTotalBadQty(%ROW%,9,10,17).
        jScript = "onkeyup|OnGridTotalBadQty(%ROW%," & CtlGridEdit1.CvtColNameToIdx("TransItemBadQty") & "," & CtlGridEdit1.CvtColNameToIdx("TransItemBadWT") & "," & CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TransItemBadQty")) = jScript
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TransItemBadWT")) = jScript
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = jScript
        ' Keeps the bad-quantity script, because jScript is reused below and the per-weight column
        ' needs both handlers.
        Dim jBadScript As String = jScript

        jScript = "onkeyup|OnGridTotalSmallQty(%ROW%," & CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty") & "," & CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT") & "," & CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) = jScript
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT")) = jScript
        ' Overwrites the assignment made to the CargoItemPerWT column above. Both calls are joined
        ' under one onkeyup, with the second event prefix removed, so an edit there recalculates
        ' both bad and short totals.
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = jBadScript & ";" & jScript.Replace("onkeyup|", "")

        ' Captions come from the field-caption table by numeric key rather than being hard-coded.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008) '"保存"
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009) '"保存修改的数据"

    End Sub
    ''' <summary>
    ''' Validates every grid row before any database write. One failing row blocks the whole save.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Dim i As Integer
        For i = 0 To CtlGridEdit1.Rows - 1
            ' A bad quantity is checked only when it is above zero. For example, loaded 10 and bad
            ' 12 sets the error, while bad 0 skips the check. Later rows overwrite earlier
            ' messages, so only the last violation found is shown.
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadQty")) > 0 And CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemQty")) < CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadQty")) Then
                m_strErrorMsg = "货损件数不允许超过配载件数"
            End If
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadWT")) > 0 And CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemWT")) < CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadWT")) Then
                m_strErrorMsg = "货损重量不允许超过配载重量"
            End If
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadVol")) > 0 And CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemVol")) < CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadVol")) Then
                m_strErrorMsg = "货损体积不允许超过配载体积"
            End If
        Next
        ' Any message set above stops the save before SaveToDB runs.
        If m_strErrorMsg.Length > 0 Then Exit Sub

        SaveToDB()
        If lMySiteType = 11 Then
        End If

    End Sub
    ''' <summary>
    ''' Requires a positive car bill ID that loads from the database; otherwise nothing happens and
    ''' no message is set. Stock-in, accident records and the status change all run only inside this
    ''' guard.
    ''' </summary>
    Private Sub SaveToDB()

        If lMyTrkCarBillID > 0 Then
            Dim oTrkCarBill As New TrkCarBill()
            oTrkCarBill.SetService(Me.G_objService)
            If oTrkCarBill.LoadFromDB(lMyTrkCarBillID) Then
                ' Only a car bill in status 50 can be processed.
                If oTrkCarBill.CarBillStatus <> 50 Then '在途
                    m_strErrorMsg = "状态不为在途，无法进行到站处理!"
                    Exit Sub
                End If

                Dim i As Integer
                Dim lTrkTransItemID As Integer
                Dim lOrderBillID As Integer
                Dim lTrkCargoItemID As Integer
                Dim dTransItemQty As Double
                Dim dTransItemVol As Double
                Dim dTransItemWT As Double
                Dim dTransItemBadQty As Double
                Dim dTransItemBadWT As Double
                Dim dTransItemBadVol As Double
                Dim dTransItemSmallQty As Double
                Dim decTransItemSmallWT As Decimal
                Dim decTransItemSmallVol As Decimal
                Dim strLocDestNo As String = ""
                Dim oFinFee As New FinFee
                oFinFee.SetService(Me.G_objService)
                ' Processes grid rows in order. Each row is first recorded into stock and then
                ' checked for an accident record.
                For i = 0 To CtlGridEdit1.Rows - 1
                    lTrkTransItemID = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkTransItemID"))
                    lOrderBillID = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("OrderBillID"))
                    lTrkCargoItemID = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID"))
                    dTransItemQty = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemQty"))
                    dTransItemVol = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemVol"))
                    dTransItemWT = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemWT"))
                    dTransItemBadQty = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadQty"))
                    dTransItemBadWT = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadWT"))
                    dTransItemBadVol = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadVol"))
                    dTransItemSmallQty = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty"))
                    decTransItemSmallWT = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT"))
                    decTransItemSmallVol = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallVol"))
                    strLocDestNo = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("LocDestNo"))

                    ' When stock-in fails for a row, the method exits. Rows before it have already
                    ' been written, and MakeStatusCarBill is not reached, so the car bill status
                    ' is left unchanged.
                    If oTrkStock.MakeStkInTransItem(strLocDestNo, lMySiteType, lTrkTransItemID, dTransItemQty, dTransItemWT, dTransItemVol, dTransItemBadQty, dTransItemBadWT, dTransItemBadVol, dTransItemSmallQty, decTransItemSmallWT, decTransItemSmallVol) = False Then
                        m_strErrorMsg = "Save Data Successfully! " & oTrkStock.ErrorMessage
                        Exit Sub
                    End If
                    ' Accident creation depends on the current grid row index, not on the values
                    ' copied into locals above. It reads the row's cells again itself.
                    MakeTrkAccident(lMyTrkCarBillID, i)

                    ' The success message and lok are set again on each row. After the loop they
                    ' reflect that every row passed stock-in, unless the status update below
                    ' resets them.
                    m_strErrorMsg = "Save Successfully"
                    lok = 1
                Next

                ' Runs once after all rows have succeeded.
                MakeStatusCarBill(lMyTrkCarBillID)
            End If

        End If

    End Sub

    ''' <summary>
    ''' The parameter shadows the field of the same name. It is passed ByRef but never reassigned
    ''' here.
    ''' </summary>
    Private Sub MakeStatusCarBill(ByRef lMyTrkCarBillID As Integer)

        Dim oTrkCarBill_Status As New TrkCarBill_Status()
        oTrkCarBill_Status.SetService(Me.G_objService)

        Dim strSQL As String = ""
        Dim oDataTable As DataTable = Nothing

        ' Sets the car bill to status 80. All node, trace, order-status and push steps run only if
        ' this update reports success.
        strSQL = "Update TrkCarBill Set CarBillStatus = 80 Where TrkCarBillID=" & lMyTrkCarBillID
        If G_objService.DB_ExecUpdateSQL(strSQL, False) Then

            Dim oOrderNode As New SvcOrderNode
            oOrderNode.SetService(Me.G_objService)
            ' First node save is keyed by the car bill, with -1 in the order slot. The per-order
            ' loop below calls the same method with the roles swapped. Both use node code 6 and
            ' the page's date.
            oOrderNode.MakeEachSave(-1, lMyTrkCarBillID, 6, dtOrderNode9Date.Value, "")
            '建立追踪信息
            Dim oTrkTrace As New TrkTrace
            oTrkTrace.SetService(Me.G_objService)
            ' Clears the trace object before its fields are filled, so it is saved as a new
            ' record.
            oTrkTrace.ClearData(False)
            ' The trace text embeds the server's current time, not the date chosen on the page.
            oTrkTrace.TraceAddress = "干线到站 " & Now.ToString("yyyy-MM-dd HH:mm:ss")
            oTrkTrace.TrkCarBillID = lMyTrkCarBillID
            oTrkTrace.MakingDate = Now
            oTrkTrace.ShowDate = Now
            oTrkTrace.CurrCBLStatus = 2
            ' The same session parameter 101 is used as the making person for accident records.
            oTrkTrace.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oTrkTrace.SaveToDB()
            strSQL = ""
            ' Orders are re-read from the database rather than taken from the grid. An order
            ' linked by several transport bills is updated once per link.
            strSQL = "Select OrderBillID From TrkTransBill where TrkCarBillID=" & lMyTrkCarBillID
            oDataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If oDataTable.Rows.Count > 0 Then
                For i As Integer = 0 To oDataTable.Rows.Count - 1
                    ' Each order gets status 80 plus its own node entry, mirroring the car bill
                    ' update above.
                    oTrkCarBill_Status.SubMakeOrderBillStatus(oDataTable.Rows(i)("OrderBillID"), 80)
                    oOrderNode.MakeEachSave(oDataTable.Rows(i)("OrderBillID"), -1, 6, dtOrderNode9Date.Value, "")
                Next
            End If

            ' Only site type 11 sends a notification. The page date is formatted to second
            ' precision for it.
            If lMySiteType = 11 Then
                '推送到达目的地
                oTrkCarBill_Status.PushCarBillnotification(lMyTrkCarBillID, 3, dtOrderNode9Date.Value.ToString("yyyy-MM-dd HH:mm:ss"))
            End If

        Else
            ' When the status update fails, this replaces the success message from SaveToDB and
            ' clears lok. The stock entries written per row remain.
            m_strErrorMsg = "车单状态更新失败!"
            lok = 0
        End If

    End Sub
    ''' <summary>
    ''' The first parameter shadows the field. i is the grid row whose cells supply the order, cargo
    ''' item and bad and short figures.
    ''' </summary>
    Private Sub MakeTrkAccident(lMyTrkCarBillID As Integer, i As Integer) '创建TrkAccident
        Dim oTrkCargoItem As New TrkCargoItem
        oTrkCargoItem.SetService(G_objService)
        Dim oTrkAccident As New TrkAccident
        oTrkAccident.SetService(G_objService)
        ' If the cargo item fails to load, no accident record is built.
        If oTrkCargoItem.LoadFromDB(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID"))) Then
            oTrkAccident.ClearData(False)
            oTrkAccident.TrkCarBillID = lMyTrkCarBillID
            oTrkAccident.OrderBillID = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("OrderBillID"))
            oTrkAccident.AcdEventNo = 2
            oTrkAccident.MakingDate = Now()
            oTrkAccident.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oTrkAccident.AcdDescription = "运输"
            ' The analysis text is assembled from the cargo name, then the UnNo and
            ' CargoItemCodeNo values when they are non-empty, then the bad and short figures.
            oTrkAccident.AcdAnalysis = "货物 (" & oTrkCargoItem.TrkCargoName & ") 运输破损 "
            If oTrkCargoItem.UnNo.Length > 0 Then
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & "厂商 (" & oTrkCargoItem.UnNo & ") "
            End If
            If oTrkCargoItem.CargoItemCodeNo.Length > 0 Then
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & "车皮号 (" & oTrkCargoItem.CargoItemCodeNo & ") "
            End If
            ' Bad and short sections are appended independently. For example, bad 2 and short 0
            ' yields the description 运输破损登记, and only the three damage figures are added to the
            ' analysis.
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadQty")) > 0 Then
                oTrkAccident.AcdDescription = oTrkAccident.AcdDescription & "破损"
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & " 破损件数：" & CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadQty")) & ""
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & " 破损重量：" & CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadWT")) & ""
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & " 破损体积：" & CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadVol")) & ""
            End If
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) > 0 Then
                oTrkAccident.AcdDescription = oTrkAccident.AcdDescription & "少件"
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & " 少件数量：" & CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) & ""
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & " 少件重量：" & CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT")) & ""
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & " 少件体积：" & CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallVol")) & ""
            End If
            oTrkAccident.AcdDescription = oTrkAccident.AcdDescription & "登记"
            ' The record is built for every row, but it is saved only when the bad or short
            ' quantity is above zero. Rows with neither leave no accident entry.
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadQty")) <= 0 And CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) <= 0 Then
                Exit Sub
            End If
            oTrkAccident.SaveToDB()


        End If

    End Sub

End Class
