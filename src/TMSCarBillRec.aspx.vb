' Serves the edit page for one truck waybill (a TrkCarBill) and the SvcOrderNode row linked to it.
' Page_Load reads query-string options, then either loads the bill by m_lKeyID or seeds a new one,
' which can be prefilled from the stock items passed in lKeyID. It copies the bill to the controls
' through ShowFrObj and then applies a chain of lock rules. Save copies the controls back through
' SaveToObj and getmtCusAgentNo before SaveToDB. A first save that carries stock items also
' creates stowage lines, order-node records, order dates and a push notification. The push,
' withdraw and WMS buttons reload the bill from the database by m_lKeyID before acting, so they
' work on stored values rather than on-screen values.
Option Strict Off
Option Explicit On

Imports AWSysBase.SysConst
Imports AWWebSvrCtl.CustomControls
Imports Tatium.SysInterface

Public Class TMSCarBillRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Business object shared by every handler. Each request starts with a fresh instance, so a
    ''' handler must fill it through LoadFromDB or SaveToObj before its fields mean anything.
    ''' </summary>
    Public oTrkCarBill As Tatium.AWTruckMain.TrkCarBill = New Tatium.AWTruckMain.TrkCarBill


    ''' <summary>
    ''' Holds 0 or 1 as noted on the query read below. It picks the page title and the default
    ''' load/destination sites. For a saved bill it is replaced by the stored CarBillType, but only
    ''' on the first request; on postback it keeps the query-string value.
    ''' </summary>
    Public Cartype As Integer
    ''' <summary>
    ''' Filled only when a SvcOrderNode row points at this bill; otherwise ShowFrObj shows the
    ''' instance's defaults. The save path also uses it to call MakeEachSave.
    ''' </summary>
    Public oOBLNode As Tatium.AWTruckMain.SvcOrderNode = New Tatium.AWTruckMain.SvcOrderNode
    Public TitleName As String
    ''' <summary>
    ''' All three options default to -1 and are overwritten by SB_MyVal on every load.
    ''' lMyCarBillOpType only reaches a new bill's CarBillOpType.
    ''' </summary>
    Public lFieldType As Integer = -1 '调整字段显隐-参数
    Public lLock As Integer = -1 '锁表参数 >0 锁定
    Public lMyCarBillOpType As Integer = -1 '运单操作类型
    ''' <summary>
    ''' Comma-separated list of stock item ids. strQty holds the quantities in the same order,
    ''' paired by position during save: "12,15" with "3,4" gives item 12 qty 3 and item 15 qty 4.
    ''' </summary>
    Private strStockItemID As String = "" '单子ID
    Private strQty As String = "" '数量

    ''' <summary>
    ''' Comma-separated tab ids handed to CtlTabExt1.TabInvisible. Only 376 is ever added, and only
    ''' for the user groups checked below.
    ''' </summary>
    Private strTabInvisible As String = "" '隐藏的
    ''' <summary>
    ''' Runs before any button handler on the same request, so the state built here (locks, tab
    ''' parameters, Cartype) is already in place when a click handler executes.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oTrkCarBill.SetService(G_objService)
        oOBLNode.SetService(G_objService)

        Cartype = G_objService.SB_MyVal(Me.Request.Item("cartype")) '0长途 1短驳

        lFieldType = G_objService.SB_MyVal(Me.Request.Item("FieldType"))
        lMyCarBillOpType = G_objService.SB_MyVal(Me.Request.Item("CarBillOpType"))
        lLock = G_objService.SB_MyVal(Me.Request.Item("Lock"))
        strStockItemID = Me.G_objService.SB_MyTrim(Me.Request.Item("lKeyID")) 'stockItemID
        strQty = Me.G_objService.SB_MyTrim(Me.Request.Item("dQty")) 'Qty


        ' On postback the controls keep their posted values, so ShowFrObj is skipped and only the
        ' object is refreshed from the database.
        If Not Page.IsPostBack Then
            If m_lKeyID > 0 Then
                '--将当前数据显示到WEB对象上
                If Not oTrkCarBill.LoadFromDB(m_lKeyID) Then
                    m_strErrorMsg = "Load Data Error!" & oTrkCarBill.ErrorMessage
                    Response.Write(oTrkCarBill.ErrorMessage)
                Else
                    ' Only the first matching node row is loaded if several exist.
                    Dim strsql As String = "select OrderNodeID from SvcOrderNode where TrkCarBillID=" & m_lKeyID
                    Dim rdt As DataTable = Me.G_objService.DB_ExecSelectSQLTable(strsql, False)
                    If rdt.Rows.Count > 0 Then
                        oOBLNode.LoadFromDB(rdt.Rows(0).Item("OrderNodeID"))
                    End If
                    ' Restricts the driver lookup to employees of the carrier currently held in
                    ' the carrier control; the value is escaped through SqlText.
                    txtDriverNo.AttSQL = "And MTEmployee.MTCustomerNo ='" & SqlText(mtTruckCarrierNo.Value) & "'"
                    ' The stored type wins over the query string, so the title below matches the
                    ' saved bill.
                    Cartype = oTrkCarBill.CarBillType
                    ShowFrObj()
                End If
            Else
                '--增加行
                oTrkCarBill.MakingDate = Now()
                ' Parameter 101 is the same value later matched against
                ' SysSetUserGroup.EmployeeNo; parameter 100 fills the department.
                oTrkCarBill.MakingPersonNo = Me.G_objService.LG_GetParaStr(101)
                oTrkCarBill.CarBillType = Cartype
                oTrkCarBill.ReceiptType = 0
                ' CarTypeNo receives the same 0/1 as CarBillType.
                oTrkCarBill.CarTypeNo = Cartype
                oTrkCarBill.CarBillOpType = lMyCarBillOpType
                oTrkCarBill.DepartmentNo = G_objService.LG_GetParaStr(100)
                '默认装货地 卸货地
                If Cartype = 1 Then
                    ' Shuttle bills start with load and destination set to the same site from
                    ' parameter 112.
                    oTrkCarBill.LocLoadNo = Me.G_objService.LG_GetParaStr(112)
                    oTrkCarBill.LocDestNo = Me.G_objService.LG_GetParaStr(112)
                End If
                ' Shown before the stock-item prefill, so the prefill below overwrites these
                ' defaults on screen rather than being overwritten by them.
                ShowFrObj()
                If strStockItemID.Length > 0 Then '出库数据带出货物发车日期、计划到达日期
                    Dim strSQL As String = ""
                    Dim odt As DataTable = Nothing
                    strSQL = ""
                    ' Groups by carrier and VANType. The 1900-01-01 sentinel is turned into null,
                    ' so MIN and MAX skip it: the result is the earliest real shipping date and
                    ' the latest real arrival date per group. With no ORDER BY, which group lands
                    ' in row 0 is not fixed when the items span several carriers.
                    strSQL = strSQL & vbCrLf & "Select distinct "
                    strSQL = strSQL & vbCrLf & vbTab & "SvcOrderCustomer.FixCarrierNo,"
                    strSQL = strSQL & vbCrLf & vbTab & "min(case when SvcOrderCustomer.FixShippingDate='1900-01-01 00:00:00.000' then null else SvcOrderCustomer.FixShippingDate end) as 'FixShippingDate',"
                    strSQL = strSQL & vbCrLf & vbTab & "max(case when SvcOrderCustomer.FixArriveDate='1900-01-01 00:00:00.000' then null else SvcOrderCustomer.FixArriveDate end) as 'FixArriveDate'"
                    strSQL = strSQL & vbCrLf & "  ,SvcOrderBill.VANType"
                    strSQL = strSQL & vbCrLf & "From "
                    strSQL = strSQL & vbCrLf & vbTab & "TrkStockItem Inner join TrkCargoItem on TrkStockItem.TrkCargoItemID = TrkCargoItem.TrkCargoItemID"
                    strSQL = strSQL & vbCrLf & vbTab & "Inner Join SvcOrderBill On TrkCargoItem.OrderBillID = SvcOrderBill.OrderBillID"
                    strSQL = strSQL & vbCrLf & vbTab & "inner join SvcOrderCustomer On SvcOrderBill.OrderCustomerID = SvcOrderCustomer.OrderCustomerID"
                    strSQL = strSQL & vbCrLf & "Where "
                    ' SqlIdList reduces each item to a whole number, e.g. "12, 15" becomes "12,15"
                    ' and a non-numeric item becomes "0".
                    strSQL = strSQL & vbCrLf & vbTab & "TrkStockItem.TrkStockItemID in (" & SqlIdList(strStockItemID) & ")"
                    strSQL = strSQL & vbCrLf & "Group by SvcOrderCustomer.FixCarrierNo,SvcOrderBill.VANType"
                    odt = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                    If odt.Rows.Count > 0 Then
                        mtTruckCarrierNo.Value = Me.G_objService.SB_MyTrim(odt.Rows(0).Item("FixCarrierNo"))
                        ' A date is only written to the control when the aggregate produced a
                        ' value; if every row held the sentinel, the control keeps the bill's
                        ' default.
                        If Me.G_objService.SB_MyTrim(odt.Rows(0).Item("FixShippingDate")) <> "" Then
                            dtCarPreDepartDate.Value = G_objService.DB_MyDate(odt.Rows(0).Item("FixShippingDate")) '日期类型转成合法的  VB 格式
                        End If
                        If Me.G_objService.SB_MyTrim(odt.Rows(0).Item("FixArriveDate")) <> "" Then
                            dtCarPreArrDate.Value = G_objService.DB_MyDate(odt.Rows(0).Item("FixArriveDate")) '日期类型转成合法的  VB 格式
                        End If
                        ' The order's VANType becomes the receipt type, and it is saved later
                        ' through SaveToObj.
                        ctReceiptType.Value = Trim(odt.Rows(0).Item("VANType").ToString)

                    End If
                    '带出装货地、卸货地
                    strSQL = "select Notifier2,LinerNameC,ActConsigneeNo,svcordershipper.ConsigneeTel,ConsigneeFax from TrkStockItem Inner join TrkCargoItem on TrkStockItem.TrkCargoItemID = TrkCargoItem.TrkCargoItemID"
                    strSQL = strSQL & vbCrLf & vbTab & "Inner Join SvcOrderBill On TrkCargoItem.OrderBillID = SvcOrderBill.OrderBillID"
                    strSQL = strSQL & vbCrLf & " inner join svcordershipper on svcorderbill.ordershipperID=svcordershipper.ordershipperID"
                    strSQL = strSQL & vbCrLf & " inner join  svcorderport on svcorderbill.orderportID=svcorderport.orderportID"
                    strSQL = strSQL & vbCrLf & " left join  MTLiner on svcordershipper.Notifier2=MTLiner.LinerNo"
                    strSQL = strSQL & vbCrLf & "Where "
                    strSQL = strSQL & vbCrLf & vbTab & "TrkStockItem.TrkStockItemID = (" & Val(Me.G_objService.SB_SeperateGetItem(strStockItemID, 0, ",")) & ")"
                    odt = G_objService.DB_ExecSelectSQLTable(strSQL, False)

                    If odt.Rows.Count > 0 Then
                        ' LinerNameC is read as "load-dest": for "A-B", GetLiner("A") fills the
                        ' load site and GetLiner("B") the destination. Without a dash only the
                        ' load site is set. The contact fields are filled only inside this
                        ' non-empty branch.
                        If odt.Rows(0).Item("LinerNameC").ToString.Length > 0 Then
                            mtLocLoadNo.Value = GetLiner(odt.Rows(0).Item("LinerNameC").ToString.Split("-")(0))
                            If odt.Rows(0).Item("LinerNameC").ToString.Split("-").Length > 1 Then
                                mtLocDestNo.Value = GetLiner(odt.Rows(0).Item("LinerNameC").ToString.Split("-")(1))
                            End If
                            mtCarBillLinerNo.Value = Trim(odt.Rows(0).Item("Notifier2").ToString)
                            txtTruckContact.Value = Trim(odt.Rows(0).Item("ActConsigneeNo").ToString)
                            txtTruckTel.Value = Trim(odt.Rows(0).Item("ConsigneeTel").ToString)
                            txtTruckEmail.Value = Trim(odt.Rows(0).Item("ConsigneeFax").ToString)
                        End If
                    End If
                End If
            End If
        Else
            '---从WEB屏幕获取当前数据到对象中(回发时自动获取)
            If m_lKeyID > 0 Then
                ' For a saved bill the object now holds database values while the controls hold
                ' posted ones. For a new bill (key 0) the object keeps its defaults, which the
                ' lock checks below then read.
                oTrkCarBill.LoadFromDB(m_lKeyID)
            End If

        End If
        If Cartype = 0 Then
            TitleName = "长途运单"
        Else
            TitleName = "短驳运单"
        End If
        ' The cost fee group lookup offers only Innertype 2 groups.
        mtCostFeeGrpNo.AttSQL = "And Innertype=2 "
        If mtTruckCarrierNo.Value.Length > 0 Then

            ' The OPNote lookup is limited to type-3 fee groups of the chosen carrier.
            ' getmtCusAgentNo uses the same type and carrier and adds CreditDebitType 0 and the
            ' liner.
            mtOPNote.AttSQL = " And MTFeeGroup.FeeGroupType=3 " & " And MTFeeGroup.CustomerNo ='" & SqlText(mtTruckCarrierNo.Value) & "'"

        End If
        '用户组是SZ运管锁表
        Dim strsql1 As String = ""
        Dim dt1 As DataTable = Nothing
        strsql1 = ""
        ' Only the first group row of the current employee is tested. Groups 94 and 100 get the
        ' form locked once the status control reads 200 or more, and tab 376 hidden whatever the
        ' status. On postback the status tested is the posted control value.
        strsql1 = strsql1 & " select UserGroupNo from SysSetUserGroup where " & " EmployeeNo ='" & G_objService.LG_GetParaStr(101) & "'"
        dt1 = G_objService.DB_ExecSelectSQLTable(strsql1, False)

        If Not dt1 Is Nothing Then
            If dt1.Rows.Count > 0 Then
                If Val(dt1.Rows(0).Item("UserGroupNo").ToString) = 94 Or Val(dt1.Rows(0).Item("UserGroupNo").ToString) = 100 Then
                    If Val(ctCarBillStatus.Value) >= 200 Then
                        Me.PageLockForm()
                    End If

                    strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "376", ",376")
                End If
            End If
        End If
        ' Re-enables the status control for these two employee codes after the group lock above.
        If G_objService.LG_GetParaStr(101) = "XX" Or G_objService.LG_GetParaStr(101) = "USR-01" Then
            Me.PageUnLockCtrl(Me.ctCarBillStatus)
        End If



        ' A positive Lock query value locks the form unconditionally.
        If lLock > 0 Then
            Me.PageLockForm()
        End If
        '已推送 不可修改，只可以再次推送
        If oTrkCarBill.CarAirSeaType = 1 Then
            Me.PageLockForm()
            Me.PageUnLockCtrl(BtnDtlCBL)
            Me.PageUnLockCtrl(CtlTabExt1)
        End If
        'MBLCloseFlag
        Dim MBLCloseFlag As Integer = 0
        ' A left join from the bill can yield several rows; only the first row's flag is read.
        ' When no row comes back, the flag stays 0.
        Dim mstrsql As String = "select SvcOrderBill.MBLCloseFlag from TrkCarBill left join TrkTransBill On TrkCarBill.TrkCarBillID=TrkTransBill.TrkCarBillID" & _
                " left join SvcOrderBill on TrkTransBill.OrderBillID=SvcOrderBill.OrderBillID where TrkCarBill.TrkCarBillID=" & m_lKeyID
        Dim mrs1 As ADODB.Recordset = G_objService.DB_ExecSelectSQL(mstrsql, False)
        If Not mrs1.EOF Then

            MBLCloseFlag = G_objService.SB_MyVal(mrs1.Fields("MBLCloseFlag").Value)
        End If

        ' Status 215 or a set MBLCloseFlag locks the form, independent of the rules above.
        If oTrkCarBill.CarBillStatus = 215 Or MBLCloseFlag = 1 Then
            Me.PageLockForm()
        End If

        ' Names of the parameters each lookup control passes on.
        mtTruckCarrierNo.SelPara = "CustomerNo"
        mtLocLoadNo.SelPara = "LocLoadNo"
        mtLocDestNo.SelPara = "LocDestNo"
        txtCarCode.SelPara = "CarCode"
        txtDriverNo.SelPara = "DriverNo"

        ' Fixed ids for input checking and the tab control's form page.
        m_lInputChkIdx = 40005
        Me.CtlTabExt1.FormPageIndex = 30010

        '若隐藏tab页签需重新编辑strTabInvisible'的值
        CtlTabExt1.set_TabPara(0, Me.m_lKeyID)
        CtlTabExt1.TabInvisible = strTabInvisible
        ' Tab parameter 1 carries the status of the object as it stands here, loaded from the
        ' database for a saved bill.
        CtlTabExt1.set_TabPara(1, oTrkCarBill.CarBillStatus)
        CtlTabExt1.set_TabPara(2, 1) 'isDateForm('是否是DateForm) 1yes 0no

        '---保存按钮赋值
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' Runs last, after every lock rule, against the object as loaded or seeded above.
        Me.PrvCheck()

    End Sub

    ''' <summary>
    ''' Copies the page into the bill and saves it. For an update the bill is reloaded first, so
    ''' fields SaveToObj never touches keep their stored values: CarAirSeaType, the reservation
    ''' fields, DestAddress and the order-node fields. The page therefore cannot change those
    ''' fields.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        '保存（全部字段）
        If m_lKeyID > 0 Then '更新
            If oTrkCarBill.LoadFromDB(Me.m_lKeyID) Then
                SaveToObj()
                If oTrkCarBill.SaveToDB Then
                    ' Marks the page state as saved in view state; the new-bill path relies on
                    ' PageAfterSaveInit instead.
                    Me.ViewState("VS_ObjStatus") = SysObjStatusConstants.SysObjStatusSaved
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oTrkCarBill.ObjStatus)) & "Save Data Error!" & oTrkCarBill.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oTrkCarBill.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else '增加
            ' Only the insert path is wrapped in Try. An exception here, even after SaveToDB
            ' succeeded, surfaces as a message without undoing the saved bill.
            Try
                SaveToObj()
                If oTrkCarBill.SaveToDB Then
                    ' Both lists must be non-empty to create stowage lines; a bill without them
                    ' only gets node type 1.
                    If strStockItemID.Length > 0 And strQty.Length > 0 Then '箱单出库行
                        '--- 生成出库明细行
                        Dim ndStockItemID As Integer = 0
                        ' Items are read 1 to count and paired by position with the quantity list.
                        ' A failed line appends its error and the loop moves on, so a partial set
                        ' of lines can remain on a saved bill.
                        Dim ncStockItemID As Integer = G_objService.SB_SeperateGetCount(strStockItemID, ",")
                        Dim ndQty As Double = 0
                        For ns As Integer = 1 To ncStockItemID
                            ndStockItemID = G_objService.SB_SeperateGetItem(strStockItemID, ns, ",")
                            ndQty = G_objService.SB_SeperateGetItem(strQty, ns, ",")
                            If Not oTrkCarBill.MakeStowageStockItem(oTrkCarBill.TrkCarBillID, ndStockItemID, "", -1, ndQty, -1) Then
                                m_strErrorMsg = m_strErrorMsg & oTrkCarBill.ErrorMessage
                            End If
                        Next
                        ' Called once, after all stowage lines exist.
                        oTrkCarBill.MakeStatusStowage(oTrkCarBill.TrkCarBillID)
                        ' Node types 1 and 2 are recorded against the bill; type 3 is recorded
                        ' below, once per linked order.
                        oOBLNode.MakeEachSave(-1, oTrkCarBill.TrkCarBillID, 1, Now, "")
                        oOBLNode.MakeEachSave(-1, oTrkCarBill.TrkCarBillID, 2, Now, "")
                        '更新订单的装货、到货日期
                        Dim sql As String = ""
                        Dim dt As DataTable = Nothing
                        Dim upsql As String = ""
                        sql = ""
                        sql = sql & vbCrLf & "Select "
                        sql = sql & vbCrLf & vbTab & "TrkTransBill.OrderBillID"
                        sql = sql & vbCrLf & vbTab & ",SvcOrderCustomer.OrderCustomerID"
                        sql = sql & vbCrLf & vbTab & ",SvcOrderCustomer.FixShippingDate"
                        sql = sql & vbCrLf & vbTab & ",SvcOrderCustomer.FixArriveDate"
                        sql = sql & vbCrLf & "From"
                        sql = sql & vbCrLf & vbTab & "TrkTransBill Inner Join SvcOrderBill On TrkTransBill.OrderBillID = SvcOrderBill.OrderBillID"
                        sql = sql & vbCrLf & vbTab & "Inner Join SvcOrderCustomer On SvcOrderBill.OrderCustomerID = SvcOrderCustomer.OrderCustomerID"
                        sql = sql & vbCrLf & "Where"
                        ' Finds every order linked to the new bill through TrkTransBill, with its
                        ' customer dates.
                        sql = sql & vbCrLf & vbTab & "TrkTransBill.TrkCarBillID=" & oTrkCarBill.TrkCarBillID
                        dt = G_objService.DB_ExecSelectSQLTable(sql, False)
                        If dt.Rows.Count > 0 Then
                            For nr1 As Integer = 0 To dt.Rows.Count - 1
                                oOBLNode.MakeEachSave(G_objService.SB_MyVal(dt.Rows(nr1).Item("OrderBillID")), -1, 3, Now, "")
                                '只更新从CRM推送过来的装货与到货日期
                                upsql = "Update SvcOrderCustomer Set "
                                ' A sentinel date is replaced by the bill's own date; any other
                                ' value is written back unchanged. For example, FixShippingDate
                                ' 1900-01-01 with a planned departure set on the bill stores the
                                ' bill's departure date, while a real CRM date stays as it was.
                                If dt.Rows(nr1).Item("FixShippingDate") = "1900-01-01" Then
                                    upsql = upsql & " FixShippingDate='" & oTrkCarBill.CarPreDepartDate & "'" '运单发车日期
                                Else
                                    upsql = upsql & " FixShippingDate='" & dt.Rows(nr1).Item("FixShippingDate") & "'" 'CRM货物出仓日期
                                End If
                                If dt.Rows(nr1).Item("FixArriveDate") = "1900-01-01" Then
                                    upsql = upsql & " ,FixArriveDate='" & oTrkCarBill.CarPreArrDate & "'" '运单预计到达日期
                                Else
                                    upsql = upsql & ",FixArriveDate='" & dt.Rows(nr1).Item("FixArriveDate") & "'" 'CRM货物到货日期
                                End If
                                upsql = upsql & " Where OrderCustomerID=" & dt.Rows(nr1).Item("OrderCustomerID")
                                G_objService.DB_ExecUpdateSQL(upsql, False)
                            Next
                        End If
                        '推送运单通知
                        Dim statu As New Tatium.AWTruckMain.TrkCarBill_Status
                        statu.SetService(G_objService)
                        ' Status 0 push notification for the new bill, stamped with the current
                        ' time as yyyy-MM-dd HH:mm:ss.
                        statu.PushCarBillnotification(oTrkCarBill.TrkCarBillID, 0, Now.ToString("yyyy-MM-dd HH:mm:ss"))
                        ' Switches the page to the newly assigned key so later requests edit this
                        ' bill.
                        Me.PageAfterSaveInit(CStr(oTrkCarBill.TrkCarBillID), "", 0)
                    Else
                        oOBLNode.MakeEachSave(-1, oTrkCarBill.TrkCarBillID, 1, Now, "")
                        Me.PageAfterSaveInit(CStr(oTrkCarBill.TrkCarBillID), "", 0)
                    End If
                Else
                    m_strErrorMsg = "Save Data Error!" & oTrkCarBill.ErrorMessage
                End If
            Catch ex As Exception
                m_strErrorMsg = "运单保存异常!" & ex.Message
            End Try
        End If
    End Sub

    ''' <summary>
    ''' One-way copy from the bill and the order node into the controls, covering ten node groups of
    ''' flag, person, planned date and actual date. It shows more fields than SaveToObj reads back,
    ''' so the node, pushed-state and reservation controls are display-only.
    ''' </summary>
    Private Sub ShowFrObj()
        mtCarBillSiteNo.Value = oTrkCarBill.CarBillSiteNo
        ctCarBillType.Value = oTrkCarBill.CarBillType
        ctCarBillStatus.Value = oTrkCarBill.CarBillStatus
        ctCarBillInnerType.Value = oTrkCarBill.CarBillInnerType
        ctCarAirSeaType.Value = oTrkCarBill.CarAirSeaType
        ctCarBillOpType.Value = oTrkCarBill.CarBillOpType
        txtCarBillNote.Value = oTrkCarBill.CarBillNote
        ctCarOverFlag.Value = oTrkCarBill.CarOverFlag
        dtCarOverDate.Value = oTrkCarBill.CarOverDate
        mtCarOverPersonNo.Value = oTrkCarBill.CarOverPersonNo
        txtCarBillFlowNo.Value = oTrkCarBill.CarBillFlowNo
        txtCarBillCode.Value = oTrkCarBill.CarBillCode
        txtCarBillBarCode.Value = oTrkCarBill.CarBillBarCode
        mtCarBillLinerNo.Value = oTrkCarBill.CarBillLinerNo
        ctCarBillLinerType.Value = oTrkCarBill.CarBillLinerType
        mtDepartmentNo.Value = oTrkCarBill.DepartmentNo
        mtOpNo.Value = oTrkCarBill.OpNo
        mtTruckCarrierNo.Value = oTrkCarBill.TruckCarrierNo
        txtTruckContact.Value = oTrkCarBill.TruckContact
        txtTruckTel.Value = oTrkCarBill.TruckTel
        txtTruckEmail.Value = oTrkCarBill.TruckEmail
        ctCarTypeNo.Value = oTrkCarBill.CarTypeNo
        txtCarBodyCode.Value = oTrkCarBill.CarBodyCode
        txtCarSealCode.Value = oTrkCarBill.CarSealCode
        mtLocLoadNo.Value = oTrkCarBill.LocLoadNo
        mtLocDestNo.Value = oTrkCarBill.LocDestNo
        txtDriverNo.Value = oTrkCarBill.DriverNo
        txtDriverMobile.Value = oTrkCarBill.DriverMobile
        txtSubDriverNo.Value = oTrkCarBill.SubDriverNo
        txtEscortNo.Value = oTrkCarBill.EscortNo
        dtCarPreOutStkDate.Value = oTrkCarBill.CarPreOutStkDate
        txtGPSLocation.Value = oTrkCarBill.GPSLocation
        dtCarPreDepartDate.Value = oTrkCarBill.CarPreDepartDate
        dtCarActDepartDate.Value = oTrkCarBill.CarActDepartDate
        dtCarPreArrDate.Value = oTrkCarBill.CarPreArrDate
        dtCarActArrDate.Value = oTrkCarBill.CarActArrDate
        nmTimeLimitCount.Value = oTrkCarBill.TimeLimitCount
        nmDistanceStd.Value = oTrkCarBill.DistanceStd
        nmDistanceReal.Value = oTrkCarBill.DistanceReal
        nmMeterStart.Value = oTrkCarBill.MeterStart
        nmMeterEnd.Value = oTrkCarBill.MeterEnd
        nmOilStd.Value = oTrkCarBill.OilStd
        nmOilReal.Value = oTrkCarBill.OilReal
        nmCarTotalQty.Value = oTrkCarBill.CarTotalQty
        nmCarTotalWT.Value = oTrkCarBill.CarTotalWT
        nmCarTotalVol.Value = oTrkCarBill.CarTotalVol
        nmCarTotalPkg.Value = oTrkCarBill.CarTotalPkg
        mtMakingPersonNo.Value = oTrkCarBill.MakingPersonNo
        dtMakingDate.Value = oTrkCarBill.MakingDate
        ctStowageFlag.Value = oTrkCarBill.StowageFlag
        mtStowagePersonNo.Value = oTrkCarBill.StowagePersonNo
        dtStowageDate.Value = oTrkCarBill.StowageDate
        nmUseHourCount.Value = oTrkCarBill.UseHourCount
        mtCostFeeGrpNo.Value = oTrkCarBill.CostFeeGrpNo
        txtCarCode.Value = oTrkCarBill.CarCode
        mtOPNote.Value = oTrkCarBill.OPNote
        ctReserveFlag.Value = oTrkCarBill.ReserveFlag
        dtReserveDate.Value = oTrkCarBill.ReserveDate
        mtReservePersonNo.Value = oTrkCarBill.ReservePersonNo
        txtReserveNote.Value = oTrkCarBill.ReserveNote
        txtReserveCode.Value = oTrkCarBill.ReserveCode
        nmReserveNum.Value = oTrkCarBill.ReserveNum
        ctOrderNode1Flag.Value = oOBLNode.OrderNode1Flag
        mtOrderNode1PersonNo.Value = oOBLNode.OrderNode1PersonNo
        dtOrderNode1Date.Value = oOBLNode.OrderNode1Date
        dtOrderNodeActualDate.Value = oOBLNode.OrderNodeActualDate
        ctOrderNode2Flag.Value = oOBLNode.OrderNode2Flag
        mtOrderNode2PersonNo.Value = oOBLNode.OrderNode2PersonNo
        dtOrderNode2Date.Value = oOBLNode.OrderNode2Date
        dtOrderNode2ActualDate.Value = oOBLNode.OrderNode2ActualDate
        ctOrderNode3Flag.Value = oOBLNode.OrderNode3Flag
        mtOrderNode3PersonNo.Value = oOBLNode.OrderNode3PersonNo
        dtOrderNode3Date.Value = oOBLNode.OrderNode3Date
        dtOrderNode3ActualDate.Value = oOBLNode.OrderNode3ActualDate
        ctOrderNode4Flag.Value = oOBLNode.OrderNode4Flag
        mtOrderNode4PersonNo.Value = oOBLNode.OrderNode4PersonNo
        dtOrderNode4Date.Value = oOBLNode.OrderNode4Date
        dtOrderNode4ActualDate.Value = oOBLNode.OrderNode4ActualDate
        ctOrderNode5Flag.Value = oOBLNode.OrderNode5Flag
        mtOrderNode5PersonNo.Value = oOBLNode.OrderNode5PersonNo
        dtOrderNode5Date.Value = oOBLNode.OrderNode5Date
        dtOrderNode5ActualDate.Value = oOBLNode.OrderNode5ActualDate
        ctOrderNode6Flag.Value = oOBLNode.OrderNode6Flag
        mtOrderNode6PersonNo.Value = oOBLNode.OrderNode6PersonNo
        dtOrderNode6Date.Value = oOBLNode.OrderNode6Date
        dtOrderNode6ActualDate.Value = oOBLNode.OrderNode6ActualDate
        ctOrderNode7Flag.Value = oOBLNode.OrderNode7Flag
        mtOrderNode7PersonNo.Value = oOBLNode.OrderNode7PersonNo
        dtOrderNode7Date.Value = oOBLNode.OrderNode7Date
        dtOrderNode7ActualDate.Value = oOBLNode.OrderNode7ActualDate
        ctOrderNode8Flag.Value = oOBLNode.OrderNode8Flag
        mtOrderNode8PersonNo.Value = oOBLNode.OrderNode8PersonNo
        dtOrderNode8Date.Value = oOBLNode.OrderNode8Date
        dtOrderNode8ActualDate.Value = oOBLNode.OrderNode8ActualDate
        ctOrderNode9Flag.Value = oOBLNode.OrderNode9Flag
        mtOrderNode9PersonNo.Value = oOBLNode.OrderNode9PersonNo
        dtOrderNode9Date.Value = oOBLNode.OrderNode9Date
        dtOrderNode9ActualDate.Value = oOBLNode.OrderNode9ActualDate
        ctOrderNode10Flag.Value = oOBLNode.OrderNode10Flag
        mtOrderNode10PersonNo.Value = oOBLNode.OrderNode10PersonNo
        dtOrderNode10Date.Value = oOBLNode.OrderNode10Date
        dtOrderNode10ActualDate.Value = oOBLNode.OrderNode10ActualDate

        ctReceiptType.Value = oTrkCarBill.ReceiptType
        clCarRoadType.Value = oTrkCarBill.CarRoadType

        txtReceiptCode.Value = oTrkCarBill.ReceiptCode
    End Sub

    ''' <summary>
    ''' Reverse of ShowFrObj for the editable fields only. Each assignment relies on Option Strict
    ''' Off to convert the control value to the property's type. OPNote is not copied here; it is
    ''' resolved last by getmtCusAgentNo.
    ''' </summary>
    Private Sub SaveToObj()
        oTrkCarBill.CarBillSiteNo = mtCarBillSiteNo.Value
        oTrkCarBill.CarBillType = ctCarBillType.Value
        oTrkCarBill.CarBillStatus = ctCarBillStatus.Value
        oTrkCarBill.CarBillInnerType = ctCarBillInnerType.Value
        oTrkCarBill.CarBillOpType = ctCarBillOpType.Value
        oTrkCarBill.CarBillNote = txtCarBillNote.Value
        oTrkCarBill.CarOverFlag = ctCarOverFlag.Value
        oTrkCarBill.CarOverDate = dtCarOverDate.Value
        oTrkCarBill.CarOverPersonNo = mtCarOverPersonNo.Value
        oTrkCarBill.CarBillFlowNo = txtCarBillFlowNo.Value
        oTrkCarBill.CarBillCode = txtCarBillCode.Value
        oTrkCarBill.CarBillBarCode = txtCarBillBarCode.Value
        oTrkCarBill.CarBillLinerNo = mtCarBillLinerNo.Value
        oTrkCarBill.CarBillLinerType = ctCarBillLinerType.Value
        oTrkCarBill.DepartmentNo = mtDepartmentNo.Value
        oTrkCarBill.OpNo = mtOpNo.Value
        oTrkCarBill.TruckCarrierNo = mtTruckCarrierNo.Value
        oTrkCarBill.TruckContact = txtTruckContact.Value
        oTrkCarBill.TruckTel = txtTruckTel.Value
        oTrkCarBill.TruckEmail = txtTruckEmail.Value
        oTrkCarBill.CarTypeNo = ctCarTypeNo.Value
        oTrkCarBill.CarBodyCode = txtCarBodyCode.Value
        oTrkCarBill.CarSealCode = txtCarSealCode.Value
        oTrkCarBill.LocLoadNo = mtLocLoadNo.Value
        oTrkCarBill.LocDestNo = mtLocDestNo.Value
        oTrkCarBill.DriverNo = txtDriverNo.Value
        oTrkCarBill.DriverMobile = txtDriverMobile.Value
        oTrkCarBill.SubDriverNo = txtSubDriverNo.Value
        oTrkCarBill.EscortNo = txtEscortNo.Value
        oTrkCarBill.CarPreOutStkDate = dtCarPreOutStkDate.Value
        oTrkCarBill.GPSLocation = txtGPSLocation.Value
        oTrkCarBill.CarPreDepartDate = dtCarPreDepartDate.Value
        oTrkCarBill.CarActDepartDate = dtCarActDepartDate.Value
        oTrkCarBill.CarPreArrDate = dtCarPreArrDate.Value
        oTrkCarBill.CarActArrDate = dtCarActArrDate.Value
        oTrkCarBill.TimeLimitCount = nmTimeLimitCount.Value
        oTrkCarBill.DistanceStd = nmDistanceStd.Value
        oTrkCarBill.DistanceReal = nmDistanceReal.Value
        oTrkCarBill.MeterStart = nmMeterStart.Value
        oTrkCarBill.MeterEnd = nmMeterEnd.Value
        oTrkCarBill.OilStd = nmOilStd.Value
        oTrkCarBill.OilReal = nmOilReal.Value
        oTrkCarBill.CarTotalQty = nmCarTotalQty.Value
        oTrkCarBill.CarTotalWT = nmCarTotalWT.Value
        oTrkCarBill.CarTotalVol = nmCarTotalVol.Value
        oTrkCarBill.CarTotalPkg = nmCarTotalPkg.Value
        oTrkCarBill.MakingPersonNo = mtMakingPersonNo.Value
        oTrkCarBill.MakingDate = dtMakingDate.Value
        oTrkCarBill.StowageFlag = ctStowageFlag.Value
        oTrkCarBill.StowagePersonNo = mtStowagePersonNo.Value
        oTrkCarBill.StowageDate = dtStowageDate.Value
        oTrkCarBill.UseHourCount = nmUseHourCount.Value
        oTrkCarBill.CostFeeGrpNo = mtCostFeeGrpNo.Value
        oTrkCarBill.CarCode = txtCarCode.Value

        oTrkCarBill.ReceiptType = ctReceiptType.Value
        oTrkCarBill.CarRoadType = clCarRoadType.Value

        oTrkCarBill.ReceiptCode = txtReceiptCode.Value

        getmtCusAgentNo()
    End Sub

    Private Sub getmtCusAgentNo()
        ' Keeps a fee group the user picked. Only when the control is empty does it take the first
        ' type-3, CreditDebitType 0 group for the chosen carrier and liner. With no match OPNote
        ' stays empty, and the result is written to both control and object.
        Dim temppno As String = mtOPNote.Value

        If temppno.Length <= 0 Then
            Dim strSQL As String = ""
            Dim dt As DataTable = Nothing

            strSQL = ""
            strSQL = strSQL & vbCrLf & "Select"
            strSQL = strSQL & vbCrLf & "    Top 1 FeeGroupNo "
            strSQL = strSQL & vbCrLf & "From "
            strSQL = strSQL & vbCrLf & vbTab & "MTFeeGroup "
            strSQL = strSQL & vbCrLf & "where "
            strSQL = strSQL & vbCrLf & "    CreditDebitType=0 and FeeGroupType=3 And "
            strSQL = strSQL & vbCrLf & vbTab & "CustomerNo='" & SqlText(mtTruckCarrierNo.Value) & "'"
            strSQL = strSQL & vbCrLf & vbTab & "And LinerNo='" & SqlText(mtCarBillLinerNo.Value) & "'"

            dt = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If dt.Rows.Count > 0 Then
                temppno = Me.G_objService.SB_MyTrim(dt.Rows(0).Item("FeeGroupNo"))
            End If
        End If
        mtOPNote.Value = temppno
        oTrkCarBill.OPNote = temppno

    End Sub

    ''' <summary>
    ''' Pushes a saved bill through the EDI method named below. A bill that fails to load and has no
    ''' flow number gets the "save first" message. A bill already in state 1 is refused, so one bill
    ''' is pushed once until withdrawn.
    ''' </summary>
    Private Sub BtnGetCBL_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGetCBL.ServerClick
        Dim EDIInterface As New EDIInterface
        EDIInterface.SetService(G_objService)

        Dim dventrustInput As New EDIReceive
        Dim dventrustResult As EDIResult = New EDIResult
        If (oTrkCarBill.LoadFromDB(m_lKeyID) = False) Then
            If oTrkCarBill.CarBillFlowNo.Length = 0 Then
                m_strErrorMsg = "请先保存运输单后再推送运单"
                Return
            Else
                m_strErrorMsg = "Load Data Error!" & oTrkCarBill.ErrorMessage
                Return
            End If
        Else
            If oTrkCarBill.CarAirSeaType = 1 Then
                m_strErrorMsg = "送货单已推送，请勿重复推送"
                Return
            End If

        End If
        dventrustInput.Method = "TMS.SetDeliverybill"
        dventrustInput.KeyID = m_lKeyID
        ' On success the node and the bill are reloaded, so the screen shows whatever the EDI call
        ' wrote, such as the pushed state and bill code.
        If EDIInterface.EDIExecMethod(dventrustInput, dventrustResult) Then
            Dim strsql As String = "select OrderNodeID from SvcOrderNode where TrkCarBillID=" & m_lKeyID
            Dim rdt As DataTable = Me.G_objService.DB_ExecSelectSQLTable(strsql, False)
            If rdt.Rows.Count > 0 Then
                oOBLNode.LoadFromDB(rdt.Rows(0).Item("OrderNodeID"))
            End If
            txtDriverNo.AttSQL = "And MTEmployee.MTCustomerNo ='" & SqlText(mtTruckCarrierNo.Value) & "'"
            Cartype = oTrkCarBill.CarBillType
            oTrkCarBill.LoadFromDB(m_lKeyID)

            ShowFrObj()
            m_strErrorMsg = "推送成功！"
        Else
            m_strErrorMsg = "推送失败，" & dventrustResult.ErrorMessage
        End If
    End Sub

    ''' <summary>
    ''' Withdraws a pushed bill. It needs a bill code on screen, refuses a bill already in state 2,
    ''' and refuses a reserved bill whose ReserveNum is above 1. The EDI withdraw runs first; only
    ''' after it succeeds is the reservation cancelled and the code cleared.
    ''' </summary>
    Private Sub BtnDtlCBL_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDtlCBL.ServerClick
        Dim EDIInterface As New EDIInterface
        EDIInterface.SetService(G_objService)

        Dim dventrustInput As New EDIReceive
        Dim dventrustResult As EDIResult = New EDIResult
        If txtCarBillCode.Value = "" Then
            m_strErrorMsg = "无推送运单记录，废弃推送失败"
            Return
        End If
        If oTrkCarBill.LoadFromDB(m_lKeyID) Then
            If oTrkCarBill.CarAirSeaType = 2 Then
                m_strErrorMsg = "送货单已弃审，请勿重复推送"
                Return
            End If
            '预约取消
            If oTrkCarBill.ReserveFlag = 1 Then
                If oTrkCarBill.ReserveNum > 1 Then
                    m_strErrorMsg = "运单预约时间存在多个，请先取消预约时间。"
                    Return
                End If
            End If
        Else
            m_strErrorMsg = "Load Data Error!" & oTrkCarBill.ErrorMessage
            Response.Write(oTrkCarBill.ErrorMessage)
            Return
        End If
        dventrustInput.Method = "TMS.DleDeliverybill"
        dventrustInput.KeyID = m_lKeyID
        If Not EDIInterface.EDIExecMethod(dventrustInput, dventrustResult) Then
            m_strErrorMsg = " 废弃推送失败，" & dventrustResult.ErrorMessage
        Else
            ' Reloaded so the flags set by the EDI call are not overwritten by the save below.
            oTrkCarBill.LoadFromDB(m_lKeyID)

            If oTrkCarBill.ReserveFlag = 1 Then '已预约取消掉
                Dim objrese As New Tatium.AWTruckMain.EDIReserve
                objrese.SetService(G_objService)
                ' If the cancellation fails, the reservation fields are left as they were, but the
                ' bill is still saved below with its code cleared, and both messages are joined.
                If Not objrese.MakeEDICanReserver(oTrkCarBill.TrkCarBillID) Then
                    m_strErrorMsg = "接口出错，请检查接口信息！" & objrese.ErrorMessage
                Else
                    oTrkCarBill.ReserveFlag = 0
                    ' Uses the same 1900-01-01 sentinel the queries treat as "no date".
                    oTrkCarBill.ReserveDate = CDate("1900-01-01")
                    oTrkCarBill.ReservePersonNo = ""
                    oTrkCarBill.ReserveNote = ""
                    oTrkCarBill.DestAddress = ""
                    oTrkCarBill.ReserveCode = ""
                    oTrkCarBill.ReserveNum = 0
                End If
            End If
            oTrkCarBill.CarBillCode = ""
            ' The form is locked after a successful withdraw; the screen is refreshed from the
            ' saved object.
            If oTrkCarBill.SaveToDB() Then
                ShowFrObj()
                Me.PageLockForm()
                m_strErrorMsg = " 废弃推送成功" & m_strErrorMsg
            Else
                m_strErrorMsg = "Save Data Error!" & oTrkCarBill.ErrorMessage & m_strErrorMsg
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sends the bill's stored car code and driver data to WMS. Nothing happens when the bill
    ''' cannot be loaded.
    ''' </summary>
    Private Sub BtnPushWMSCrCode_ServerClick(sender As Object, e As EventArgs) Handles BtnPushWMSCrCode.ServerClick
        If oTrkCarBill.LoadFromDB(Me.m_lKeyID) Then
            MakeWMSCarCode(oTrkCarBill)


        End If
    End Sub

    Private Sub PrvCheck()
        ' Slot 0 of the privilege check is tied to the waybill object.
        PageChkPrvObject(0, oTrkCarBill)

    End Sub
    Public Function GetLiner(ByVal LinnameC As String) As String
        ' Looks up MTSite by partial name match (LIKE %name%) and returns the first SiteNo, or ""
        ' when nothing matches. With no ORDER BY, the row chosen among several matches is not
        ' fixed.
        Dim LinerNo As String = ""
        Dim strSql As String = "select  SiteNo from MTSite where SiteNameC like'%" & SqlText(LinnameC) & "%'"
        Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(strSql, False)
        If dt.Rows.Count > 0 Then
            LinerNo = dt.Rows(0).Item(0).ToString
            Return LinerNo
        Else
            Return LinerNo
        End If
    End Function
    Public Sub MakeWMSCarCode(oTrkCarBill As Tatium.AWTruckMain.TrkCarBill)
        Dim strsql As String = ""
        Dim tdt As DataTable = Nothing

        ' The WMS outbound rows are matched by flow number equal to the bill's CarBillCode; the
        ' selected columns serve only to test whether any row exists.
        strsql = ""
        strsql = strsql & vbCrLf & "Select "
        strsql = strsql & vbCrLf & vbTab & "OutPreMainID"
        strsql = strsql & vbCrLf & vbTab & ",OutPreMainCarNum"
        strsql = strsql & vbCrLf & vbTab & ",OutPreMainDriverName"
        strsql = strsql & vbCrLf & vbTab & ",OutPreMainDriverTel "
        strsql = strsql & vbCrLf & "From "
        strsql = strsql & vbCrLf & vbTab & "WMSOutPreMain "
        strsql = strsql & vbCrLf & "Where "
        strsql = strsql & vbCrLf & vbTab & "OutPreMainFlowNo='" & SqlText(oTrkCarBill.CarBillCode) & "'"
        tdt = G_objService.DB_ExecSelectSQLTable(strsql, False)

        If tdt.Rows.Count > 0 Then

            Dim updatesql As String = ""
            updatesql = ""
            ' Updates every WMS row with that flow number, using the stored car code, driver
            ' number and driver mobile. When no row matches, nothing is written and no alert is
            ' sent.
            updatesql = updatesql & vbCrLf & "Update "
            updatesql = updatesql & vbCrLf & vbTab & "WMSOutPreMain "
            updatesql = updatesql & vbCrLf & "Set "
            updatesql = updatesql & vbCrLf & vbTab & "OutPreMainCarNum='" & SqlText(oTrkCarBill.CarCode) & "'"
            updatesql = updatesql & vbCrLf & vbTab & ",OutPreMainDriverName='" & SqlText(oTrkCarBill.DriverNo) & "'"
            updatesql = updatesql & vbCrLf & vbTab & ",OutPreMainDriverTel='" & SqlText(oTrkCarBill.DriverMobile) & "' "
            updatesql = updatesql & vbCrLf & "Where OutPreMainFlowNo='" & SqlText(oTrkCarBill.CarBillCode) & "'"
            If G_objService.DB_ExecUpdateSQL(updatesql, False) Then
                Response.Write("<script >alert('推送成功!');</script>")
            Else
                Response.Write("<script >alert('推送失败!');</script>")
            End If
        End If

    End Sub

    '预约取消
    Private Sub BtnCanReserve_ServerClick(sender As Object, e As EventArgs) Handles BtnCanReserve.ServerClick

        ' Cancels the reservation through EDIReserve by key only. Unlike the withdraw path, it
        ' does not reload or clear the reservation fields stored on the bill.
        Dim objrese As New Tatium.AWTruckMain.EDIReserve
        objrese.SetService(G_objService)
        If Not objrese.MakeEDICanReserver(m_lKeyID) Then
            m_strErrorMsg = "接口出错，请检查接口信息！" & objrese.ErrorMessage
        Else
            m_strErrorMsg = "取消预约成功！"
        End If
    End Sub
    '预约取消 是否正在使用的预约（正在使用的视为不可取消)
    Private Function ChkCarBillReserver(oMyTrkCarBill As Tatium.AWTruckMain.TrkCarBill) As Boolean
        Dim strsql As String = ""
        Dim tdt As DataTable = Nothing

        Return True
    End Function

    '单引号转义，用于拼接SQL字符串
    Private Function SqlText(ByVal strValue As String) As String
        ' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. a'b becomes
        ' a''b; Nothing becomes "".
        If strValue Is Nothing Then Return ""
        Return strValue.Replace("'", "''")
    End Function

    '逗号分隔的ID列表只保留数字
    Private Function SqlIdList(ByVal strIDs As String) As String
        ' Each comma item goes through Val and CLng, so "7, x,9" becomes "7,0,9". Only digits
        ' reach the IN list.
        Dim lstIDs As New List(Of String)
        For Each strID As String In strIDs.Split(","c)
            lstIDs.Add(CStr(CLng(Val(strID))))
        Next
        Return String.Join(",", lstIDs)
    End Function

End Class
