' Runs an order entry page for truck orders. On a first load it either loads an existing order
' bill by key, with its first node record, into the form controls, or seeds a new order with
' defaults from the login parameters. Save copies the controls back into the shared oOBL object
' through SaveToObj, sets the fee group through MakeFeetemplate and writes to the database. After
' a new order's insert it also adds a node row, a quote flag and a cargo item; after an edit it
' adds a log entry. The Commit and Push buttons change the order status or send the order through
' an EDI interface, and each reports its result as a browser alert. Lookup controls get extra SQL
' filters built from the current customer, warehouse and address values, so on a first load those
' filters rely on ShowFrObj having filled the controls.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWSysBase
Imports Tatium.AWTruckMain
Imports Fennoza.AWTruckMain
Imports AWFMSMain
Imports System.Data
Imports System.Web
Imports AWWebSvrCtl
Imports Tatium.SysInterface

Public Class TMSOrderRec
    Inherits SysPageBase

    ''' <summary>
    ''' The order object shared by Page_Load, ShowFrObj, SaveToObj, MakeFeetemplate and the save
    ''' handler. It is created fresh on each request, so the save handler reloads it from the
    ''' database before it overlays the form values for an existing order.
    ''' </summary>
    Public oOBL As New TrkOrderBill
    Public oTrkCargoItem As New TrkCargoItem
    ''' <summary>
    ''' Holds the node record shown in the ten node groups. It is loaded only when a SvcOrderNode
    ''' row exists for the order. A new order gets its node row through MakeEachSave after the
    ''' insert.
    ''' </summary>
    Dim oOBLNode As New SvcOrderNode
    Dim oTrkTrace As New TrkTrace
    ''' <summary>
    ''' Read from the query string on every request, including postbacks. The default -1, or any
    ''' value of zero or less, skips confirming the application on save and allows the closed-order
    ''' lock on load.
    ''' </summary>
    Public lFieldType As Integer = -1
    ''' <summary>
    ''' Taken from the OMSLSID query value. A positive value locks the two code fields, is stored on
    ''' a new order, enables MakeTrkCargoItem and is passed on to PageAfterSaveInit.
    ''' </summary>
    Dim lMyOMSLSID As Integer = -1
    ''' <summary>
    ''' A non-empty value unlocks the weight, quantity and volume controls, and only when the page
    ''' opens for a new order.
    ''' </summary>
    Dim strLGPara As String = ""
    ''' <summary>
    ''' A comma-separated list of tab IDs that CtlTabExt1 hides. It starts empty on every request.
    ''' </summary>
    Dim strTabInvisible As String = ""
    ''' <summary>
    ''' A quote number from the query string. It prefills txtQuoteNo, and after a new order is
    ''' inserted the matching FRMQuote row is marked as bid.
    ''' </summary>
    Dim strQuoteNo As String = ""
    ''' <summary>
    ''' ASP.NET raises Load before the button click events, so the fields read here are already set
    ''' when the save, commit and push handlers run.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '读取前台传来的参数
        oOBL.SetService(G_objService)
        oOBLNode.SetService(G_objService)
        oTrkTrace.SetService(G_objService)
        ' A positive FieldType is later used as the ApplicationID of this order to confirm in
        ' Svcapplication on save.
        lFieldType = G_objService.SB_MyVal(Request("FieldType"))
        lMyOMSLSID = G_objService.SB_MyVal(Request("OMSLSID"))
        strLGPara = G_objService.SB_MyTrim(Request("LGPara"))
        strQuoteNo = G_objService.SB_MyTrim(Request("QuoteNo"))
        ' The status starts as ToInit and is written to view state only on the load-existing path.
        ' A new order does not store VS_ObjStatus here.
        Dim ObjStatus As SysConst.SysObjStatusConstants = SysConst.SysObjStatusConstants.ToInit
        If Not IsPostBack Then
            '装载对象
            If Me.m_lKeyID > 0 Then
                '状态设置
                ObjStatus = SysConst.SysObjStatusConstants.IsLoad
                Me.ViewState("VS_ObjStatus") = ObjStatus
                If oOBL.LoadFromDB(m_lKeyID) Then
                    ' Only the first returned node row is read. With no row, oOBLNode keeps its
                    ' fresh values, and ShowFrObj displays those.
                    Dim sqlstr As String = "select OrderNodeID from SvcOrderNode where OrderBillID=" & m_lKeyID
                    Dim dtable As DataTable = G_objService.DB_ExecSelectSQLTable(sqlstr)
                    If dtable.Rows.Count > 0 Then
                        oOBLNode.LoadFromDB(dtable.Rows(0)("OrderNodeID"))
                    End If
                    ' ShowFrObj must run before the filters below, because they read mtOpWare,
                    ' mtSubDepNo, mtCustomerNo and the address controls that it has just filled.
                    ShowFrObj()
                    '操作仓
                    If mtOpWare.Value.Length > 0 Then
                        '如果仓库为空，则客户在后面，地址在使用的时候赋值客户，如果仓库不为空，就只能加载地址
                        mtShipperNo.AttSQL = "And AddressType in (0,3) And (ObjectNo='" & Replace(mtOpWare.Value, "'", "''") & "' Or ObjectNo='" & Replace(mtCustomerNo.Value, "'", "''") & "')"
                    Else
                        ' With no operating warehouse, department UXA limits both address pickers
                        ' to the customer's own addresses. Other departments also accept rows
                        ' whose ObjectNo is empty. With a warehouse set, only the shipper filter
                        ' is built, from the warehouse and the customer.
                        If mtSubDepNo.Value = "UXA" Then
                            mtShipperNo.AttSQL = "And AddressType in (0,3) And (ObjectNo='" & Replace(mtCustomerNo.Value, "'", "''") & "')"
                            mtConsigneeNo.AttSQL = "And AddressType in (1,3) And (ObjectNo='" & Replace(mtCustomerNo.Value, "'", "''") & "')"
                        Else
                            mtShipperNo.AttSQL = "And AddressType in (0,3) And (ObjectNo='" & Replace(mtCustomerNo.Value, "'", "''") & "' Or ObjectNo='')"
                            mtConsigneeNo.AttSQL = "And AddressType in (1,3) " + " And (ObjectNo='" & Replace(mtCustomerNo.Value, "'", "''") & "' Or ObjectNo='')"
                        End If

                    End If
                    ' The contact pickers are filtered by the chosen address ID, so they follow
                    ' the shipper and consignee addresses loaded above. Single quotes in every
                    ' value are doubled before being placed into the SQL text.
                    txtShipperPersonNo.AttSQL = "And TsObjAddressID='" & Replace(mtShipperNo.Value, "'", "''") & "'"
                    txtConsigneePerson.AttSQL = "And TsObjAddressID='" & Replace(mtConsigneeNo.Value, "'", "''") & "'"
                    ' A closed order is locked only when the page is opened without a positive
                    ' FieldType. When an application ID is passed, the form stays editable.
                    If Not lFieldType > 0 Then
                        If oOBL.Obj_OrderBill.MBLCloseFlag = SysConst.ConstValue.ConstValueTrue Then
                            PageLockForm()
                        End If
                    End If
                Else
                    ' A failed load sets the error text and writes the raw message into the
                    ' response. ShowFrObj is not called, so the controls stay at their markup
                    ' defaults.
                    m_strErrorMsg = "Load Data Error!" & oOBL.ErrorMessage
                    Response.Write(oOBL.ErrorMessage)
                End If
            Else
                '修改，也放开这三个值
                If strLGPara.Length > 0 Then
                    ' Reached only for a new order. An existing order keeps whatever lock state
                    ' these controls have.
                    nmCargoItemWT.Locked = False
                    nmCargoItemQty.Locked = False
                    nmVolumnCount.Locked = False
                End If

                '装载新对象
                oOBL.Obj_OrderBill.MakingDate = Now()
                oOBL.Obj_OrderBill.ShippingDate = Now()
                oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(SysConst.ParaStr.ServerLoginPersonNo)
                oOBL.Obj_OrderBill.OPNo = G_objService.LG_GetParaStr(SysConst.ParaStr.ServerLoginPersonNo)
                oOBL.Obj_OrderBill.SectionNo = G_objService.LG_GetParaStr(SysConst.ParaStr.ServerSectionNo)
                oOBL.Obj_Stock.StockCompanyNo = G_objService.LG_GetParaStr(SysConst.ParaStr.ServerCompanyNo)
                oOBL.Obj_OrderBill.ClassNo = G_objService.LG_GetParaStr(SysConst.ParaStr.ServerDepartNo)
                oOBL.Obj_OrderBill.DepartmentNo = G_objService.LG_GetParaStr(SysConst.ParaStr.ServerDepartNo)
                oOBL.Obj_OrderBill.SubDepNo = G_objService.LG_GetParaStr(SysConst.ParaStr.ServerSmallDepartNo)
                oOBL.Obj_OrderBill.LockFeeFlag = 1
                oOBL.Obj_OrderBill.VANType = -1

                ' oOBLNode is not loaded on this path, so the node controls show the values of a
                ' fresh object.
                ShowFrObj()
            End If
        Else
        End If
        ' This runs on every request, postbacks included, so the code fields stay locked while an
        ' OMSLS order is attached.
        If (lMyOMSLSID > 0) Then
            txtSubOderBillCode.Locked = True
            txtCustomerCode.Locked = True
        End If
        ' Because Load runs before the click handlers, a quote number in the query string is in
        ' txtQuoteNo when SaveToObj copies it into QuotoNo.
        If (strQuoteNo.Length > 0) Then
            txtQuoteNo.Value = strQuoteNo
        End If
        ' These filters are rebuilt on every request from the current control values, so after a
        ' postback they reflect what the user has picked.
        mtContactor.AttSQL = " And ObjectNo='" & Replace(mtCustomerNo.Value, "'", "''") & "'"
        mtSectionNo.AttSQL = " And DepartmentNo='" & Replace(mtSubDepNo.Value, "'", "''") & "'"
        mtAgentNo.AttSQL = " And ObjectNo='" & Replace(mtCustomerNo.Value, "'", "''") & "'"

        ' The fee group picker is narrowed only when a sub-customer is chosen. Otherwise this line
        ' adds no filter.
        If (mtSubCustomerNo.Value.Length > 0) Then
            mtCusAgentNo.AttSQL = " And MTFeeGroup.FeeGroupType=3 And MTFeeGroup.CustomerNo='" & Replace(mtSubCustomerNo.Value, "'", "''") & "'"
        End If
        ' SelPara gives each lookup control its key, under which the selection is passed on. The
        ' two values with the suffix 2 reuse province keys for the port and cargo source fields.
        txtConsigneePerson.SelPara = "ConsigneePerson"
        txtShipperPersonNo.SelPara = "ShipperPersonNo"

        mtCustomerNo.SelPara = "CustomerNo"
        mtContactor.SelPara = "Contactor"
        mtSubCustomerNo.SelPara = "SubCustomerNo"
        mtShipperNo.SelPara = "ShipperNo"
        mtConsigneeNo.SelPara = "ConsigneeNo"

        mtLoadProvinceNo.SelPara = "LoadingProvinceNo"
        mtLoadCityNo.SelPara = "LoadingCityNo"
        mtLoadAreaNo.SelPara = "LoadingAreaNo"
        mtDestProvinceNo.SelPara = "DeliveryProvinceNo"
        mtDestCityNo.SelPara = "DeliveryCityNo"
        mtDestAreaNo.SelPara = "DeliveryAreaNo"
        mtFinPortNo.SelPara = "LoadingProvinceNo2"
        mtCargoSource.SelPara = "DeliveryProvinceNo2"
        ' Changing the vehicle type calls the client-side VANTypeChange function.
        ctVANtype.AttEvents = "onchange|VANTypeChange()"
        m_lInputChkIdx = 40001
        ' Tab 435 is hidden unless the fee lock flag equals IsLocked. IIf adds the comma only when
        ' the list already has an entry, so an empty list becomes "435".
        If ctLockFeeFlag.Value <> ConstValue.LockFeeFlagFlag.IsLocked Then
            strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "435", ",435")
        End If
        ' The tab strip receives the order key, the order's current status and a fixed 0. For a
        ' new order the key is not positive and the status comes from the fresh object.
        CtlTabExt1.FormPageIndex = 30001
        CtlTabExt1.TabPara(0) = m_lKeyID
        CtlTabExt1.TabInvisible = strTabInvisible
        CtlTabExt1.TabPara(1) = oOBL.Obj_OrderBill.StatusOrderBillType
        CtlTabExt1.TabPara(2) = 0

        ' The caption and tooltip of the save button come from field caption records, not from the
        ' markup.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnNew_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNew.ServerClick
        ' Reopens this page with FatherKey=-1 and MatchIndex=-1.
        Response.Redirect("../TMS/TMSOrderRec.aspx?FatherKey=-1&MatchIndex=-1")
    End Sub

    ''' <summary>
    ''' An edit reloads the stored order first, so that values this page does not handle, such as
    ''' OrderBillCode and the making fields, are kept. SaveToObj then overlays the form values.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        '检查业务
        If m_lKeyID > 0 Then
            ' If the reload fails, for example because the row is gone, nothing is saved and only
            ' the error text is set.
            If oOBL.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                oOBL.Obj_OrderBill.LatestDate = Now()
                oOBL.Obj_OrderBill.LatestPersonNo = G_objService.LG_GetParaStr(SysConst.ParaStr.ServerLoginPersonNo)

                ' MakeFeetemplate runs after SaveToObj because SaveToObj never writes CusAgentNo.
                ' This call alone decides the fee group stored with the order.
                MakeFeetemplate()

                If oOBL.SaveToDB Then
                    ' Same as lFieldType > 0. The log entry and the application confirmation
                    ' happen only when the page was opened with an application ID.
                    If Not lFieldType <= 0 Then
                        Dim oSysAccLog As New Tatium.AWSysPrevlige.SysAccLog
                        oSysAccLog.SetService(G_objService)
                        oSysAccLog.OperateDate = Now()
                        oSysAccLog.OperatePersonNo = G_objService.LG_GetParaStr(SysConst.ParaStr.ServerLoginPersonNo)
                        oSysAccLog.AccLogType = 5000
                        oSysAccLog.OperateNote = "货票提交修改操作"
                        oSysAccLog.OrderBillID = m_lKeyID
                        If oSysAccLog.SaveToDB() Then
                            ' Only an application made for this order is confirmed.
                            G_objService.DB_CmdTable("Update Svcapplication set confirmPerSonNO=?,confirmDate=? where ApplicationID=? and OrderBillID=?", G_objService.LG_GetParaStr(SysConst.ParaStr.ServerLoginPersonNo), Now, lFieldType, m_lKeyID)
                        End If
                    End If
                    ' Recorded only after a successful save, so the view state marks the record as
                    ' loaded.
                    Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.IsLoad
                Else
                    ' The numeric ObjStatus is put in front of the database error message to help
                    ' tell which state the save failed in.
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oOBL.ObjStatus)) & "Save Data Error!" & oOBL.ErrorMessage
                End If
            Else
                '再检查一遍有没有被删除
                m_strErrorMsg = "Save Data But Load Error!" & oOBL.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            '新增的，保存对象
            SaveToObj()
            ' The making fields, three fixed type codes and a generated order code are set only on
            ' insert. The edit path never touches them, so they keep their first values.
            oOBL.Obj_OrderBill.MakingDate = Now()
            oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(SysConst.ParaStr.ServerLoginPersonNo)
            oOBL.Obj_OrderBill.OBLInnerType = 182
            oOBL.Obj_OrderBill.WholePartType = 1101
            oOBL.Obj_OrderBill.AirSeaType = 40
            oOBL.Obj_OrderBill.OrderBillCode = G_objService.FL_GenerateFlowNo(1300, "")
            ' Links the new order to the OMSLS order from the query string. The default -1 is
            ' stored when none was passed.
            oOBL.Obj_OrderBill.OMSLSOrderID = lMyOMSLSID
            MakeFeetemplate()

            If oOBL.SaveToDB() Then
                ' The ID read here is the one the order object holds after SaveToDB. The node row
                ' and the cargo item are created only after the insert succeeds.
                oOBLNode.MakeEachSave(oOBL.Obj_OrderBill.OrderBillID, -1, 1, Now(), "")
                ' The quote named in the query string is marked as bid only when the order insert
                ' succeeds.
                If strQuoteNo.Length > 0 Then
                    G_objService.DB_ExecUpdateSQL("Update FRMQuote set BidFlag=1 where QuoteNo='" & Replace(strQuoteNo, "'", "''") & "'", False)
                End If
                ' MakeTrkCargoItem returns at once when no OMSLS order was passed.
                MakeTrkCargoItem(oOBL.Obj_OrderBill.OrderBillID)
                m_strErrorMsg = "新增成功"
                ' The new ID and an OMSLSID query fragment are handed on, so the reopened page
                ' keeps the OMSLS link and its field locks.
                PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID, "OMSLSID=" & lMyOMSLSID, 0)
            Else
                ' On a failed insert none of the follow-up writes run.
                m_strErrorMsg = "Save Data Error!" & oOBL.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' The status is checked on a separately loaded service order. Only an order still in the Init
    ''' status can be committed, and every refusal is an alert followed by Exit Sub.
    ''' </summary>
    Private Sub BtnCommit_ServerClick(sender As Object, e As EventArgs) Handles BtnCommit.ServerClick
        Dim oldOBL As New AWSvcMain.SvcOrderBill
        oldOBL.SetService(G_objService)
        If oldOBL.LoadFromDB(m_lKeyID) Then
            If oldOBL.StatusOrderBillType <> SysConst.StatusOrderBillType.Init Then
                Response.Write("<script >alert('当前状态不为初始，不能修改为受理');</script>")
                Exit Sub
            End If
        Else
            Response.Write("<script >alert('KeyID错误,请选择正确的数据！');</script>")
            Exit Sub
        End If

        ' This local oOBL hides the page field of the same name, so the page's own order object is
        ' not changed by the commit.
        Dim oOBL As New TrkOrderBill
        oOBL.SetService(G_objService)
        ' MakeStatusCommit works on the key and leaves the committed order's data in this local
        ' object, and the checks below read that data.
        If oOBL.MakeStatusCommit(m_lKeyID) Then
            ' Only for this one fixed carrier number is the order also sent through EDI. For every
            ' other carrier, a plain success alert is shown.
            If oOBL.Obj_Customer.FixCarrierNo = "0388" Then
                ' A SingleType of 1 is treated as already sent, so the EDI call is skipped and a
                ' warning is shown.
                If oOBL.Obj_OrderBill.SingleType = 1 Then
                    Response.Write("<script >alert('订单已推送！不可重复推送数据！');</script>")

                Else
                    Dim mInterface As New EDIInterface
                    mInterface.SetService(G_objService)
                    Dim mReceive As New EDIReceive
                    Dim mResult As New EDIResult
                    mReceive.KeyID = oOBL.Obj_OrderBill.OrderBillID
                    mReceive.Method = "TMS.OrderBill"
                    mReceive.ClientNo = "EDI"
                    ' JavaScriptStringEncode escapes quotes and line breaks, so the message can be
                    ' placed inside the alert's single-quoted literal.
                    If Not mInterface.EDIExecMethod(mReceive, mResult) Then
                        Response.Write("<script >alert('受理成功，未成功推送至瑞澜：" & System.Web.HttpUtility.JavaScriptStringEncode(mInterface.ErrorMessage) & "');</script>")
                    Else
                        ' On success, whatever text the EDI result holds is written to the debug
                        ' log rather than shown to the user.
                        G_objService.Sys_WriteDebug("", mResult.ErrorMessage)
                        Response.Write("<script >alert('受理成功并成功推送至瑞澜');</script>")

                    End If
                End If

            Else
                Response.Write("<script >alert('受理成功');</script>")
            End If
        Else
            ' A failed commit shows the order object's error text as the alert.
            Response.Write("<script >alert('" & System.Web.HttpUtility.JavaScriptStringEncode(oOBL.ErrorMessage) & "');</script>")
        End If
    End Sub

    ''' <summary>
    ''' Unlike Commit, this handler checks only that the order exists. It does not look at the
    ''' status or SingleType before sending the order through EDI by key.
    ''' </summary>
    Private Sub BtnOrderPush_ServerClick(sender As Object, e As EventArgs) Handles BtnOrderPush.ServerClick
        Dim oldOBL As New AWSvcMain.SvcOrderBill
        oldOBL.SetService(G_objService)
        If oldOBL.LoadFromDB(m_lKeyID) Then

            Dim mInterface As New EDIInterface
            mInterface.SetService(G_objService)
            Dim mReceive As New EDIReceive
            Dim mResult As New EDIResult

            mReceive.KeyID = m_lKeyID
            mReceive.Method = "TMS.OrderBill"
            mReceive.ClientNo = "EDI"
            If Not mInterface.EDIExecMethod(mReceive, mResult) Then
                Response.Write("<script >alert('未推送至瑞澜：" & System.Web.HttpUtility.JavaScriptStringEncode(mInterface.ErrorMessage) & "');</script>")
                Exit Sub
            Else
                Response.Write("<script >alert('订单推送成功！');</script>")
            End If

        Else
            ' A key that does not load ends the handler with an alert and without calling EDI.
            Response.Write("<script >alert('KeyID错误,请选择正确的数据！');</script>")
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Copies the order sub-objects and oOBLNode into the form controls. It is the read side of
    ''' SaveToObj and adds no logic of its own.
    ''' </summary>
    Private Sub ShowFrObj()
        txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
        txtSubOderBillCode.Value = oOBL.Obj_OrderBill.SubOrderBillCode
        txtCustomerCode.Value = oOBL.Obj_Customer.CustomerCode
        ctOrderBillStatusType.Value = oOBL.Obj_OrderBill.StatusOrderBillType
        mtClassNo.Value = oOBL.Obj_OrderBill.ClassNo
        mtSubDepNo.Value = oOBL.Obj_OrderBill.SubDepNo
        mtDepartmentNo.Value = oOBL.Obj_OrderBill.DepartmentNo
        ctVANtype.Value = oOBL.Obj_OrderBill.VANType
        mtCustomerNo.Value = oOBL.Obj_Customer.CustomerNo
        mtSubCustomerNo.Value = oOBL.Obj_Customer.SubCustomerNo
        mtContactor.Value = oOBL.Obj_Customer.ContactorNo
        txtTel.Value = oOBL.Obj_Customer.Tel
        txtFax.Value = oOBL.Obj_Customer.Fax
        mtOpNo.Value = oOBL.Obj_OrderBill.OPNo
        mtSectionNo.Value = oOBL.Obj_OrderBill.SectionNo
        ctSubPayModeType.Value = oOBL.Obj_OrderBill.SubPayModeType
        ctOperateType.Value = oOBL.Obj_OrderBill.OperateType
        mtAgentNo.Value = oOBL.Obj_OrderBill.AgentNo
        ctImExType.Value = oOBL.Obj_OrderBill.ImExType
        CtlSingleType.Value = oOBL.Obj_OrderBill.SingleType
        mtCusAgentNo.Value = oOBL.Obj_OrderBill.CusAgentNo
        txtVessleCode.Value = oOBL.Obj_OrderBill.VessleCode
        mtOpWare.Value = oOBL.Obj_OrderBill.OP1No
        clMBLDeliveryType.Value = oOBL.Obj_OrderBill.MBLDeliveryType
        mtFixCarrierNo.Value = oOBL.Obj_Customer.FixCarrierNo
        mtNotifier2.Value = oOBL.Obj_Shipper.Notifier2
        dtArrivedate.Value = oOBL.Obj_OrderBill.ArriveDate
        dtTrcATDDate.Value = oOBL.Obj_OrderBill.TrcATDDate
        mtConsigneePNo.Value = oOBL.Obj_Customer.FixConsigneeNo
        txtQuoteNo.Value = oOBL.Obj_OrderBill.QuotoNo

        mtShipperNo.Value = oOBL.Obj_Shipper.ShipperNo
        ctFixDocType.Value = oOBL.Obj_Customer.FixDocType
        dtFixShippingDate.Value = oOBL.Obj_Customer.FixShippingDate
        txtShipperPersonNo.Value = oOBL.Obj_Shipper.ShipperPersonNo
        txtActShipperNo.Value = oOBL.Obj_Shipper.ActShipperNo
        txtShipperTel.Value = oOBL.Obj_Shipper.Shippertel
        txtShipperFax.Value = oOBL.Obj_Shipper.ShipperFax
        dtStockDate.Value = oOBL.Obj_Stock.StockDate
        mtLoadProvinceNo.Value = oOBL.Obj_Port.LoadProvinceNo
        mtLoadCityNo.Value = oOBL.Obj_Port.LoadCityNo
        mtLoadAreaNo.Value = oOBL.Obj_Port.LoadAreaNo
        dtShippingDate.Value = oOBL.Obj_OrderBill.ShippingDate
        txtShipper.Value = oOBL.Obj_Shipper.Shipper
        txtStockNote.Value = oOBL.Obj_Stock.StockNote
        dtArrivedate.Value = oOBL.Obj_OrderBill.ArriveDate
        dtPortOverDate.Value = oOBL.Obj_OrderBill.PortOverDate

        mtConsigneeNo.Value = oOBL.Obj_Shipper.ConsigneeNo
        ctFixDocIndex.Value = oOBL.Obj_Customer.FixDocIndex
        dtFixArriveDate.Value = oOBL.Obj_Customer.FixArriveDate
        txtConsigneePerson.Value = oOBL.Obj_Shipper.ConsigneePerson
        txtActConsigneeNo.Value = oOBL.Obj_Shipper.ActConsigneeNo
        txtConsigneeTel.Value = oOBL.Obj_Shipper.ConsigneeTel
        txtConsigneeFax.Value = oOBL.Obj_Shipper.ConsigneeTax
        dtStockOutDate.Value = oOBL.Obj_Stock.StockOutDate
        mtDestProvinceNo.Value = oOBL.Obj_Port.DestProvinceNo
        mtDestCityNo.Value = oOBL.Obj_Port.DestCityNo
        mtDestAreaNo.Value = oOBL.Obj_Port.DestAreaNo
        nmDebitCount.Value = oOBL.Obj_Customer.DebitCount
        txtConsignee.Value = oOBL.Obj_Shipper.Consignee
        txtMBLNote.Value = oOBL.Obj_OrderBill.MBLNote
        mtCargoSource.Value = oOBL.Obj_Port.CargoSource
        mtDestination.Value = oOBL.Obj_Port.Destination
        nmCargoItemWT.Value = oOBL.Obj_Quantity.WeightCount
        nmCargoItemQty.Value = oOBL.Obj_Quantity.QuantityCount
        nmVolumnCount.Value = oOBL.Obj_Quantity.VolumnCount
        nmNewWtCount.Value = oOBL.Obj_Quantity.NewWtCount
        txtOrderBillNote.Value = oOBL.Obj_OrderBill.OrderBillNote
        txtMBarCode.Value = oOBL.Obj_OrderBill.MBarCode

        mtSalesNo.Value = oOBL.Obj_OrderBill.SalesNo
        txtOrderAgentNo.Value = oOBL.Obj_OrderBill.OrderAgentNo
        mtWebMBLPersonNo.Value = oOBL.Obj_OrderBill.WebMBLPersonNo
        dtWebMBLDate.Value = oOBL.Obj_OrderBill.WebMBLDate
        txtTrcMBadNote.Value = oOBL.Obj_OrderBill.TrcMBadNote
        ctLockFeeFlag.Value = oOBL.Obj_OrderBill.LockFeeFlag

        ' Ten node groups follow, each with a flag, a person, a planned date and an actual date.
        ' SaveToObj writes none of them back, so they are display-only as far as this page's save
        ' goes.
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

    End Sub
    ''' <summary>
    ''' This mirrors ShowFrObj for the order only. Node fields, OrderBillCode, CusAgentNo and the
    ''' making fields are not written here. The status is written back from the control only for
    ''' a new order; an existing order keeps the status just loaded from the database.
    ''' </summary>
    Private Sub SaveToObj()
        ' Every assignment overwrites the object's value with the control's value, including empty
        ' strings, so clearing a control clears the stored field.
        oOBL.Obj_Customer.FixConsigneeNo = mtConsigneePNo.Value
        oOBL.Obj_OrderBill.SectionNo = mtSectionNo.Value
        oOBL.Obj_OrderBill.SubOrderBillCode = txtSubOderBillCode.Value
        oOBL.Obj_Customer.CustomerCode = txtCustomerCode.Value
        If m_lKeyID <= 0 Then
            oOBL.Obj_OrderBill.StatusOrderBillType = ctOrderBillStatusType.Value
        End If
        oOBL.Obj_OrderBill.ClassNo = mtClassNo.Value
        oOBL.Obj_OrderBill.SubDepNo = mtSubDepNo.Value
        oOBL.Obj_OrderBill.DepartmentNo = mtDepartmentNo.Value
        oOBL.Obj_OrderBill.VANType = ctVANtype.Value
        oOBL.Obj_Customer.CustomerNo = mtCustomerNo.Value
        oOBL.Obj_Customer.SubCustomerNo = mtSubCustomerNo.Value
        oOBL.Obj_Customer.ContactorNo = mtContactor.Value
        oOBL.Obj_Customer.Tel = txtTel.Value
        oOBL.Obj_Customer.Fax = txtFax.Value
        oOBL.Obj_OrderBill.OPNo = mtOpNo.Value
        oOBL.Obj_OrderBill.SubPayModeType = ctSubPayModeType.Value
        oOBL.Obj_OrderBill.OperateType = ctOperateType.Value
        oOBL.Obj_OrderBill.AgentNo = mtAgentNo.Value
        oOBL.Obj_OrderBill.ImExType = ctImExType.Value
        oOBL.Obj_OrderBill.SingleType = CtlSingleType.Value
        oOBL.Obj_OrderBill.VessleCode = txtVessleCode.Value
        oOBL.Obj_OrderBill.OP1No = mtOpWare.Value
        oOBL.Obj_OrderBill.MBLDeliveryType = clMBLDeliveryType.Value
        oOBL.Obj_Customer.FixCarrierNo = mtFixCarrierNo.Value
        oOBL.Obj_Shipper.Notifier2 = mtNotifier2.Value
        oOBL.Obj_OrderBill.TrcATDDate = dtTrcATDDate.Value
        oOBL.Obj_OrderBill.QuotoNo = txtQuoteNo.Value

        oOBL.Obj_Shipper.ShipperNo = mtShipperNo.Value
        oOBL.Obj_Customer.FixDocType = ctFixDocType.Value
        oOBL.Obj_Customer.FixShippingDate = dtFixShippingDate.Value
        oOBL.Obj_Shipper.ShipperPersonNo = txtShipperPersonNo.Value
        oOBL.Obj_Shipper.ActShipperNo = txtActShipperNo.Value
        oOBL.Obj_Shipper.Shippertel = txtShipperTel.Value
        oOBL.Obj_Shipper.ShipperFax = txtShipperFax.Value
        oOBL.Obj_Stock.StockDate = dtStockDate.Value
        oOBL.Obj_Port.LoadProvinceNo = mtLoadProvinceNo.Value
        oOBL.Obj_Port.LoadCityNo = mtLoadCityNo.Value
        oOBL.Obj_Port.LoadAreaNo = mtLoadAreaNo.Value
        oOBL.Obj_OrderBill.ShippingDate = dtShippingDate.Value
        oOBL.Obj_Shipper.Shipper = txtShipper.Value
        oOBL.Obj_Stock.StockNote = txtStockNote.Value
        oOBL.Obj_OrderBill.ArriveDate = dtArrivedate.Value
        oOBL.Obj_OrderBill.PortOverDate = dtPortOverDate.Value

        oOBL.Obj_Shipper.ConsigneeNo = mtConsigneeNo.Value
        oOBL.Obj_Customer.FixDocIndex = ctFixDocIndex.Value
        oOBL.Obj_Customer.FixArriveDate = dtFixArriveDate.Value
        oOBL.Obj_Shipper.ConsigneePerson = txtConsigneePerson.Value
        oOBL.Obj_Shipper.ActConsigneeNo = txtActConsigneeNo.Value
        oOBL.Obj_Shipper.ConsigneeTel = txtConsigneeTel.Value
        oOBL.Obj_Shipper.ConsigneeTax = txtConsigneeFax.Value
        oOBL.Obj_Stock.StockOutDate = dtStockOutDate.Value
        oOBL.Obj_Port.DestProvinceNo = mtDestProvinceNo.Value
        oOBL.Obj_Port.DestCityNo = mtDestCityNo.Value
        oOBL.Obj_Port.DestAreaNo = mtDestAreaNo.Value
        oOBL.Obj_Customer.DebitCount = nmDebitCount.Value
        oOBL.Obj_Shipper.Consignee = txtConsignee.Value
        oOBL.Obj_OrderBill.MBLNote = txtMBLNote.Value
        oOBL.Obj_Port.CargoSource = mtCargoSource.Value
        oOBL.Obj_Port.Destination = mtDestination.Value
        oOBL.Obj_Quantity.WeightCount = nmCargoItemWT.Value
        oOBL.Obj_Quantity.QuantityCount = nmCargoItemQty.Value
        oOBL.Obj_Quantity.VolumnCount = nmVolumnCount.Value
        oOBL.Obj_Quantity.NewWtCount = nmNewWtCount.Value
        oOBL.Obj_OrderBill.OrderBillNote = txtOrderBillNote.Value
        oOBL.Obj_OrderBill.MBarCode = txtMBarCode.Value

        oOBL.Obj_OrderBill.SalesNo = mtSalesNo.Value
        oOBL.Obj_OrderBill.OrderAgentNo = txtOrderAgentNo.Value
        oOBL.Obj_OrderBill.WebMBLPersonNo = mtWebMBLPersonNo.Value
        oOBL.Obj_OrderBill.WebMBLDate = dtWebMBLDate.Value
        oOBL.Obj_OrderBill.TrcMBadNote = txtTrcMBadNote.Value
        ' The saved lock flag decides on the next load whether tab 435 is hidden.
        oOBL.Obj_OrderBill.LockFeeFlag = ctLockFeeFlag.Value

    End Sub
    ''' <summary>
    ''' Fills the fee group only when mtCusAgentNo is empty. It looks up city and area names and
    ''' searches by a route name of the form "loading city-destination". The result goes to both the
    ''' control and the order, even when it is empty.
    ''' </summary>
    Private Sub getmtCusAgentNo()
        Dim strLinerNo As String = mtCusAgentNo.Value
        If strLinerNo.Length <= 0 Then
            Dim strSQL As String = ""
            Dim dtable As DataTable = Nothing
            Dim strLoadCityName As String = ""
            Dim strLoadAreaName As String = ""
            Dim strDestCityName As String = ""
            Dim strDestAreaName As String = ""
            Dim LinerNameC As String = ""
            Dim strLinerNameC1 As String = ""
            Dim lSearchLevel As Integer = 0
            ' Each name lookup uses the first row found, and a code with no match leaves that name
            ' empty.
            strSQL = "select CityNameC from MTCity where CityNo='" & Replace(mtLoadCityNo.Value, "'", "''") & "'"
            dtable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If dtable.Rows.Count > 0 Then
                strLoadCityName = dtable.Rows(0)("CityNameC")
            End If
            strSQL = "select AreaNameC from MTArea where AreaNo='" & Replace(mtLoadAreaNo.Value, "'", "''") & "'"
            dtable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If dtable.Rows.Count > 0 Then
                strLoadAreaName = dtable.Rows(0)("AreaNameC")
            End If
            strSQL = "select CityNameC from MTCity where CityNo='" & Replace(mtDestCityNo.Value, "'", "''") & "'"
            dtable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If dtable.Rows.Count > 0 Then
                strDestCityName = dtable.Rows(0)("CityNameC")
            End If
            strSQL = "select AreaNameC from MTArea where AreaNo='" & Replace(mtDestAreaNo.Value, "'", "''") & "'"
            dtable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If dtable.Rows.Count > 0 Then
                strDestAreaName = dtable.Rows(0)("AreaNameC")
            End If
            ' Nothing is searched without a loading city name. With loading city A and destination
            ' area B the route is "A-B" at level 1. Without an area name it is "A-C" from the
            ' destination city C at level 2.
            If strLoadCityName.Length > 0 Then
                If strDestAreaName.Length > 0 Then
                    LinerNameC = strLoadCityName & "-" & strDestAreaName
                    lSearchLevel = 1
                Else
                    LinerNameC = strLoadCityName & "-" & strDestCityName
                    lSearchLevel = 2
                End If
                strSQL = "select FeeGroupNo from MTFeeGroup"
                strSQL = strSQL & " where CustomerNo='" & Replace(mtCustomerNo.Value, "'", "''") & "'"
                strSQL = strSQL & " and LinerNo=("
                ' The subquery takes one valid liner of class 2 with that name. If none exists,
                ' LinerNo is compared with NULL, the comparison fails and no fee group is found.
                strSQL = strSQL & " select top 1 LinerNo from MTLiner where ClassNo=2 And ValidFlag=1 and LinerNameC ='" & Replace(LinerNameC, "'", "''") & "')"
                dtable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If dtable.Rows.Count > 0 Then
                    strLinerNo = dtable.Rows(0)("FeeGroupNo")
                End If
                '没找到费用组用城市查
                If Not strLinerNo.Length > 0 Then
                    ' The fallback to the city route runs only when the first attempt used the
                    ' area name. A level 2 search that failed has no further step.
                    If lSearchLevel = 1 Then
                        strSQL = "select FeeGroupNo from MTFeeGroup"
                        strSQL = strSQL & " where CustomerNo='" & Replace(mtCustomerNo.Value, "'", "''") & "'"
                        strSQL = strSQL & " and LinerNo=("
                        strSQL = strSQL & " select top 1 LinerNo from MTLiner where ClassNo=2 And ValidFlag=1 and LinerNameC ='" & Replace(strLoadCityName & "-" & strDestCityName, "'", "''") & "')"
                        dtable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                        If dtable.Rows.Count > 0 Then
                            strLinerNo = dtable.Rows(0)("FeeGroupNo")
                        End If
                    End If
                End If
            End If
        End If

        ' The control and the order are set together, so the display matches what will be saved.
        mtCusAgentNo.Value = strLinerNo
        oOBL.Obj_OrderBill.CusAgentNo = strLinerNo
    End Sub

    ''' <summary>
    ''' Adds one cargo item for a new order linked to an OMSLS order, and does so only when a
    ''' material with the OMSLS cargo name and model can be found.
    ''' </summary>
    Private Sub MakeTrkCargoItem(lOrderBillID As Integer)
        If lMyOMSLSID < 1 Then
            Exit Sub
        End If
        Dim OMSLSOrder As New OMSLSOrder
        OMSLSOrder.SetService(G_objService)
        Dim TrkCargoItem As New TrkCargoItem
        TrkCargoItem.SetService(G_objService)

        Dim strSQL As String = ""
        Dim dtable As DataTable = Nothing
        Dim strCargoNameC As String = ""
        If OMSLSOrder.LoadFromDB(lMyOMSLSID) Then
            ' The material name searched is the cargo name and the model joined by one space. For
            ' example, Pump and X1 give "Pump X1".
            strCargoNameC = OMSLSOrder.CargoName & " " & OMSLSOrder.Model
            strSQL = ""
            strSQL = strSQL & vbCrLf & "Select "
            strSQL = strSQL & vbCrLf & "	MTMaterial.MaterialNo,MTMaterial.SBUName,WMSMTPackage.MinCount"
            strSQL = strSQL & vbCrLf & "From "
            strSQL = strSQL & vbCrLf & "	MTMaterial Inner join WMSMTPackage On MTMaterial.WMSPackageID=WMSMTPackage.WMSPackageID"
            strSQL = strSQL & vbCrLf & "Where"
            strSQL = strSQL & vbCrLf & "	MaterialNameC  ='" & Replace(strCargoNameC, "'", "''") & "'"
            dtable = G_objService.DB_ExecSelectSQLTable(strSQL)
            ' With no matching material no cargo item is created, and the order save still counts
            ' as successful.
            If dtable.Rows.Count > 0 Then
                TrkCargoItem.ClearData()
                TrkCargoItem.OrderBillID = lOrderBillID
                ' The first matched material gives the cargo number and package name. Weight,
                ' quantity and volume come from the form controls, not from the OMSLS order.
                TrkCargoItem.TrkCargoNo = dtable.Rows(0)("MaterialNo")
                TrkCargoItem.TrkCargoName = strCargoNameC
                TrkCargoItem.CargoItemPackage = dtable.Rows(0)("SBUName")
                TrkCargoItem.CargoItemWT = nmCargoItemWT.Value
                TrkCargoItem.CargoItemQty = nmCargoItemQty.Value
                TrkCargoItem.CargoItemVol = nmVolumnCount.Value
                TrkCargoItem.SaveToDB()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Locks the form once any transport bill refers to this order. Nothing is checked for a new
    ''' order.
    ''' </summary>
    Private Sub PrvCheck()
        If m_lKeyID > 0 Then
            Dim strSql As String = " select * from trktransbill where orderbillid='" & m_lKeyID & "'"
            Dim dtable As DataTable = G_objService.DB_ExecSelectSQLTable(strSql, False)
            If dtable.Rows.Count > 0 Then
                PageLockForm()
            End If
        End If
    End Sub
    '引入费用组模板
    Private Sub MakeFeetemplate()
        ' A fee group already chosen in the control is kept as it is. Otherwise the first fee
        ' group is looked up with CreditDebitType 1 and type 3 for the sub-customer, matching the
        ' liner number in mtNotifier2 and not empty.
        Dim strLinerNo As String = mtCusAgentNo.Value
        If strLinerNo <> "" Then
            oOBL.Obj_OrderBill.CusAgentNo = strLinerNo
        Else
            Dim sql As String = "select  top 1 FeeGroupNo from  MTFeeGroup  where  CreditDebitType=1 and LinerNo<>''  and LinerNo='" & Replace(mtNotifier2.Value, "'", "''") & "' and MTFeeGroup.FeeGroupType=3 And MTFeeGroup.CustomerNo='" & Replace(mtSubCustomerNo.Value, "'", "''") & "'"
            Dim dt As New DataTable
            dt = G_objService.DB_ExecSelectSQLTable(sql, False)
            If dt.Rows.Count > 0 Then
                strLinerNo = dt.Rows(0)(0).ToString
                strLinerNo = Trim(strLinerNo)
            End If
            ' When the lookup finds nothing, an empty string is written to both the control and
            ' the order, so the order's fee group is cleared.
            mtCusAgentNo.Value = strLinerNo
            oOBL.Obj_OrderBill.CusAgentNo = strLinerNo
        End If
    End Sub
    '加载运价模板
    Private Sub MakeOrderLinerFee()
        ' Runs only when the order has no fee group yet. Unlike MakeFeetemplate, it searches by
        ' the main customer rather than the sub-customer, and it leaves the value unchanged when
        ' no row is found.
        Dim strSQL As String = ""
        Dim dtable As DataTable = Nothing
        If oOBL.Obj_OrderBill.CusAgentNo.Length <= 0 Then
            strSQL = ""
            strSQL = strSQL & vbCrLf & "Select"
            strSQL = strSQL & vbCrLf & "	Top 1 FeeGroupNo"
            strSQL = strSQL & vbCrLf & "From "
            strSQL = strSQL & vbCrLf & "	MTFeeGroup"
            strSQL = strSQL & vbCrLf & "Where "
            strSQL = strSQL & vbCrLf & "    CreditDebitType=1 and FeeGroupType=3 And "
            strSQL = strSQL & vbCrLf & "	CustomerNo='" & Replace(mtCustomerNo.Value, "'", "''") & "' "
            strSQL = strSQL & vbCrLf & "	And LinerNo='" & Replace(mtNotifier2.Value, "'", "''") & "'"
            dtable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If dtable.Rows.Count > 0 Then
                ' SB_MyTrim trims the stored fee group number, in the same way as MakeFeetemplate.
                oOBL.Obj_OrderBill.CusAgentNo = G_objService.SB_MyTrim(dtable.Rows(0)("FeeGroupNo"))
            End If
        End If
    End Sub

End Class
