' Lets a user record returned packages (count, weight, volume) against each transport item of one
' truck car bill, then saves them. Page_Load reads the car bill ID and site type from the request.
' On first load it fills the editable grid with each item's net arrived amounts, and on every load
' it attaches client-side key-up scripts. BtnSave_ServerClick checks every row's return amounts
' against those net amounts and calls SaveToDB only when no row fails. SaveToDB unpacks each item,
' then records an accident entry through MakeTrkAccident and an access-log line through log.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Public Class TMSTruckItemUnOpQuantity
    Inherits AWWebSvrCtl.SysPageBase
    Dim lMyTrkCarBillID As Integer = 0
    Dim lMyOrderBillID As Integer = 0
    Dim lMySiteType As Integer = 0
    Dim oTrkStock As New Tatium.AWTruckMain.TrkStock
    ''' <summary>
    ''' One shared instance serves every grid row in SaveToDB; its ErrorMessage is read right after
    ''' a failed MakeUnpacking call for that row.
    ''' </summary>
    Dim oTrkTransItem As New Tatium.AWTruckMain.TrkTransItem
    ''' <summary>
    ''' Public flag that SaveToDB sets to 1 once at least one row has been unpacked successfully.
    ''' </summary>
    Public lok As Integer = 0
    Public strTitle As String = ""
    Dim strTransBillID As String
    ''' <summary>
    ''' Runs on every request, including postbacks: the grid is filled only on the first load, but
    ''' the key-up scripts and button texts are reapplied each time.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oTrkStock.SetService(G_objService)
        oTrkTransItem.SetService(G_objService)
        lMyTrkCarBillID = G_objService.SB_MyVal(Request.Item("TrkCarBillID"))
        lMySiteType = G_objService.SB_MyVal(Request.Item("SiteType"))
        ' A site type of zero is replaced by 2 before the title is chosen, so only an explicit 11
        ' selects the first title.
        If lMySiteType = 0 Then
            lMySiteType = 2
        End If
        If lMySiteType = 11 Then
            strTitle = "到达客户"
        Else
            strTitle = "运输达到"
        End If


        Dim strSQL As String = ""
        Dim tb As DataTable = Nothing
        Dim NumStr As String
        Dim WtStr As String
        Dim VolStr As String
        If Not IsPostBack Then

            ' The default date set here is the value that MakeStatusCarBill later passes to each
            ' order-node save.
            dtOrderNode9Date.Value = Now()
            strSQL = ""
            strSQL &= vbCrLf & "Select "
            strSQL &= vbCrLf & "	TrkTransItem.TrkTransItemID,"
            strSQL &= vbCrLf & "	TrkTransBill.TrkTransBillID,"
            strSQL &= vbCrLf & "	SvcOrderBill.OrderBillID,"
            strSQL &= vbCrLf & "	TrkTransItem.TrkCargoItemID,"
            strSQL &= vbCrLf & "	TrkCargoItem.TrkCargoName,"
            strSQL &= vbCrLf & "	TrkCargoItem.CargoItemPerWT,"
            strSQL &= vbCrLf & "	SvcOrderBill.OrderBillCode,"
            strSQL &= vbCrLf & "	SvcOrderBill.SubOrderBillCode,"
            strSQL &= vbCrLf & "	SvcOrderCustomer.CustomerCode,"
            strSQL &= vbCrLf & "	MTObject.ObjectNameC,"
            ' Net amounts subtract damaged and already-returned figures, with Isnull turning
            ' missing values into 0. For example, 10 arrived, 2 damaged and a NULL returned count
            ' give Qty 8. These net values fill the TransArriQty/WT/Vol grid columns that the save
            ' check compares against.
            strSQL &= vbCrLf & "	TransArriQty-Isnull(TransItemBadQty,0)-Isnull(TransItemSmallQty,0) As Qty,"
            strSQL &= vbCrLf & "	TransArriWT-Isnull(TransItemBadWT,0)-Isnull(TransItemSmallWT,0) As WT,"
            strSQL &= vbCrLf & "	TransArriVol-Isnull(TransItemBadVol,0)-Isnull(TransItemSmallVol,0) As Vol,"
            strSQL &= vbCrLf & "	TrkTransItem.TransItemSmallQty,"
            strSQL &= vbCrLf & "	TrkTransItem.TransItemSmallWT,"
            strSQL &= vbCrLf & "	TrkTransItem.TransItemSmallVol,"
            strSQL &= vbCrLf & "	TrkCarBill.LocDestNo"
            strSQL &= vbCrLf & "From"
            strSQL &= vbCrLf & "	TrkCarBill Inner Join TrkTransBill On TrkCarBill.TrkCarBillID = TrkTransBill.TrkCarBillID"
            strSQL &= vbCrLf & "	Inner Join TrkTransItem On TrkTransBill.TrkTransBillID = TrkTransItem.TrkTransBillID"
            strSQL &= vbCrLf & "	Inner Join SvcOrderBill On TrkTransBill.OrderBillID = SvcOrderBill.OrderBillID"
            strSQL &= vbCrLf & "	Inner Join SvcOrderCustomer On SvcOrderBill.OrderCustomerID = SvcOrderCustomer.OrderCustomerID"
            strSQL &= vbCrLf & "	Inner Join MTObject On SvcOrderCustomer.CustomerNo = MTObject.ObjectNo"
            strSQL &= vbCrLf & "	Inner Join TrkCargoItem On TrkTransItem.TrkCargoItemID = TrkCargoItem.TrkCargoItemID"
            strSQL &= vbCrLf & "Where "
            ' Limits the rows to the single car bill taken from the request, so the grid holds one
            ' row per transport item of that bill.
            strSQL &= vbCrLf & "	TrkCarBill.TrkCarBillID = " & lMyTrkCarBillID
            tb = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            ' With no rows the grid stays empty, and a later save loops zero times and writes
            ' nothing.
            If tb.Rows.Count > 0 Then
                For i = 0 To tb.Rows.Count - 1
                    CtlGridEdit1.AddRow()
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkTransItemID")) = G_objService.SB_MyVal(tb.Rows(i)("TrkTransItemID"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("OrderBillID")) = G_objService.SB_MyTrim(tb.Rows(i)("OrderBillID"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID")) = G_objService.SB_MyTrim(tb.Rows(i)("TrkCargoItemID"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("OrderBillCode")) = G_objService.SB_MyTrim(tb.Rows(i)("OrderBillCode"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("SubOrderBillCode")) = G_objService.SB_MyTrim(tb.Rows(i)("SubOrderBillCode"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CustomerCode")) = G_objService.SB_MyTrim(tb.Rows(i)("CustomerCode"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CustomerNo")) = G_objService.SB_MyTrim(tb.Rows(i)("ObjectNameC"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkCargoName")) = G_objService.SB_MyTrim(tb.Rows(i)("TrkCargoName"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = G_objService.SB_MyTrim(tb.Rows(i)("CargoItemPerWT"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransArriQty")) = G_objService.SB_MyVal(tb.Rows(i)("Qty"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransArriWT")) = G_objService.SB_MyVal(tb.Rows(i)("WT"))
                    CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransArriVol")) = G_objService.SB_MyVal(tb.Rows(i)("Vol"))

                Next
            End If
        End If

        ' Builds an "event|call" string whose arguments are grid column indexes, so the
        ' client-side total function knows which cells to read for the row. The %ROW% token is
        ' handed to the grid control as written.
        NumStr = "onkeyup|OnGridTotalQty(%ROW%," & CtlGridEdit1.CvtColNameToIdx("TransArriQty") & "," & CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty") & "," & CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("Qty")) = NumStr
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) = NumStr
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = NumStr
        WtStr = "onkeyup|OnGridTotalWT(%ROW%," & CtlGridEdit1.CvtColNameToIdx("TransArriWT") & "," & CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT") & "," & CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("WT")) = WtStr
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT")) = WtStr
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = WtStr
        VolStr = "onkeyup|OnGridTotalVol(%ROW%," & CtlGridEdit1.CvtColNameToIdx("TransArriVol") & "," & CtlGridEdit1.CvtColNameToIdx("TransItemSmallVol") & "," & CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT") & ")"
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("Vol")) = VolStr
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("TransItemSmallVol")) = VolStr
        ' This last assignment replaces the single handlers set on the per-weight column just
        ' above. Everything before "|" is cut from the weight and volume strings, so the column's
        ' one onkeyup runs all three total calls in order, joined by ";".
        CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = NumStr & ";" & WtStr.Substring(WtStr.IndexOf("|") + 1) & ";" & VolStr.Substring(VolStr.IndexOf("|") + 1)

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    ''' <summary>
    ''' Every row is checked before anything is saved, so one invalid row blocks the whole save.
    ''' Each failing check overwrites the message, so only the last violation found is shown.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        For i = 0 To CtlGridEdit1.Rows - 1
            ' VB's And does not short-circuit, so both comparisons are always evaluated. A row
            ' with 8 net arrived and 10 returned fails, while a return of 0 passes whatever the
            ' arrived amount.
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) > 0 And CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransArriQty")) < CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) Then
                m_strErrorMsg = "退包件数不允许超过签收件数"
            End If
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT")) > 0 And CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransArriWT")) < CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT")) Then
                m_strErrorMsg = "退包重量不允许超过签收重量"
            End If
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallVol")) > 0 And CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransArriVol")) < CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallVol")) Then
                m_strErrorMsg = "退包体积不允许超过签收体积"
            End If
        Next

        If m_strErrorMsg.Length > 0 Then
            Return
        End If
        SaveToDB()
    End Sub

    ''' <summary>
    ''' Writes nothing unless the car bill ID is positive and the bill loads. Each grid row is then
    ''' handled on its own, so a failed row does not stop the rows after it.
    ''' </summary>
    Private Sub SaveToDB()
        Dim i As Integer
        Dim objCarBill As Tatium.AWTruckMain.TrkCarBill
        If lMyTrkCarBillID > 0 Then
            objCarBill = New Tatium.AWTruckMain.TrkCarBill
            objCarBill.SetService(G_objService)
            If objCarBill.LoadFromDB(lMyTrkCarBillID) = True Then

                ' Save Updated data
                Dim objFinFee As New Fennoza.AWFinMain.FinFee
                objFinFee.SetService(G_objService)
                Dim m_lSiteTypeMain As Integer = 0
                Dim m_lSiteTypeSub As Integer = 0
                Dim lTrkTransItemID As Integer = 0
                Dim dbTransItemSmallQty As Double
                Dim dbTransItemSmallWT As Decimal
                Dim dbltransItemsmallVol As Decimal
                Dim strChangeLog As String = ""
                For i = 0 To CtlGridEdit1.Rows - 1
                    ' The row's values are read from the grid cells, so they reflect the user's
                    ' edits posted back with the save click.
                    lTrkTransItemID = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkTransItemID"))
                    dbTransItemSmallQty = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty"))
                    dbTransItemSmallWT = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT"))
                    dbltransItemsmallVol = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallVol"))
                    ' When unpacking fails, the accident record and log entry for that row are
                    ' skipped. The message is overwritten by the next successful row, so the final
                    ' message reflects the last row processed.
                    If Not oTrkTransItem.MakeUnpacking(lTrkTransItemID, dbTransItemSmallQty, dbTransItemSmallWT, dbltransItemsmallVol) Then
                        m_strErrorMsg = "Save Data Successfully! " & oTrkTransItem.ErrorMessage
                        Continue For
                    End If
                    ' Runs only after MakeUnpacking succeeds, so an accident entry exists only for
                    ' items whose return amounts were stored.
                    MakeTrkAccident(lMyTrkCarBillID, i)
                    Dim changeMsg = "退包件数:" & dbTransItemSmallQty & "退包重量:" & dbTransItemSmallWT & "退包体积:" & dbltransItemsmallVol
                    ' The log entry ties the change text to both the car bill and the row's order
                    ' bill, which is read from the hidden OrderBillID grid column.
                    log(G_objService, changeMsg, lMyTrkCarBillID, G_objService.SB_MyVal(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("OrderBillID"))))
                    m_strErrorMsg = "Save Successfully"
                    lok = 1

                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' The follow-up steps run only when the status update reports success. They record the car
    ''' bill's order node and a trace entry dated now, then set the status and order node of every
    ''' order bill linked to the car bill through TrkTransBill.
    ''' </summary>
    Private Sub MakeStatusCarBill(ByRef lMyTrkCarBillID As Integer)
        Dim oSubOrderBill As New Tatium.AWTruckMain.TrkCarBill_Status
        oSubOrderBill.SetService(G_objService)
        Dim strSQL As String
        Dim tb As DataTable
        tb = Nothing
        strSQL = ""
        strSQL = "Update TrkCarBill Set CarBillStatus=" & 80 & " Where TrkCarBillID=" & lMyTrkCarBillID
        If G_objService.DB_ExecUpdateSQL(strSQL, False) = True Then
            Dim objSvcOrderNode As New Tatium.AWTruckMain.SvcOrderNode
            objSvcOrderNode.SetService(G_objService)

            ' A first argument of -1 paired with the car bill ID keys this node save by car bill.
            ' The loop below does the opposite, passing the order bill ID and -1.
            objSvcOrderNode.MakeEachSave(-1, lMyTrkCarBillID, 6, dtOrderNode9Date.Value, "")

            Dim objTrkTrace As New Tatium.AWTruckMain.TrkTrace
            objTrkTrace.SetService(G_objService)
            objTrkTrace.ClearData(False)
            objTrkTrace.TraceAddress = "干线到站 " & Now().ToString("yyyy-MM-dd HH:mm:ss")
            objTrkTrace.TrkCarBillID = lMyTrkCarBillID
            objTrkTrace.MakingDate = Now()
            objTrkTrace.ShowDate = Now()
            objTrkTrace.CurrCBLStatus = 2
            objTrkTrace.MakingPersonNo = G_objService.LG_GetParaStr(101)
            objTrkTrace.SaveToDB()

            strSQL = ""
            strSQL = "Select OrderBillID From TrkTransBill where TrkCarBillID=" & lMyTrkCarBillID
            tb = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If tb.Rows.Count > 0 Then
                For i = 0 To tb.Rows.Count - 1
                    oSubOrderBill.SubMakeOrderBillStatus(tb.Rows(i)("OrderBillID"), 80)
                    objSvcOrderNode.MakeEachSave(tb.Rows(i)("OrderBillID"), -1, 6, dtOrderNode9Date.Value, "")
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds one accident record from grid row i. If the row's cargo item does not load, nothing
    ''' is recorded. The description always starts and ends with fixed text, and the return wording
    ''' is added only when the returned count is positive.
    ''' </summary>
    Private Sub MakeTrkAccident(ByVal lMyTrkCarBillID As Integer, ByVal i As Integer)
        Dim objCargoItem As New Fennoza.AWTruckMain.TrkCargoItem
        objCargoItem.SetService(G_objService)
        Dim oTrkAccident As New Fennoza.AWTruckMain.TrkAccident
        oTrkAccident.SetService(G_objService)
        If objCargoItem.LoadFromDB(CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID"))) = True Then
            oTrkAccident.ClearData(False)
            oTrkAccident.TrkCarBillID = lMyTrkCarBillID
            oTrkAccident.OrderBillID = CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("OrderBillID"))
            oTrkAccident.AcdEventNo = 4
            oTrkAccident.MakingDate = Now()
            oTrkAccident.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oTrkAccident.AcdDescription = "运输"
            ' The analysis text names the cargo, then appends the UnNo and CargoItemCodeNo values
            ' only when they are non-empty. When the returned count is positive, it also lists the
            ' returned count, weight and volume.
            oTrkAccident.AcdAnalysis = "货物 (" & objCargoItem.TrkCargoName & ") 退包 "
            If objCargoItem.UnNo.Length > 0 Then
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & "厂商 (" & objCargoItem.UnNo & ") "
            End If
            If objCargoItem.CargoItemCodeNo.Length > 0 Then
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & "车皮号 (" & objCargoItem.CargoItemCodeNo & ") "
            End If
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) > 0 Then
                oTrkAccident.AcdDescription = oTrkAccident.AcdDescription & "退包"
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & " 退包件数：" & CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) & ""
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & " 退包重量：" & CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallWT")) & ""
                oTrkAccident.AcdAnalysis = oTrkAccident.AcdAnalysis & " 退包体积：" & CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallVol")) & ""
            End If
            oTrkAccident.AcdDescription = oTrkAccident.AcdDescription & "登记"
            ' A negative damaged count, damaged weight or returned count in the row returns before
            ' SaveToDB, so the accident object is filled but never stored.
            If CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadQty")) < 0 Or CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemBadWT")) < 0 Or CtlGridEdit1.CellData(i, CtlGridEdit1.CvtColNameToIdx("TransItemSmallQty")) < 0 Then
                Return
            End If
            oTrkAccident.SaveToDB()
        End If
    End Sub

    ''' <summary>
    ''' Writes one access-log entry stamped with the current time and the person number the service
    ''' returns for parameter 101. The service is passed in as a parameter that shadows the page's
    ''' own G_objService inside this method.
    ''' </summary>
    Public Sub log(G_objService As AWSysBase.SysServer, strOperateNote As String, lTrkCarBillID As Integer, lOrderBillID As Integer)
        Dim oSysAccLog As New Tatium.AWSysPrevlige.SysAccLog
        oSysAccLog.SetService(G_objService)
        oSysAccLog.OperateDate = Now()
        oSysAccLog.OperatePersonNo = G_objService.LG_GetParaStr(101)
        oSysAccLog.OperateNote = strOperateNote
        oSysAccLog.TrkCarBillID = lTrkCarBillID
        oSysAccLog.OrderBillID = lOrderBillID
        oSysAccLog.SaveToDB()
    End Sub


End Class
