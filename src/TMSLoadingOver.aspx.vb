' Moves one or more car bills, passed as a comma-separated TrkCarBillID request value, through a
' transport workflow chosen by the NodeType request value. Page_Load reads both values, picks the
' title, seeds the date and sets the button captions. The save button then dispatches to one of
' five handlers. Each handler walks the ids and checks the stored CarBillStatus: 5 before loading,
' 30 before departure, 80 or 100 before signing, and at least 200 before completion. It then
' updates TrkCarBill and the linked SvcOrderBill rows with direct SQL, records nodes through the
' shared SvcOrderNode object, and pushes a mobile notification. The date chosen in
' dtOrderNode3Date is stamped into every node and update, and results come back through
' m_strErrorMsg and lok.
Option Explicit On
Imports System.Web.UI
Imports Tatium.AWTruckMain
Public Class TMSLoadingOver
    Inherits AWWebSvrCtl.SysPageBase
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents dtOrderNode3Date As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Shared by all handlers and reused for every id in a loop. Page_Load runs before the button's
    ''' ServerClick event, so SetService has already been called on this object and on oTrkCarBill
    ''' by the time a handler uses them.
    ''' </summary>
    Private oOBLNode As New SvcOrderNode
    Private oTrkCarBill As New TrkCarBill
    ''' <summary>
    ''' Stays 0 on a plain page load because fields are rebuilt on each request. Handlers set it to
    ''' 1 once they have processed the list or stopped on an error.
    ''' </summary>
    Public lok As Integer = 0
    ''' <summary>
    ''' Only values 1 to 5 select a title and a handler. Any other value leaves the title empty, and
    ''' the save button then does nothing.
    ''' </summary>
    Private lMyNodeType As Integer = 0
    Public strMyTitle As String = ""
    ''' <summary>
    ''' A comma-separated list of car bill ids. Handlers read it item by item, so one click can act
    ''' on several bills.
    ''' </summary>
    Private strMyTrkCarBillID As String = ""
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        oOBLNode.SetService(G_objService)
        oTrkCarBill.SetService(G_objService)
        ' These values are read again on every request, postbacks included, so the click handler
        ' sees the same step and ids the page was opened with.
        lMyNodeType = G_objService.SB_MyVal(Request.Item("NodeType"))
        strMyTrkCarBillID = G_objService.SB_MyTrim(Request.Item("TrkCarBillID"))

        Select Case lMyNodeType
            Case 1 '1到库装车
                strMyTitle = "到库装车"
            Case 2 '2发车
                strMyTitle = "发车"
            Case 3 '签收
                strMyTitle = "签收"
            Case 4 '4完成
                strMyTitle = "完成"
            Case 5 '5修改车皮到站时间
                strMyTitle = "修改车皮到站时间"
        End Select

        ' Seeding only on the first load keeps the date the user picked when the page posts back
        ' to save.
        If Not IsPostBack Then
            dtOrderNode3Date.Value = Now
        End If

        ' Both captions are looked up by numeric caption id on each request rather than kept in
        ' view state.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    ''' <summary>
    ''' Dispatches on the step read in Page_Load. The case values match the titles set there, so the
    ''' title shown and the action run always agree.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        '1到库装车
        '2发车
        '3签收
        '4完成
        Select Case lMyNodeType
            Case 1 '车皮到库
                MakeLoading()
            Case 2 '发车
                MakeDeparture()
            Case 3 '签收
                MakeSign()
            Case 4 '运输完成
                MakeCarry()
            Case 5 '修改车皮到站时间
                MakeUpArriDate()

        End Select

    End Sub

    '车皮到库
    Private Sub MakeLoading()
        ' Loading step. For each bill in status 5, it saves node 3 on the car bill, sets status
        ' 30, saves node 3 on every order bill linked through TrkTransBill, and pushes
        ' notification type 1.
        Dim strSQL As String = ""
        Dim tblOrder As DataTable = Nothing
        Dim lCount As Integer

        '装车
        '更新装车状态，车辆实际到库装车日期

        lCount = G_objService.SB_SeperateGetCount(strMyTrkCarBillID, ",")
        For i = 1 To lCount
            ' Items are fetched by 1-based position. For example, "12,15" gives a count of 2 and
            ' items 12 and 15. An id of 0 or less is reported as order not found.
            Dim lOrderID As Integer = G_objService.SB_SeperateGetItem(strMyTrkCarBillID, i, ",")
            If lOrderID > 0 Then
                If oTrkCarBill.LoadFromDB(lOrderID) Then
                    If oTrkCarBill.CarBillStatus <> 5 Then
                        m_strErrorMsg = "状态不为调度受理无法保存"
                    Else
                        '更新该运单状态为实际到库
                        Dim selectNodeSQL As String = "select OrderNodeID from SvcOrderNode where TrkCarBillID=" & lOrderID
                        ' The bill's first SvcOrderNode row is loaded into the shared node object
                        ' before node 3 is saved against the car bill.
                        Dim lOrderNodeTable = G_objService.DB_ExecSelectSQLTable(selectNodeSQL)
                        If lOrderNodeTable.Rows.Count > 0 Then
                            oOBLNode.LoadFromDB(lOrderNodeTable.Rows(0)("OrderNodeID"))
                        End If
                        ' The car bill is passed as the second argument, with -1 in the order-bill
                        ' position. Status 30 is written only if this save returns True.
                        If oOBLNode.MakeEachSave(-1, oTrkCarBill.TrkCarBillID, 3, dtOrderNode3Date.Value) Then
                            '更新到库变更装车状态30车辆已经装车
                            Dim str As String = "Update TrkCarBill Set CarBillStatus=30" & _
                                                " Where TrkCarBillID =" & lOrderID
                            ' Order-bill nodes and the push message depend on the status update
                            ' succeeding, so a failed update leaves the bill at 5 with no message
                            ' sent.
                            If G_objService.DB_ExecUpdateSQL(str) Then
                                strSQL = ""
                                strSQL += vbCrLf & "Select "
                                strSQL += vbCrLf & vbTab & "TrkTransBill.OrderBillID"
                                strSQL += vbCrLf & "From "
                                strSQL += vbCrLf & vbTab & "TrkTransBill"
                                strSQL += vbCrLf & "Where "
                                strSQL += vbCrLf & vbTab & "TrkTransBill.TrkCarBillID=" & lOrderID
                                tblOrder = G_objService.DB_ExecSelectSQLTable(strSQL)


                                If tblOrder.Rows.Count > 0 Then
                                    For j = 0 To tblOrder.Rows.Count - 1
                                        oOBLNode.MakeEachSave(G_objService.SB_MyVal(tblOrder.Rows(j).Item("OrderBillID")), -1, 3, dtOrderNode3Date.Value)
                                    Next
                                End If
                                '推送手机消息
                                Dim oTrkCarStatus As New TrkCarBill_Status
                                oTrkCarStatus.SetService(G_objService)
                                ' The date is sent as text in 24-hour "yyyy-MM-dd HH:mm:ss" form.
                                ' Notification type 1 is the one used for loading.
                                oTrkCarStatus.PushCarBillnotification(lOrderID, 1, dtOrderNode3Date.Value.ToString("yyyy-MM-dd HH:mm:ss"))
                                m_strErrorMsg = "装车成功！"
                                lok = 1
                            End If
                        End If
                    End If
                Else
                    m_strErrorMsg = "Save Data But Load Error!" & oTrkCarBill.ErrorMessage & "Key=" & lOrderID
                End If
            Else
                m_strErrorMsg = "找不到订单信息Key=" & lOrderID
            End If
        Next
        ' m_strErrorMsg holds only the last bill's message. For ids "7,8", with 7 in status 5 and
        ' 8 in status 30, bill 7 is loaded but the status error for 8 is what remains.
        lok = 1
    End Sub

    '发车
    Private Sub MakeDeparture()
        '更新运单状态，更新实际发车日期
        Dim oTrkTrace As New TrkTrace
        ' The trace and status helpers are created once and reused for every id in the list.
        oTrkTrace.SetService(G_objService)
        Dim oTrkStutas As New TrkCarBill_Status
        oTrkStutas.SetService(G_objService)

        Dim strSQL As String = ""
        Dim tblOrder As DataTable = Nothing

        Dim lCount As Integer
        lCount = G_objService.SB_SeperateGetCount(strMyTrkCarBillID, ",")
        For i = 1 To lCount
            Dim lOrderID As Integer = G_objService.SB_SeperateGetItem(strMyTrkCarBillID, i, ",")
            If lOrderID > 0 Then
                If oTrkCarBill.LoadFromDB(lOrderID) Then
                    ' Departure accepts only bills that the loading step has set to 30.
                    If oTrkCarBill.CarBillStatus <> 30 Then
                        m_strErrorMsg = "状态不为装车，无法保存"
                    Else
                        ' The direct update below writes 50, together with the stowage and actual
                        ' departure fields; only when it succeeds do the orders go to 50 as well.
                        Dim str As String = "Update TrkCarBill Set CarBillStatus=50" & _
                                            ",StowageFlag=1,StowageDate='" & dtOrderNode3Date.Value & "'" & _
                                            ",StowagePersonNo='" & G_objService.LG_GetParaStr(101) & "'" & _
                                            ",CarActDepartDate='" & dtOrderNode3Date.Value & "'" & _
                                            " Where TrkCarBillID =" & oTrkCarBill.TrkCarBillID
                        If G_objService.DB_ExecUpdateSQL(str) Then
                            ' Called with the car bill id and 50 once the bill itself is at 50.
                            ' Nodes 4 and 5 are then both saved with the same picked date.
                            oTrkStutas.UpDateOrderStatus(lOrderID, 50)
                            oOBLNode.MakeEachSave(-1, lOrderID, 4, dtOrderNode3Date.Value)
                            oOBLNode.MakeEachSave(-1, lOrderID, 5, dtOrderNode3Date.Value)
                            strSQL = ""
                            strSQL += vbCrLf & "Select"
                            strSQL += vbCrLf & vbTab & "TrkTransBill.OrderBillID"
                            strSQL += vbCrLf & "From"
                            strSQL += vbCrLf & vbTab & "TrkTransBill"
                            strSQL += vbCrLf & "Where"
                            strSQL += vbCrLf & vbTab & "TrkTransBill.TrkCarBillID=" & oTrkCarBill.TrkCarBillID
                            tblOrder = G_objService.DB_ExecSelectSQLTable(strSQL)
                            '更新装车汇票状态
                            If tblOrder.Rows.Count > 0 Then
                                For j = 0 To tblOrder.Rows.Count - 1
                                    ' Each linked order bill gets the same pair of nodes, 4 and 5,
                                    ' as its car bill.
                                    oOBLNode.MakeEachSave(G_objService.SB_MyVal(tblOrder.Rows(j).Item("OrderBillID")), -1, 4, dtOrderNode3Date.Value)
                                    oOBLNode.MakeEachSave(G_objService.SB_MyVal(tblOrder.Rows(j).Item("OrderBillID")), -1, 5, dtOrderNode3Date.Value)
                                Next
                            End If
                        Else
                            m_strErrorMsg = "发车失败！"
                            ' A failed update skips the trace entry and the notification for this
                            ' bill and moves on to the next id.
                            Continue For
                        End If

                        '点击发车按钮后，要自动发布一个发车节点信息
                        If oTrkCarBill.CarBillType = 1 Then
                            If oTrkCarBill.CarBillOpType = 1 Then
                                oTrkTrace.TraceAddress = "运输发车 " & dtOrderNode3Date.Value.ToString("yyyy-MM-dd HH:mm:ss") & "  " & oTrkCarBill.SubSiteNamec(oTrkCarBill.LocLoadNo)
                            Else
                                oTrkTrace.TraceAddress = "运输发车 " & dtOrderNode3Date.Value.ToString("yyyy-MM-dd HH:mm:ss") & "  " & oTrkCarBill.SubSiteNamec(oTrkCarBill.LocLoadNo)
                            End If
                        Else
                            oTrkTrace.TraceAddress = "运输发车 " & dtOrderNode3Date.Value.ToString("yyyy-MM-dd HH:mm:ss") & "  " & oTrkCarBill.SubSiteNamec(oTrkCarBill.LocLoadNo)
                        End If

                        oTrkTrace.TrkCarBillID = lOrderID
                        ' The trace is stamped with the server time, while the departure fields
                        ' above use the picked date.
                        oTrkTrace.MakingDate = Now
                        oTrkTrace.ShowDate = Now
                        oTrkTrace.CurrOBLStatus = 1
                        oTrkTrace.CurrCBLStatus = 1
                        oTrkTrace.MakingPersonNo = G_objService.LG_GetParaStr(101)
                        oTrkTrace.SaveToDB()
                        '推送手机消息
                        oTrkStutas.PushCarBillnotification(lOrderID, 2, dtOrderNode3Date.Value.ToString("yyyy-MM-dd HH:mm:ss"))
                        ' Like loading, the message reflects only the last id processed.
                        m_strErrorMsg = "发车成功！"
                        lok = 1
                    End If
                Else
                    m_strErrorMsg = "Save Data But Load Error!" & oTrkCarBill.ErrorMessage & "Key=" & lOrderID
                End If
            Else
                m_strErrorMsg = "找不到订单信息Key=" & lOrderID
            End If
        Next

        lok = 1

    End Sub

    '签收
    Private Sub MakeSign()
        ' Signing step. The whole sub stops at the first bill that is missing, already signed,
        ' lacks an upload, or has no attachment, so bills earlier in the list stay signed.
        Dim vTrkCarBill As New TrkCarBill
        vTrkCarBill.SetService(G_objService)
        Dim oTrkOrderBill As New TrkOrderBill

        oTrkOrderBill.SetService(G_objService)
        Dim lCount = G_objService.SB_SeperateGetCount(strMyTrkCarBillID, ",")
        '开始循环运单
        For i = 1 To lCount
            Dim lOrderID As Integer = G_objService.SB_SeperateGetItem(strMyTrkCarBillID, i, ",")
            If vTrkCarBill.LoadFromDB(lOrderID) Then
                ' A status of 200 (signed) or 215 (completed) counts as already signed.
                If vTrkCarBill.CarBillStatus >= 200 Then
                    m_strErrorMsg = "运单已签收！"
                    lok = 1
                    Exit Sub
                Else
                    '只有在已上传签收单时才能改为签收
                    If vTrkCarBill.CarBillStatus <> 100 And vTrkCarBill.CarBillStatus <> 80 Then
                        m_strErrorMsg = "未上传签收单，不能修改为签收"
                        lok = 1
                        Exit Sub
                    End If
                End If
            Else
                m_strErrorMsg = "KeyID错误,请选择正确的数据！"
                lok = 1
                Exit Sub
            End If
            Dim oTrkCarBillStatus As New TrkCarBill_Status
            oTrkCarBillStatus.SetService(G_objService)

            Dim strSQL As String = ""
            Dim tblOrder As DataTable = Nothing

            '获取排车车皮信息，检查是否上传附加信息，若未上传，不允许签收
            strSQL = ""
            ' At least one SvcOrderPic row must exist for the bill before it can be signed.
            strSQL += vbCrLf & "Select OrderPicID From SvcOrderPic Where TrkCarBillID=" & lOrderID
            tblOrder = G_objService.DB_ExecSelectSQLTable(strSQL)
            If tblOrder.Rows.Count = 0 Then
                m_strErrorMsg = "运单未上传附加信息，不允许签收！"
                lok = 1
                Exit Sub
            End If

            ' The car bill goes to 200 first. Order bills, nodes and fees are handled only if this
            ' update succeeds.
            strSQL = "Update TrkCarBill Set CarBillStatus=200" & _
                    " Where TrkCarBillID=" & lOrderID

            If G_objService.DB_ExecUpdateSQL(strSQL) Then


                strSQL = ""
                strSQL += vbCrLf & "Select"
                strSQL += vbCrLf & vbTab & " TrkTransBill.OrderBillID"
                ' UnitWT is the net weight per order bill. For example, transport rows of 10/1/0.5
                ' and 5/0/0 give 8.5 + 5 = 13.5, which is passed to GenerateOrderBillFee.
                strSQL += vbCrLf & vbTab & " ,SUM(TransBillWT-TansBillBadWT-TransBillSmallWT) As 'UnitWT'"
                strSQL += vbCrLf & "From"
                strSQL += vbCrLf & vbTab & "TrkTransBill "
                strSQL += vbCrLf & "Where "
                strSQL += vbCrLf & vbTab & "TrkCarBillID=" & lOrderID
                strSQL += vbCrLf & "Group By "
                strSQL += vbCrLf & vbTab & " TrkTransBill.OrderBillID"
                tblOrder = G_objService.DB_ExecSelectSQLTable(strSQL)
                If tblOrder.Rows.Count > 0 Then

                    For j = 0 To tblOrder.Rows.Count - 1
                        '更新单证状态,暂时直接修改为签收
                        strSQL = "Update SvcOrderBill Set StatusOrderBillType=200" & _
                            " Where OrderBillID=" & G_objService.SB_MyVal(tblOrder.Rows(j).Item("OrderBillID"))
                        G_objService.DB_ExecUpdateSQL(strSQL)

                        '更新运单单证节点
                        oOBLNode.MakeEachSave(G_objService.SB_MyVal(tblOrder.Rows(j).Item("OrderBillID")), -1, 9, dtOrderNode3Date.Value)
                        '生成应收费用
                        oTrkOrderBill.GenerateOrderBillFee(tblOrder.Rows(j).Item("OrderBillID"), tblOrder.Rows(j).Item("UnitWT"))
                    Next
                    ' Node 9 on the car bill and notification type 4 happen only when the bill has
                    ' transport rows.
                    oOBLNode.MakeEachSave(-1, lOrderID, 9, dtOrderNode3Date.Value)

                    '推送手机消息
                    Dim oTrkCarStatus As New TrkCarBill_Status
                    oTrkCarStatus.SetService(G_objService)
                    oTrkCarStatus.PushCarBillnotification(lOrderID, 4, dtOrderNode3Date.Value.ToString("yyyy-MM-dd HH:mm:ss"))

                End If


                ' ShareCarBillFee runs for each bill whose status update succeeded. On failure the
                ' message says signing succeeded but payable fees failed, and the loop stops
                ' there.
                If oTrkCarBillStatus.ShareCarBillFee(lOrderID) = False Then
                    m_strErrorMsg = "运单签收成功，但运单应付费用生成失败，" & oTrkCarBillStatus.ErrorMessage & "!"
                    Exit Sub
                Else
                    m_strErrorMsg = "运单签收成功!"

                End If

            End If
        Next
        lok = 1

    End Sub

    Private Sub MakeCarry()
        ' Completion step. It requires status 200 or higher and refuses 215, which is the value it
        ' writes itself.
        Dim vTrkCarBill As New TrkCarBill
        vTrkCarBill.SetService(G_objService)

        Dim lCount As Integer
        lCount = G_objService.SB_SeperateGetCount(strMyTrkCarBillID, ",")
        For i = 1 To lCount
            Dim lOrderID As Integer = G_objService.SB_SeperateGetItem(strMyTrkCarBillID, i, ",")
            If vTrkCarBill.LoadFromDB(lOrderID) Then
                If vTrkCarBill.CarBillStatus < 200 Then
                    m_strErrorMsg = "当前状态不为签收，不能修改为完成"
                    lok = 1
                    Exit Sub
                ElseIf vTrkCarBill.CarBillStatus = 215 Then
                    m_strErrorMsg = "运单已经完成，请勿重复点击！"
                    lok = 1
                    Exit Sub
                End If
            Else
                m_strErrorMsg = "KeyID错误,请选择正确的数据！"
                lok = 1
                Exit Sub
            End If
            Dim oTrkCarBillStatus As New TrkCarBill_Status
            oTrkCarBillStatus.SetService(G_objService)

            Dim strSQL As String = ""
            Dim tblOrder As DataTable = Nothing

            ' The bill goes to 215 first. Everything below runs only if this update succeeds.
            strSQL = "Update TrkCarBill Set CarBillStatus=215" & _
                    " Where TrkCarBillID=" & lOrderID
            If G_objService.DB_ExecUpdateSQL(strSQL) Then
                strSQL = "Select TrkTransBill.OrderBillID,TrkTransBill.TransBillWT,TrkTransBill.TansBillBadWT From TrkTransBill " & _
                    "Where TrkCarBillID=" & lOrderID
                tblOrder = G_objService.DB_ExecSelectSQLTable(strSQL)
                If tblOrder.Rows.Count > 0 Then
                    For j As Integer = 0 To tblOrder.Rows.Count - 1

                        '区分单证状态是否完成
                        Dim vtab As String = ""
                        Dim vtbl As DataTable = Nothing

                        vtab = ""
                        ' For each order bill on the car bill, sums cargo weight, bad weight and
                        ' small weight over its transport items, and joins the WeightCount of the
                        ' order's sub-quantity.
                        vtab += vbCrLf & "Select "
                        vtab += vbCrLf & vbTab & "SUM(CargoItemWT) As CargoItemWT"
                        vtab += vbCrLf & vbTab & ",SUM(CargoItemBadWT) As CargoItemBadWT"
                        vtab += vbCrLf & vbTab & ",SUM(CargoItemSmallWT) As CargoItemSmallWT"
                        vtab += vbCrLf & vbTab & ",SvcOrderBill.OrderBillID "
                        vtab += vbCrLf & vbTab & ",subQuantity.WeightCount"
                        vtab += vbCrLf & "From "
                        vtab += vbCrLf & vbTab & "TrkTransBill Inner Join TrkTransItem On TrkTransBill.TrkTransBillID = TrkTransItem.TrkTransBillID"
                        vtab += vbCrLf & vbTab & "Inner Join TrkCargoItem On TrkTransItem.TrkCargoItemID = TrkCargoItem.TrkCargoItemID"
                        vtab += vbCrLf & vbTab & "Inner Join SvcOrderBill On TrkTransBill.OrderBillID = SvcOrderBill.OrderBillID"
                        vtab += vbCrLf & vbTab & "And TrkCargoItem.OrderBillID = SvcOrderBill.OrderBillID "
                        vtab += vbCrLf & vbTab & "Inner Join SvcOrderQuantity As subQuantity on SvcOrderBill.OrderSubQtyID = subQuantity.OrderQuantityID"
                        vtab += vbCrLf & "Where"
                        vtab += vbCrLf & vbTab & "TrkTransBill.TrkCarBillID= " & lOrderID
                        vtab += vbCrLf & "Group by "
                        vtab += vbCrLf & vbTab & "SvcOrderBill.OrderBillID "
                        vtab += vbCrLf & vbTab & ",subQuantity.WeightCount"
                        vtbl = G_objService.DB_ExecSelectSQLTable(vtab)

                        Dim oOrderBill As New TrkOrderBill
                        oOrderBill.SetService(G_objService)
                        If vtbl.Rows.Count > 0 Then
                            For q As Integer = 0 To vtbl.Rows.Count - 1
                                Dim lCargoItemWT As Decimal = 0
                                Dim lCargoItemBadWT As Decimal = 0
                                Dim lCargoItemSmallWT As Decimal = 0
                                Dim lWeightCount As Decimal = 0
                                lCargoItemWT = vtbl.Rows(q).Item("CargoItemWT")
                                lCargoItemBadWT = vtbl.Rows(q).Item("CargoItemBadWT")
                                lCargoItemSmallWT = vtbl.Rows(q).Item("CargoItemSmallWT")
                                lWeightCount = vtbl.Rows(q).Item("WeightCount")

                                ' Net weight equal to WeightCount marks the order bill 215,
                                ' otherwise 210. For example, 20 - 1 - 1 = 18 against a
                                ' WeightCount of 18 gives 215, and against 20 gives 210.
                                If lCargoItemWT - lCargoItemBadWT - lCargoItemSmallWT = lWeightCount Then

                                    strSQL = "Update SvcOrderBill Set StatusOrderBillType=215" & _
                                                " Where OrderBillID=" & G_objService.SB_MyVal(vtbl.Rows(q).Item("OrderBillID"))
                                Else
                                    strSQL = "Update SvcOrderBill Set StatusOrderBillType=210" & _
                                            " Where OrderBillID=" & G_objService.SB_MyVal(vtbl.Rows(q).Item("OrderBillID"))
                                End If
                                G_objService.DB_ExecUpdateSQL(strSQL)
                            Next
                        End If
                        ' Node 10 is saved once for each TrkTransBill row of the car bill.
                        oOBLNode.MakeEachSave(G_objService.SB_MyVal(tblOrder.Rows(j).Item("OrderBillID")), -1, 10, dtOrderNode3Date.Value)
                    Next
                    Dim oTransItem As New TrkTransItem
                    oTransItem.SetService(G_objService)
                    Dim oTrkTrace As New TrkTrace
                    oTrkTrace.SetService(G_objService)
                    ' The fee is made with flag 0 and then with flag 1, logged as payable and
                    ' receivable fees. A failure does not stop completion; it is written to the
                    ' bill's trace with the error text.
                    If oTransItem.MakeCarBillFee(lOrderID, 0) = False Then
                        ' Clearing first keeps fields from an earlier trace save out of the
                        ' failure entry.
                        oTrkTrace.ClearData()
                        oTrkTrace.TrkCarBillID = lOrderID
                        oTrkTrace.MakingDate = Now
                        oTrkTrace.MakingPersonNo = G_objService.LG_GetParaStr(101)
                        oTrkTrace.TraceAddress = "签收应付费用生成失败！" & oTransItem.ErrorMessage
                        oTrkTrace.SaveToDB()
                    End If

                    If oTransItem.MakeCarBillFee(lOrderID, 1) = False Then
                        oTrkTrace.ClearData()
                        oTrkTrace.TrkCarBillID = lOrderID
                        oTrkTrace.MakingDate = Now
                        oTrkTrace.MakingPersonNo = G_objService.LG_GetParaStr(101)
                        oTrkTrace.TraceAddress = "签收应收费用生成失败！" & oTransItem.ErrorMessage
                        oTrkTrace.SaveToDB()
                    End If

                    ' Node 10 on the car bill and notification type 3 mark the completion.
                    oOBLNode.MakeEachSave(-1, lOrderID, 10, dtOrderNode3Date.Value)
                    '推送手机消息
                    Dim oTrkCarStatus As New TrkCarBill_Status
                    oTrkCarStatus.SetService(G_objService)
                    oTrkCarStatus.PushCarBillnotification(lOrderID, 3, dtOrderNode3Date.Value.ToString("yyyy-MM-dd HH:mm:ss"))
                    '运单完成时,更新默认确认运输应付费用
                    Dim vstrSQL As String = ""
                    vstrSQL = ""
                    ' Uses SQL Server UPDATE ... FROM. It confirms unconfirmed SvcAccount rows of
                    ' InnerType 100 that are linked through SvcOrderFee to this car bill, stamped
                    ' with the database server's current time.
                    vstrSQL += vbCrLf & "Update "
                    vstrSQL += vbCrLf & vbTab & "SvcAccount "
                    vstrSQL += vbCrLf & "Set "
                    vstrSQL += vbCrLf & vbTab & "ConfirmFlag=1 "
                    vstrSQL += vbCrLf & vbTab & ",ConfirmDate=GETDATE()"
                    vstrSQL += vbCrLf & vbTab & ",ConfirmPersonNo='" & G_objService.LG_GetParaStr(101) & "' "
                    vstrSQL += vbCrLf & "From  "
                    vstrSQL += vbCrLf & vbTab & "SvcOrderFee Inner Join SvcAccount On SvcOrderFee.AccountID = SvcAccount.AccountID"
                    vstrSQL += vbCrLf & "Where "
                    vstrSQL += vbCrLf & vbTab & " SvcAccount.InnerType=100 And ConfirmFlag=0  And SvcOrderFee.TrkCarBillID=" & lOrderID
                    G_objService.DB_ExecUpdateSQL(vstrSQL)
                    ' Set only when the bill had transport rows; otherwise the message from an
                    ' earlier step or bill remains.
                    m_strErrorMsg = "运单完成!"
                End If
            End If
        Next
        lok = 1
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one works on order bill ids from the OrderBillID request
    ''' value, not on the car bill list.
    ''' </summary>
    Private Sub MakeUpArriDate()
        Dim str As String = ""
        Dim vOrderBillID As String = ""
        vOrderBillID = G_objService.SB_MyTrim(Request.Item("OrderBillID"))
        Dim vOrderBillIDs As New List(Of String)
        ' Keeps only entries that parse as integers. For example, " 12, x ,15" becomes "12,15", so
        ' only whole numbers reach the IN list.
        For Each vItem As String In vOrderBillID.Split(","c)
            Dim vID As Integer
            If Integer.TryParse(vItem.Trim(), vID) Then vOrderBillIDs.Add(vID.ToString())
        Next
        vOrderBillID = String.Join(",", vOrderBillIDs)

        ' If nothing parses, no update runs and the not-found message is shown instead.
        If vOrderBillID.Length > 0 Then
            ' Writes the picked date as ArriveDate on all listed order bills in one statement.
            str = "Update SvcOrderBill Set ArriveDate ='" & dtOrderNode3Date.Value & "' Where OrderBillID In (" & vOrderBillID & ") "
            G_objService.DB_ExecUpdateSQL(str)
        Else
            m_strErrorMsg = "找不到订单信息"
        End If
        lok = 1
    End Sub

End Class

''' <summary>
''' A second page class with an empty Load handler, so what it shows comes only from SysPageBase.
''' </summary>
Public Class TMSOrderFeeLoad
    Inherits AWWebSvrCtl.SysPageBase
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
