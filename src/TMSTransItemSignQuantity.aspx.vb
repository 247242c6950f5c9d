Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.OleDb
Imports AWSvcMain
Imports AWSysBase
Imports Tatium.AWTruckMain
Imports Fennoza.AWTruckMain

''' <summary>
''' Page code behind a form that lists the transport items of one car bill in an editable grid,
''' checks the signed weights entered there against cargo-item and order totals, and then records
''' the signed quantities. On a bill that is not yet signed it also moves the bill and its orders to
''' status 200.
''' </summary>
Public Class TMSTransItemSignQuantity
    Inherits AWWebSvrCtl.SysPageBase


    ''' <summary>
    ''' Read from the "TrkCarBillID" request value on every request, postbacks included, so the save
    ''' handlers work on the same car bill the grid was built from. SaveToDB does nothing while it
    ''' is 0.
    ''' </summary>
    Dim lMyTrkCarBillID As Integer = 0
    Dim lMyOrderBillID As Integer = 0
    ''' <summary>
    ''' Read from the "SiteType" request value on every request. It is only used when the grid is
    ''' first filled: the value 11 replaces every row's LocDestNo.
    ''' </summary>
    Dim lMySiteType As Integer = 0

    ''' <summary>
    ''' Both helpers get their service object in Page_Load on every request. The save methods build
    ''' their own local TrkTransItem and TrkCarBill instances instead of using these fields.
    ''' </summary>
    Dim oTrkStock As New TrkStock
    Dim oTrkTransItem As New TrkTransItem

    ''' <summary>
    ''' Every early stop in the save path sets this to 1 along with a message in m_strErrorMsg. The
    ''' already-signed path through MakeSign sets it too. A full first-time sign that completes
    ''' leaves it at 0.
    ''' </summary>
    Public lok As Integer = 0
    Public strTitle As String = ""

    Private strTransBillID As String

    ''' <summary>
    ''' Fields are rebuilt on each request, so the service wiring and query-string reads run every
    ''' time. The grid is only filled from the database on the first GET. On postbacks it keeps the
    ''' values the user edited, and the save handlers read those values back.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        oTrkStock.SetService(G_objService)                  '服务器操作接口
        oTrkTransItem.SetService(G_objService)              '服务器操作接口


        lMyTrkCarBillID = G_objService.SB_MyVal(Request("TrkCarBillID"))
        lMySiteType = G_objService.SB_MyVal(Request("SiteType"))
        Dim strSQL As String = ""
        Dim dtSrc As DataTable = Nothing
        ' On a postback this block is skipped so user edits in the grid are not overwritten by
        ' stored values.
        If Not IsPostBack Then
            ' Defaults to the current time. SaveToDB later writes this value as the car bill's
            ' arrival date, uses it in the notification, and uses it as the node-9 date.
            dtOrderNode9Date.Value = Now()

            ' Returns one row per transport item on any transport bill of this car bill, along
            ' with its cargo item, order codes, customer code and object name. Sign columns are
            ' wrapped in IsNull(…,0), so items never signed show 0 rather than blank. Because
            ' every join is inner, an item missing any joined record is not listed.
            strSQL = ""
            strSQL &= vbCrLf & "Select "
            strSQL &= vbCrLf & "	TrkTransItem.TrkTransItemID,"
            strSQL &= vbCrLf & "	TrkTransBill.TrkTransBillID,"
            strSQL &= vbCrLf & "	SvcOrderBill.OrderBillID,"
            strSQL &= vbCrLf & "	TrkTransItem.TrkCargoItemID,"
            strSQL &= vbCrLf & "	SvcOrderBill.OrderBillCode,"
            strSQL &= vbCrLf & "	SvcOrderBill.SubOrderBillCode,"
            strSQL &= vbCrLf & "	SvcOrderCustomer.CustomerCode,"
            strSQL &= vbCrLf & "	MTObject.ObjectNameC,"
            strSQL &= vbCrLf & "	IsNull(TrkTransItem.TransItemQty,0) As TransItemQty,"
            strSQL &= vbCrLf & "	IsNull(TrkTransItem.TransItemVol,0) As TransItemVol,"
            strSQL &= vbCrLf & "	IsNull(TrkTransItem.TransItemWT,0) As TransItemWT,"
            strSQL &= vbCrLf & "	IsNull(TrkTransItem.TransItemSignQty,0) As TransItemSignQty,"
            strSQL &= vbCrLf & "	IsNull(TrkTransItem.TransItemSignWT,0) As TransItemSignWT,"
            strSQL &= vbCrLf & "	IsNull(TrkTransItem.TransItemSignVol,0) As TransItemSignVol,"
            strSQL &= vbCrLf & "	TrkCarBill.LocDestNo"
            strSQL &= vbCrLf & "	,TrkCargoItem.CargoItemPerWT"
            strSQL &= vbCrLf & "From"
            strSQL &= vbCrLf & "	TrkCarBill Inner Join TrkTransBill On TrkCarBill.TrkCarBillID = TrkTransBill.TrkCarBillID"
            strSQL &= vbCrLf & "	Inner Join TrkTransItem On TrkTransBill.TrkTransBillID = TrkTransItem.TrkTransBillID"
            strSQL &= vbCrLf & "	inner join TrkCargoItem On TrkTransItem.TrkCargoItemID =TrkCargoItem.TrkCargoItemID"
            strSQL &= vbCrLf & "	Inner Join SvcOrderBill On TrkTransBill.OrderBillID = SvcOrderBill.OrderBillID"
            strSQL &= vbCrLf & "	Inner Join SvcOrderCustomer On SvcOrderBill.OrderCustomerID = SvcOrderCustomer.OrderCustomerID"
            strSQL &= vbCrLf & "	Inner Join MTObject On SvcOrderCustomer.CustomerNo = MTObject.ObjectNo"
            strSQL &= vbCrLf & "Where "
            strSQL &= vbCrLf & "	TrkCarBill.TrkCarBillID = " & lMyTrkCarBillID


            dtSrc = G_objService.DB_ExecSelectSQLTable(strSQL, False)                      '执行SQL语句，返回表对象
            ' The grid is cleared first so that grid row i lines up with dtSrc row i in the loop
            ' below.
            Me.CtlGridEdit1.ClearGridCtl(0)
            If dtSrc.Rows.Count > 0 Then
                For i As Integer = 0 To dtSrc.Rows.Count - 1
                    Me.CtlGridEdit1.AddRow()
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TrkTransItemID")) = G_objService.SB_MyVal(dtSrc.Rows(i).Item("TrkTransItemID"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("OrderBillID")) = G_objService.SB_MyTrim(dtSrc.Rows(i).Item("OrderBillID"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID")) = G_objService.SB_MyTrim(dtSrc.Rows(i).Item("TrkCargoItemID"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("OrderBillCode")) = G_objService.SB_MyTrim(dtSrc.Rows(i).Item("OrderBillCode"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("SubOrderBillCode")) = G_objService.SB_MyTrim(dtSrc.Rows(i).Item("SubOrderBillCode"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("CustomerCode")) = G_objService.SB_MyTrim(dtSrc.Rows(i).Item("CustomerCode"))
                    ' The grid column named CustomerNo is filled with ObjectNameC from MTObject,
                    ' not with the customer number itself.
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("CustomerNo")) = G_objService.SB_MyTrim(dtSrc.Rows(i).Item("ObjectNameC"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemQty")) = G_objService.SB_MyVal(dtSrc.Rows(i).Item("TransItemQty"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemWT")) = G_objService.SB_MyVal(dtSrc.Rows(i).Item("TransItemWT"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemVol")) = G_objService.SB_MyVal(dtSrc.Rows(i).Item("TransItemVol"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignQty")) = G_objService.SB_MyVal(dtSrc.Rows(i).Item("TransItemSignQty"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignWT")) = G_objService.SB_MyVal(dtSrc.Rows(i).Item("TransItemSignWT"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignVol")) = G_objService.SB_MyVal(dtSrc.Rows(i).Item("TransItemSignVol"))
                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("LocDestNo")) = G_objService.SB_MyTrim(dtSrc.Rows(i).Item("LocDestNo"))

                    Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = G_objService.SB_MyVal(dtSrc.Rows(i).Item("CargoItemPerWT"))
                    ' For site type 11 the queried LocDestNo is discarded and "0002" is written in
                    ' its place.
                    If lMySiteType = 11 Then
                        Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("LocDestNo")) = "0002"
                    End If

                Next
            End If

        End If
        ' Builds a client attribute of the form "onkeyup|OnGridTotalBadQty(%ROW%,a,b)", where a
        ' and b are the column indexes of TransItemSignWT and CargoItemPerWT. For example, with
        ' indexes 12 and 15 the script is "OnGridTotalBadQty(%ROW%,12,15)". %ROW% is left as
        ' written for the grid control.
        Dim strScript As String = "onkeyup|OnGridTotalBadQty(%ROW%," & Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignWT") & _
                    "," & Me.CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT") & ")"
        ' The same handler is attached to both columns, so a key press in either the signed weight
        ' or the per-unit weight fires it.
        Me.CtlGridEdit1.ColAttScript(Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignWT")) = strScript
        Me.CtlGridEdit1.ColAttScript(Me.CtlGridEdit1.CvtColNameToIdx("CargoItemPerWT")) = strScript
        ' Button caption and tooltip come from field-caption records 7004008 and 7004009, looked
        ' up on every request.
        BtnSave.Value = Me.G_objService.DB_GetFieldCaption(7004008)                  '按钮，保存数据
        BtnSave.Attributes("title") = Me.G_objService.DB_GetFieldCaption(7004009)     '按钮，保存数据


    End Sub
    ''' <summary>
    ''' Validates every grid row in order before anything is written. The first row that fails sets
    ''' a message with its 1-based row number, sets lok to 1 and returns, so nothing is saved.
    ''' SaveToDB runs only when all rows pass.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
  Handles BtnSave.ServerClick                                                               '保存数据
        Dim oTrkCargoItem As New TrkCargoItem
        oTrkCargoItem.SetService(G_objService)  '服务器操作接口

        Dim strSQL As String = ""
        Dim dtSrc As DataTable = Nothing

        ' These three are declared outside the loop, but the aggregate query below has no GROUP
        ' BY. It therefore yields one row each time, and the values are overwritten for every grid
        ' row.
        Dim decCargoItemSignWT As Decimal = 0
        Dim decTransItemSmallWT As Decimal = 0
        Dim decTransItemBadWT As Decimal = 0
        For i As Integer = 0 To Me.CtlGridEdit1.Rows - 1

            ' Sums signed, small and bad weight over the other transport items that share this
            ' row's cargo item. The row's own item is excluded so its edited grid value stands in
            ' for its stored one instead of being counted twice.
            strSQL = ""
            strSQL &= vbCrLf & "Select "
            strSQL &= vbCrLf & "	ISNULL(SUM(TransItemSignWT),0) As 'TransItemSignWT'"
            strSQL &= vbCrLf & "	,ISNULL(SUM(TransItemSmallWT),0) As 'TransItemSmallWT'"
            strSQL &= vbCrLf & "	,ISNULL(SUM(TransItemBadWT) ,0) As 'TransItemBadWT'"
            strSQL &= vbCrLf & "From "
            strSQL &= vbCrLf & "	TrkTransItem  "
            strSQL &= vbCrLf & "Where "
            strSQL &= vbCrLf & "	TrkCargoItemID=" & G_objService.SB_MyVal(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID")))
            strSQL &= vbCrLf & "	And TrkTransItemID<>" & G_objService.SB_MyVal(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TrkTransItemID")))

            dtSrc = G_objService.DB_ExecSelectSQLTable(strSQL, False)                      '执行SQL语句，返回表对象
            If dtSrc.Rows.Count > 0 Then
                decCargoItemSignWT = G_objService.SB_MyVal(dtSrc.Rows(0).Item("TransItemSignWT"))
                decTransItemSmallWT = G_objService.SB_MyVal(dtSrc.Rows(0).Item("TransItemSmallWT"))
                decTransItemBadWT = G_objService.SB_MyVal(dtSrc.Rows(0).Item("TransItemBadWT"))

                ' The cargo-item limit is only checked when the cargo item loads. If it does not
                ' load, the row goes straight to the order-level check.
                If oTrkCargoItem.LoadFromDB(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID"))) = True Then
                    ' Rejects the row when others' signed weight, plus this row's signed weight,
                    ' minus others' small and bad weight, exceeds the cargo item's weight.
                    ' Example: CargoItemWT 10, others signed 6, small 1, bad 0. Entering 5 gives
                    ' 6+5−1−0 = 10, which passes. Entering 5.5 gives 10.5, which fails.
                    If decCargoItemSignWT + Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignWT")) - decTransItemSmallWT - decTransItemBadWT > oTrkCargoItem.CargoItemWT Then
                        Me.m_strErrorMsg = " 第 " & i + 1 & "行，签收吨数已超出，请核实数据。"
                        Me.lok = 1
                        Exit Sub
                    End If
                End If
            End If

            ' The car bill is reloaded for each row. The order-level check below applies only
            ' while its status is below 200. Bills at 200 or above skip it and are handled by
            ' MakeSign in SaveToDB.
            Dim oTrkCarBill As New TrkCarBill
            oTrkCarBill.SetService(G_objService)  '服务器操作接口
            Dim oTrkTransItem As New TrkTransItem
            oTrkTransItem.SetService(G_objService)  '服务器操作接口
            If oTrkCarBill.LoadFromDB(lMyTrkCarBillID) = True Then
                If oTrkCarBill.CarBillStatus < 200 Then

                    Dim lMyOrderCargoItem As Decimal = 0
                    Dim lMyCargoItemWT As Decimal = 0
                    Dim lMyCargoItemVol As Decimal = 0
                    Dim lMyCargoItemSignQty As Decimal = 0
                    Dim lMyCargoItemSignWT As Decimal = 0
                    Dim lMyCargoItemSignVol As Decimal = 0


                    ' Totals all cargo items of the row's order. Only the weight total and the
                    ' already-signed weight total feed the check below. The signed total is read
                    ' as stored before this save.
                    strSQL = ""
                    strSQL &= vbCrLf & "Select"
                    strSQL &= vbCrLf & "	ISNULL(SUM(TrkCargoItem.CargoItemQty),0) As 'CargoItemQty',"
                    strSQL &= vbCrLf & "	ISNULL(SUM(TrkCargoItem.CargoItemWT),0) As 'CargoItemWT',"
                    strSQL &= vbCrLf & "	ISNULL(SUM(TrkCargoItem.CargoItemVol),0) As 'CargoItemVol',"
                    strSQL &= vbCrLf & "	ISNULL(SUM(TrkCargoItem.CargoItemSignQty),0) As 'CargoItemSignQty',"
                    strSQL &= vbCrLf & "	ISNULL(SUM(TrkCargoItem.CargoItemSignWT),0) As 'CargoItemSignWT',"
                    strSQL &= vbCrLf & "	ISNULL(SUM(TrkCargoItem.CargoItemSignVol),0) As 'CargoItemSignVol' "
                    strSQL &= vbCrLf & "From "
                    strSQL &= vbCrLf & "	TrkCargoItem "
                    strSQL &= vbCrLf & "Where "
                    strSQL &= vbCrLf & "	TrkCargoItem.OrderBillID= " & G_objService.SB_MyVal(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("OrderBillID")))

                    dtSrc = G_objService.DB_ExecSelectSQLTable(strSQL, False)                      '执行SQL语句，返回表对象
                    If dtSrc.Rows.Count > 0 Then
                        lMyOrderCargoItem = G_objService.SB_MyVal(dtSrc.Rows(0).Item("CargoItemQty"))
                        lMyCargoItemWT = G_objService.SB_MyVal(dtSrc.Rows(0).Item("CargoItemWT"))
                        lMyCargoItemVol = G_objService.SB_MyVal(dtSrc.Rows(0).Item("CargoItemVol"))
                        lMyCargoItemSignQty = G_objService.SB_MyVal(dtSrc.Rows(0).Item("CargoItemSignQty"))
                        lMyCargoItemSignWT = G_objService.SB_MyVal(dtSrc.Rows(0).Item("CargoItemSignWT"))
                        lMyCargoItemSignVol = G_objService.SB_MyVal(dtSrc.Rows(0).Item("CargoItemSignVol"))

                        Dim lMyTrkTransItemQty As Decimal = 0
                        Dim lMyTrkTransItemWT As Decimal = 0
                        Dim lMyTrkTransItemVol As Decimal = 0

                        ' When both signed weight and signed quantity are 0, the row is treated as
                        ' fully signed and its planned quantity, weight and volume are checked.
                        ' Otherwise the entered sign values are checked. Example: sign WT 0, sign
                        ' qty 0, planned qty 20 and WT 8 means qty 20 and WT 8 are tested.
                        If Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignWT")) = 0 And _
                           Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignQty")) = 0 Then
                            lMyTrkTransItemQty = Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemQty"))
                            lMyTrkTransItemWT = Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemWT"))
                            lMyTrkTransItemVol = Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemVol"))
                        Else
                            lMyTrkTransItemQty = Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignQty"))
                            lMyTrkTransItemWT = Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignWT"))
                            lMyTrkTransItemVol = Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignVol"))
                        End If
                        ' Quantity and weight must both be positive. Sign qty 5 with sign WT 0
                        ' takes the sign values (not both zero), and WT 0 then fails with the
                        ' second message. If both are positive, the order fails when its total
                        ' weight is less than its already-signed weight plus this row's weight.
                        If lMyTrkTransItemQty > 0 And lMyTrkTransItemWT > 0 Then
                            '增加明细件数校验
                            If lMyCargoItemWT < lMyCargoItemSignWT + lMyTrkTransItemWT Then
                                Me.m_strErrorMsg = " 第 " & i + 1 & "行，订单签收吨数错误，请核实数据。"
                                Me.lok = 1
                                Exit Sub
                            End If
                        Else
                            Me.m_strErrorMsg = " 第 " & i + 1 & "行，签收吨数错误，请核实数据。"
                            Me.lok = 1
                            Exit Sub
                        End If

                    End If
                End If
            End If

        Next

        ' Reached only after every grid row has passed the checks above.
        SaveToDB()
    End Sub

    ''' <summary>
    ''' Branches on the car bill's status. At 200 or above, only the item sign values are
    ''' re-recorded through MakeSign. Status 100 and 80 go through first-time signing. Any other
    ''' status is rejected. First-time signing also requires an SvcOrderPic record, then writes each
    ''' item and advances the car bill and its orders.
    ''' </summary>
    Private Sub SaveToDB()
        If lMyTrkCarBillID > 0 Then
            Dim oTrkCarBill As New TrkCarBill
            oTrkCarBill.SetService(G_objService)  '服务器操作接口
            Dim oTrkTransItem As New TrkTransItem
            oTrkTransItem.SetService(G_objService)  '服务器操作接口
            If oTrkCarBill.LoadFromDB(lMyTrkCarBillID) = True Then
                ' An already-signed bill only has its item figures re-recorded. Its status, dates
                ' and order records are left unchanged.
                If oTrkCarBill.CarBillStatus >= 200 Then
                    MakeSign(lMyTrkCarBillID)
                    ' The success text is used only if MakeSign left no error, so a MakeSign
                    ' failure message takes precedence. lok is 1 in both cases.
                    If Me.m_strErrorMsg.Length = 0 Then Me.m_strErrorMsg = "修改签收件数成功！"
                    Me.lok = 1
                    Exit Sub
                ElseIf oTrkCarBill.CarBillStatus <> 100 And oTrkCarBill.CarBillStatus <> 80 Then
                    Me.m_strErrorMsg = "未上传签收单，不能修改为签收"
                    Me.lok = 1
                    Exit Sub
                End If
                Dim strSql As String = ""
                Dim dtSrc As DataTable = Nothing
                strSql = ""
                ' First-time signing needs at least one SvcOrderPic row with PicDocumentNo '013'
                ' for this car bill. With none, the method stops before any item is written.
                strSql = strSql & vbCrLf & "Select OrderPicID From SvcOrderPic Where PicDocumentNo='013' And  TrkCarBillID=" & lMyTrkCarBillID
                dtSrc = G_objService.DB_ExecSelectSQLTable(strSql, False)                      '执行SQL语句，返回表对象
                If dtSrc.Rows.Count = 0 Then
                    Me.m_strErrorMsg = "运单未上传附加信息，不允许签收！"
                    Me.lok = 1
                    Exit Sub
                End If

                Dim i As Integer

                Dim oFinFee As New Fennoza.AWFinMain.FinFee
                oFinFee.SetService(G_objService)
                Dim lMyOrderBillID As Integer = 0
                Dim lMyOrderCargoItem As Integer = 0
                Dim lMyTrkTransItemID As Integer = 0

                Dim decTrkTransItemQty As Decimal
                Dim decTrkTransItemVol As Decimal
                Dim decTrkTransItemWT As Decimal
                Dim decTrkTransItemSignQty As Decimal
                Dim decTrkTransItemSignWT As Decimal
                Dim decTrkTransItemSignVol As Decimal
                ' Each grid row is written in turn. A row whose transport item fails to load is
                ' skipped without a message.
                For i = 0 To CtlGridEdit1.Rows - 1
                    lMyTrkTransItemID = Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TrkTransItemID"))
                    lMyOrderCargoItem = Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID"))

                    decTrkTransItemQty = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemQty"))
                    decTrkTransItemVol = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemVol"))
                    decTrkTransItemWT = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemWT"))

                    decTrkTransItemSignQty = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignQty"))
                    decTrkTransItemSignWT = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignWT"))
                    decTrkTransItemSignVol = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignVol"))

                    If oTrkTransItem.LoadFromDB(lMyTrkTransItemID) = True Then
                        ' A signed weight of 0 or less means "sign everything that arrived".
                        ' Weight, quantity and volume are each recomputed as stored amount minus
                        ' bad minus small, replacing the entered quantity and volume too. Example:
                        ' WT 10, bad 1, small 0.5 gives 8.5.
                        If decTrkTransItemSignWT <= 0 Then
                            decTrkTransItemSignWT = oTrkTransItem.TransItemWT - oTrkTransItem.TransItemBadWT - oTrkTransItem.TransItemSmallWT
                            decTrkTransItemSignQty = oTrkTransItem.TransItemQty - oTrkTransItem.TransItemBadQty - oTrkTransItem.TransItemSmallQty
                            decTrkTransItemSignVol = oTrkTransItem.TransItemVol - oTrkTransItem.TransItemBadVol - oTrkTransItem.TransItemSmallVol
                        End If

                        oTrkTransItem.TransItemSignQty = decTrkTransItemSignQty
                        oTrkTransItem.TransItemSignWT = decTrkTransItemSignWT
                        oTrkTransItem.TransItemSignVol = decTrkTransItemSignVol
                        ' A failed item save stops the loop. Rows already written stay saved, and
                        ' the car bill status is not advanced.
                        If oTrkTransItem.SaveToDB = True Then
                            ' Stamps the cargo item's sign date with the database server's time. A
                            ' failure here only records the message. The loop and the status
                            ' update still proceed, and lok is not set.
                            If G_objService.DB_ExecUpdateSQL("Update TrkCargoItem Set CargoItemSignDate=GETDATE() Where TrkCargoItemID=" & lMyOrderCargoItem, False) = False Then
                                Me.m_strErrorMsg = "运单签收数量登记错误!"
                            End If
                        Else
                            Me.m_strErrorMsg = "运单签收数量登记错误!"
                            Me.lok = 1
                            Exit Sub
                        End If

                    End If
                Next

                Dim oTrkCarBill_Status As New TrkCarBill_Status
                oTrkCarBill_Status.SetService(G_objService)

                Dim oSvcOrderNode As New Tatium.AWTruckMain.SvcOrderNode
                oSvcOrderNode.SetService(G_objService)

                '声明一个外部类
                Dim oTrkOrderBill As New TrkOrderBill
                oTrkOrderBill.SetService(G_objService)  '服务器操作接口

                ' Marks the car bill status 200 and sets CarActArrDate from the date control.
                ' Everything after this runs only if this update succeeds.
                strSql = "Update TrkCarBill Set CarBillStatus=200" & " , " & "CarActArrDate='" & dtOrderNode9Date.Value & "'" & " Where TrkCarBillID=" & lMyTrkCarBillID                        '订单节点
                If G_objService.DB_ExecUpdateSQL(strSql, False) = True Then
                    Dim oTrkCarBill_Status1 As New TrkCarBill_Status
                    oTrkCarBill_Status1.SetService(G_objService)
                    ' Sends notification type 4 for the car bill, with the chosen date formatted
                    ' as "yyyy-MM-dd HH:mm:ss".
                    oTrkCarBill_Status1.PushCarBillnotification(lMyTrkCarBillID, 4, dtOrderNode9Date.Value.ToString("yyyy-MM-dd HH:mm:ss"))

                    oSvcOrderNode.MakeEachSave(-1, lMyTrkCarBillID, 9, dtOrderNode9Date.Value, "")

                    '按单处理，订单已完成，修改订单主单状态
                    strSql = ""
                    ' Returns one row per distinct order carried by this car bill, grouped with
                    ' the bill's CarBillSignWT. Only OrderBillID is used from the result.
                    strSql = strSql & vbCrLf & "Select"
                    strSql = strSql & vbCrLf & "	 TrkTransBill.OrderBillID"
                    strSql = strSql & vbCrLf & "	 ,SUM(TransBillSignWT) As 'UnitWT'"
                    strSql = strSql & vbCrLf & "	 ,TrkCarBill.CarBillSignWT"
                    strSql = strSql & vbCrLf & "From"
                    strSql = strSql & vbCrLf & "	TrkTransBill Inner Join TrkCarBill On TrkTransBill.TrkCarBillID = TrkCarBill.TrkCarBillID"
                    strSql = strSql & vbCrLf & "Where "
                    strSql = strSql & vbCrLf & "	TrkTransBill.TrkCarBillID=" & lMyTrkCarBillID
                    strSql = strSql & vbCrLf & "Group By "
                    strSql = strSql & vbCrLf & "	 TrkTransBill.OrderBillID,TrkCarBill.CarBillSignWT"

                    dtSrc = G_objService.DB_ExecSelectSQLTable(strSql, False)                      '执行SQL语句，返回表对象
                    If dtSrc.Rows.Count > 0 Then
                        For i = 0 To dtSrc.Rows.Count - 1
                            ' Sets each order's status to 200. The update result is not checked,
                            ' so a failed update does not stop the remaining orders.
                            strSql = "Update SvcOrderBill Set StatusOrderBillType=200" & " Where OrderBillID=" & G_objService.SB_MyVal(dtSrc.Rows(i).Item("OrderBillID"))                        '订单节点
                            G_objService.DB_ExecUpdateSQL(strSql, False)
                            oSvcOrderNode.MakeEachSave(G_objService.SB_MyVal(dtSrc.Rows(i).Item("OrderBillID")), -1, 9, dtOrderNode9Date.Value, "")

                            ' Recomputes the order's totals after its status and node have been
                            ' written.
                            oTrkOrderBill.MakeTotal(G_objService.SB_MyVal(dtSrc.Rows(i).Item("OrderBillID")))
                        Next
                    End If
                End If


            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-records sign quantities for an already-signed bill using the same derivation as SaveToDB.
    ''' It changes no statuses and writes no sign date. The parameter shadows the field of the same
    ''' name, and SaveToDB passes that field's value.
    ''' </summary>
    Private Sub MakeSign(ByVal lMyTrkCarBillID As Integer)

        Dim oTrkTransItem As New TrkTransItem
        oTrkTransItem.SetService(G_objService)  '服务器操作接口
        Dim oTrkOrderBill As New TrkOrderBill
        oTrkOrderBill.SetService(G_objService)  '服务器操作接口

        Dim i As Integer

        Dim lMyOrderBillID As Integer = 0
        Dim lMyOrderCargoItem As Integer = 0
        Dim lMyTrkTransItemID As Integer = 0

        Dim decTrkTransItemQty As Decimal
        Dim decTrkTransItemVol As Decimal
        Dim decTrkTransItemWT As Decimal
        Dim decTrkTransItemSignQty As Decimal
        Dim decTrkTransItemSignWT As Decimal
        Dim decTrkTransItemSignVol As Decimal

        For i = 0 To CtlGridEdit1.Rows - 1
            lMyTrkTransItemID = Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TrkTransItemID"))
            lMyOrderCargoItem = Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TrkCargoItemID"))

            decTrkTransItemQty = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemQty"))
            decTrkTransItemVol = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemVol"))
            decTrkTransItemWT = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemWT"))

            decTrkTransItemSignQty = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignQty"))
            decTrkTransItemSignWT = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignWT"))
            decTrkTransItemSignVol = CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("TransItemSignVol"))

            ' Rows whose transport item fails to load are skipped, as in SaveToDB.
            If oTrkTransItem.LoadFromDB(lMyTrkTransItemID) = True Then
                ' Same fallback as SaveToDB: a non-positive signed weight is replaced by stored
                ' minus bad minus small, for weight, quantity and volume alike.
                If decTrkTransItemSignWT <= 0 Then
                    decTrkTransItemSignWT = oTrkTransItem.TransItemWT - oTrkTransItem.TransItemBadWT - oTrkTransItem.TransItemSmallWT
                    decTrkTransItemSignQty = oTrkTransItem.TransItemQty - oTrkTransItem.TransItemBadQty - oTrkTransItem.TransItemSmallQty
                    decTrkTransItemSignVol = oTrkTransItem.TransItemVol - oTrkTransItem.TransItemBadVol - oTrkTransItem.TransItemSmallVol
                End If
                oTrkTransItem.TransItemSignQty = decTrkTransItemSignQty
                oTrkTransItem.TransItemSignWT = decTrkTransItemSignWT
                oTrkTransItem.TransItemSignVol = decTrkTransItemSignVol
                If oTrkTransItem.SaveToDB = True Then
                    ' Totals are recomputed per grid row, so an order that appears on several rows
                    ' is totaled once for each of them.
                    oTrkOrderBill.MakeTotal(Me.CtlGridEdit1.CellData(i, Me.CtlGridEdit1.CvtColNameToIdx("OrderBillID")))
                Else
                    ' The error is kept but the loop continues. Later successful rows do not clear
                    ' it, so SaveToDB reports this message instead of its success text.
                    Me.m_strErrorMsg = "运单签收数量登记错误!"
                End If

            End If
        Next

    End Sub

End Class
