' Serves an edit page for one master bill held in a AWFMSMain.SvcCBWholeBill object, which every
' method shares through oOBL. Page_Load reads MainKey and OldKey from the request. On the first
' request it does one of three things: loads the existing record, fills defaults for a new one, or
' loads the OldKey record as a template for a copy; ShowFrObj then pushes the object into the
' controls. On save, DoSave reloads or clears the object, checks the stored edit timestamp and a
' duplicate rule, lets SaveToObj pull the control values back, and writes through SaveToDB.
' ViewState carries the loaded timestamp and vessel values from the first request to the save
' postback.
Imports ADODB
Public Class FMSMBLAERec
    Inherits AWWebSvrCtl.SysPageBase

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Holds the whole bill and its parts: order bill, port, shipper, quantity and sub-quantity.
    ''' Every method reads and writes this one instance, and it is given the service through
    ''' SetService before any load or save.
    ''' </summary>
    Public oOBL As New AWFMSMain.SvcCBWholeBill
    Public HBL As New AWFMSMain.SvcHBill
    ''' <summary>
    ''' Key of a record to use as a copy template; only acted on during the first request.
    ''' </summary>
    Public lOldKey As Integer
    ''' <summary>
    ''' Parsed from the query on every request; a value above 0 means an existing record is edited,
    ''' and anything else sends a save down the create branch.
    ''' </summary>
    Public lMainKey As Integer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: 该方法调用是 Web 窗体设计器所必需的
        '不要使用代码编辑器修改它
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on every request. It loads or defaults the record only on the first request, then sets
    ''' up the tab, client events and locks each time, ending with the permission and user-group
    ''' checks.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oOBL.SetService(G_objService)
        ' SB_MyVal turns the raw query value into a number; for example ?MainKey=15 gives 15 and
        ' the edit path.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lOldKey = G_objService.SB_MyVal(Request("OldKey"))

        ' Loading and defaulting happen only here; on postbacks the controls keep their posted
        ' values and the new oOBL stays empty until DoSave fills it.
        If Not Page.IsPostBack Then
            If lMainKey > 0 Then
                If oOBL.LoadFromDB(lMainKey) Then
                    ' The edit timestamp is kept so DoSave can tell whether the record changed in
                    ' the database between this load and the save.
                    ViewState("OBLTimeStamp") = oOBL.Obj_OrderBill.EditTimeStamp
                    ' Baseline vessel values that DoSave compares against when it logs vessel
                    ' changes.
                    ViewState("VessleNo") = oOBL.Obj_OrderBill.VessleNo
                    ViewState("VessleName") = oOBL.Obj_OrderBill.VessleName
                    ShowFrObj()
                    ' A record with MBLCloseFlag 1 is shown locked.
                    If oOBL.Obj_OrderBill.MBLCloseFlag = 1 Then
                        PageLockForm()
                    End If
                    ' Tab parameters 1 to 3 carry the record's type values; parameter 0 is set on
                    ' every request further down.
                    CtlTabExt1.TabPara(1) = oOBL.Obj_OrderBill.AirSeaType
                    CtlTabExt1.TabPara(2) = oOBL.Obj_OrderBill.ImExType
                    CtlTabExt1.TabPara(3) = oOBL.Obj_OrderBill.IOType

                    ' When UnLock reports failure the form is locked as well.
                    If Not oOBL.UnLock(lMainKey) Then
                        PageLockForm()
                    End If
                Else
                    ' On a failed load the error goes both to m_strErrorMsg and straight into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oOBL.ErrorMessage
                    Response.Write(oOBL.ErrorMessage)
                End If
            Else
                ' New record defaults: operator and maker both come from login parameter 101 and
                ' the department from parameter 100. The type pair is AirSeaType 1 and ImExType 0,
                ' the same pair DoSave forces on create.
                oOBL.Obj_OrderBill.OpNo = G_objService.LG_GetParaStr(101)

                oOBL.Obj_OrderBill.DepartmentNo = G_objService.LG_GetParaStr(100)
                oOBL.Obj_OrderBill.MakingDate = Now()
                oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOBL.Obj_OrderBill.AirSeaType = 1
                oOBL.Obj_OrderBill.ImExType = 0
                ShowFrObj()
            End If

            ' Copy path opened by BtnCopy. It runs after the branch above, so when OldKey is
            ' given, its record replaces whatever was just shown.
            If lOldKey > 0 Then

                If oOBL.LoadFromDB(lOldKey) Then

                    ' The template keeps its parties, ports and notes. It resets the type pair,
                    ' close flag, maker and making date, zeroes the four pre quantities, and
                    ' blanks the vessel, carrier, bill and DR codes so none of them carry over.
                    oOBL.Obj_OrderBill.AirSeaType = 1
                    oOBL.Obj_OrderBill.ImExType = 0
                    oOBL.Obj_OrderBill.MBLCloseFlag = 0
                    oOBL.Obj_OrderBill.MakingDate = Now()
                    oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(101)

                    oOBL.Obj_OrderBill.PreQty = 0
                    oOBL.Obj_OrderBill.PreWT = 0
                    oOBL.Obj_OrderBill.PreVol = 0
                    oOBL.Obj_OrderBill.PreFeeWeightCount = 0
                    oOBL.Obj_OrderBill.VessleName = ""
                    oOBL.Obj_OrderBill.VessleNo = ""
                    oOBL.Obj_OrderBill.AirCarrierCode = ""
                    oOBL.Obj_OrderBill.OrderBillCode = ""
                    oOBL.Obj_OrderBill.DRCode = ""

                    ' Nothing here sets a key, so the next save takes DoSave's create branch
                    ' whenever lMainKey is not above 0.
                    ShowFrObj()

                End If
            End If


        Else

        End If

        ' Everything from here down runs on every request, postbacks included; 70121 is the same
        ' page index PrvCheck uses.
        CtlTabExt1.FormPageIndex = 70121
        CtlTabExt1.TabPara(0) = lMainKey

        mtShipperNo.SelPara = "ShipperNo"
        mtConsigneeNo.SelPara = "ConsigneeNo"
        mtNotifierNo.SelPara = "NotifierNo"
        ' AttEvents strings are event|script-function pairs. Blur on the DR code, and keyup on the
        ' weight, volume and fee-weight fields, call client-side checks.
        txtDRCode.AttEvents = "onblur|OnCheckAirMBLCode()"

        Me.nmPreWT.AttEvents = "onkeyup|OnCheckFeeWeightCount()"
        Me.nmPreVol.AttEvents = "onkeyup|OnCheckFeeWeightCount()"

        Me.nmPreFeeWeightCount.AttEvents = "onkeyup|OnCheckAirBLFeeCount()"
        '对于MBL提单 如果有人员进行操作 操作完毕 需要将锁打开
        m_lInputChkIdx = 5005 '一定要做唯一性设置
        ' Comes after the locks applied earlier in this method, so the copy button is unlocked
        ' again even on a closed record.
        PageUnLockCtrl(Me.BtnCopy)


        PrvCheck()


        '临时增加一个规则
        Dim ss As String
        ' Single quotes in login parameter 101 are doubled before it goes into the SQL literal;
        ' for example ab'c becomes ab''c.
        ss = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        Dim rs As Recordset
        rs = G_objService.DB_ExecSelectSQL(ss, False)
        ' Only the first returned row is examined; with no row the form is left as it is.
        If Not rs.EOF Then
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 38 Then '查询权限组
                Me.PageLockForm()
            End If
        End If
    End Sub

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtOrderBillCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtAirCarrierCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtDRCode As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents cWholePartType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtLatestPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtLatestDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents cAirSeaType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents cImExType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtMBLNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtOPDepNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtOpNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtMakingPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMakingDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtLoadingPortNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtMiddlePortNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtMiddlePort1No As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtMiddlePort2No As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtDeliveryPortNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtVessleNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtVessleName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtCarrierNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtShippingDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtArriveDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtATDDate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtATADate As AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents cSingleType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctTransModeType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents cFCLFlag As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents cMstPayModeType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmPreQty As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmPreWT As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmPreVol As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmPreFeeWeightCount As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmSubQty As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmSubWT As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmSubVol As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents mtPackageNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtTurnoffNo As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtAllContainerChar As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtBookingAgentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtAgentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtShipperNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtConsigneeNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtShipper As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtConsignee As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtNotifierNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtOBLFeeNote As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtNotifier As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtCargoName As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtMark As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtWearHouseNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtDepartmentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtCusLinkManNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtCusAgentTel As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtCusAgentQQ As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtCusAgentMail As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtOPAgentNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtOPLinkManNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtOPAgentTel As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtOPAgentQQ As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtOPAgentMail As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents CtlTabExt1 As AWWebSvrCtl.CustomControls.CtlTabExt
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnCopy As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The return value of DoSave is not used here; its outcome shows only through alerts,
    ''' m_strErrorMsg or PageAfterSaveInit.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    Private Sub BtnCopy_ServerClick(sender As Object, e As EventArgs) Handles BtnCopy.ServerClick
        ' GetLeftPart(UriPartial.Path) drops the current query string, so the new window gets
        ' OldKey alone, with no MainKey, and opens as a copy of this record.
        If lMainKey > 0 Then
            Response.Write("<script>window.open('" & Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?OldKey=" & lMainKey & "',"","");</script>")
        Else
            Response.Write("<script>alert('主键值不存在!');</script>")

        End If
    End Sub

    ''' <summary>
    ''' Saves the posted form. With a key it reloads the record, checks the timestamp, merges the
    ''' form in and updates it; without one it builds a new object from the form. Both branches stop
    ''' early with an alert when the duplicate check fails.
    ''' </summary>
    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            oOBL.SetService(G_objService)
            ' The status is set before LoadFromDB, on a fresh object since oOBL is recreated on
            ' each postback.
            oOBL.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.ssReadOnly
            If oOBL.LoadFromDB(lMainKey) Then
                ' The timestamp kept in ViewState at first load must still equal the one now in
                ' the database; if another save changed it, this save stops and the user is told
                ' to refresh.
                If ViewState("OBLTimeStamp") <> oOBL.Obj_OrderBill.EditTimeStamp Then
                    Response.Write("<script>alert('页面过期，请重新刷新！');</script>")

                    DoSave = False
                    Exit Function
                End If
                '保存AWFMSMain.SvcCBWholeBill
                oOBL.Obj_OrderBill.PreFlag = oOBL.Obj_OrderBill.ChkPreFlag(lMainKey, nmPreQty.Value, nmPreWT.Value, nmPreVol.Value)
                ' Before this, PreFlag is computed from the posted pre quantity, weight and
                ' volume, ahead of SaveToObj copying in the rest of the form.
                oOBL.Obj_OrderBill.LatestDate = Now()
                oOBL.Obj_OrderBill.LatestPersonNo = G_objService.LG_GetParaStr(101)
                ' SaveToObj overwrites the loaded values with the form's. Fields it never touches,
                ' such as the timestamp and MBLCloseFlag, keep their database values.
                SaveToObj()
                ' A False result from ISRepeat, given the type, DR code and this record's key,
                ' stops the save and shows the object's ErrorMessage in an alert.
                If oOBL.Obj_OrderBill.ISRepeat(oOBL.Obj_OrderBill.AirSeaType, oOBL.Obj_OrderBill.DRCode, lMainKey) = False Then
                    Response.Write("<script>alert('" & oOBL.Obj_OrderBill.ErrorMessage & "');</script>")
                    DoSave = False
                    Exit Function
                End If
                ' A failed write only sets m_strErrorMsg; on success PageAfterSaveInit receives
                ' the saved record ID.
                If Not oOBL.SaveToDB() Then
                    m_strErrorMsg = "Save Data Error!" & oOBL.ErrorMessage
                Else
                    PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID, "", 0)
                End If
            Else
            End If
        Else
            '保存AWFMSMain.SvcCBWholeBill
            oOBL.SetService(G_objService)
            ' ClearData empties the object before the form is copied in, and ssCreating marks it
            ' as new before saving.
            oOBL.ClearData()
            oOBL.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.ssCreating
            SaveToObj()
            ' Applied after SaveToObj, so whatever type pair the form posted is replaced by 1 and
            ' 0 on every new record.
            oOBL.Obj_OrderBill.AirSeaType = 1
            oOBL.Obj_OrderBill.ImExType = 0
            ' -1 stands where the edit branch passes lMainKey, since this record has no key yet.
            If oOBL.Obj_OrderBill.ISRepeat(oOBL.Obj_OrderBill.AirSeaType, oOBL.Obj_OrderBill.DRCode, -1) = False Then
                Response.Write("<script>alert('" & oOBL.Obj_OrderBill.ErrorMessage & "');</script>")
                DoSave = False
                Exit Function
            End If
            If Not oOBL.SaveToDB() Then
                m_strErrorMsg = "Save Data Error!" & oOBL.ErrorMessage
            Else
                ' ViewState holds the vessel values last shown by ShowFrObj. On a copy they were
                ' blanked, so any vessel entered is logged as a change from empty to the new
                ' value.
                If ViewState("VessleNo") <> oOBL.Obj_OrderBill.VessleNo Then
                    AWSvcMain.SvcOrderBill.OrderbillLog(G_objService, oOBL.Obj_OrderBill.OrderBillID, "航名从" & ViewState("VessleNo") & "改为" & oOBL.Obj_OrderBill.VessleNo)
                End If
                If ViewState("VessleName") <> oOBL.Obj_OrderBill.VessleName Then
                    AWSvcMain.SvcOrderBill.OrderbillLog(G_objService, oOBL.Obj_OrderBill.OrderBillID, "航次从" & ViewState("VessleName") & "改为" & oOBL.Obj_OrderBill.VessleName)
                End If
                PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID, "", 0)

            End If
        End If
    End Function
    ''' <summary>
    ''' Copies oOBL into the controls, part by part, and refreshes the vessel baseline in ViewState.
    ''' The three Sub quantity fields are display only, because SaveToObj never reads them back.
    ''' </summary>
    Private Sub ShowFrObj()


        txtAirCarrierCode.Value = oOBL.Obj_OrderBill.AirCarrierCode
        txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
        txtDRCode.Value = oOBL.Obj_OrderBill.DRCode
        cAirSeaType.Value = oOBL.Obj_OrderBill.AirSeaType
        cImExType.Value = oOBL.Obj_OrderBill.ImExType
        mtWearHouseNo.Value = oOBL.Obj_OrderBill.WearHouseNo
        cWholePartType.Value = oOBL.Obj_OrderBill.WholePartType
        mtDepartmentNo.Value = oOBL.Obj_OrderBill.DepartmentNo
        '港口信息
        mtLoadingPortNo.Value = oOBL.Obj_Port.LoadingPortNo
        mtMiddlePortNo.Value = oOBL.Obj_Port.MiddlePortNo
        mtMiddlePort1No.Value = oOBL.Obj_Port.MiddlePort1No
        mtMiddlePort2No.Value = oOBL.Obj_Port.MiddlePort2No
        mtDeliveryPortNo.Value = oOBL.Obj_Port.DeliveryPortNo
        mtMakingPersonNo.Value = oOBL.Obj_OrderBill.MakingPersonNo
        dtMakingDate.Value = oOBL.Obj_OrderBill.MakingDate
        mtCarrierNo.Value = oOBL.Obj_OrderBill.CarrierNo
        mtOpNo.Value = oOBL.Obj_OrderBill.OpNo
        cFCLFlag.Value = oOBL.Obj_OrderBill.FCLFlag
        cMstPayModeType.Value = oOBL.Obj_OrderBill.MstPayModeType
        nmPreQty.Value = oOBL.Obj_OrderBill.PreQty
        nmPreWT.Value = oOBL.Obj_OrderBill.PreWT
        nmPreVol.Value = oOBL.Obj_OrderBill.PreVol
        nmPreFeeWeightCount.Value = oOBL.Obj_OrderBill.PreFeeWeightCount
        ' These come from Obj_SubQty rather than the order bill, so they reflect whatever that
        ' part holds after the load.
        nmSubQty.Value = oOBL.Obj_SubQty.QuantityCount
        nmSubWT.Value = oOBL.Obj_SubQty.WeightCount
        nmSubVol.Value = oOBL.Obj_SubQty.VolumnCount
        mtBookingAgentNo.Value = oOBL.Obj_OrderBill.BookingAgentNo
        mtCusLinkManNo.Value = oOBL.Obj_OrderBill.CusLinkManNo
        txtCusAgentTel.Value = oOBL.Obj_OrderBill.CusAgentTel
        txtCusAgentQQ.Value = oOBL.Obj_OrderBill.CusAgentQQ
        txtCusAgentMail.Value = oOBL.Obj_OrderBill.CusAgentMail
        mtOPAgentNo.Value = oOBL.Obj_OrderBill.OPAgentNo
        mtOPLinkManNo.Value = oOBL.Obj_OrderBill.OPLinkManNo
        txtOPAgentTel.Value = oOBL.Obj_OrderBill.OPAgentTel
        txtOPAgentQQ.Value = oOBL.Obj_OrderBill.OPAgentQQ
        txtOPAgentMail.Value = oOBL.Obj_OrderBill.OPAgentMail
        mtAgentNo.Value = oOBL.Obj_OrderBill.AgentNo
        mtShipperNo.Value = oOBL.Obj_Shipper.ShipperNo
        mtNotifierNo.Value = oOBL.Obj_Shipper.NotifierNo
        txtShipper.Value = oOBL.Obj_Shipper.Shipper
        txtNotifier.Value = oOBL.Obj_Shipper.Notifier
        mtConsigneeNo.Value = oOBL.Obj_Shipper.ConsigneeNo
        txtConsignee.Value = oOBL.Obj_Shipper.Consignee
        txtOBLFeeNote.Value = oOBL.Obj_OrderBill.OBLFeeNote
        txtMark.Value = oOBL.Obj_Shipper.Mark
        txtCargoName.Value = oOBL.Obj_Shipper.CargoName
        txtMBLNote.Value = oOBL.Obj_OrderBill.MBLNote
        dtShippingDate.Value = oOBL.Obj_OrderBill.ShippingDate
        dtArriveDate.Value = oOBL.Obj_OrderBill.ArriveDate
        dtATDDate.Value = oOBL.Obj_OrderBill.ATDDate
        dtATADate.Value = oOBL.Obj_OrderBill.ATADate
        txtVessleName.Value = oOBL.Obj_OrderBill.VessleName
        ' Resets the baseline that DoSave's create branch compares against when writing the vessel
        ' log.
        ViewState("VessleNo") = oOBL.Obj_OrderBill.VessleNo
        ViewState("VessleName") = oOBL.Obj_OrderBill.VessleName
        cSingleType.Value = oOBL.Obj_OrderBill.SingleType
        txtTurnoffNo.Value = oOBL.Obj_OrderBill.TurnoffNo
        mtPackageNo.Value = oOBL.Obj_Quantity.PackageNo
        ctTransModeType.Value = oOBL.Obj_OrderBill.TransModeType
        mtOPDepNo.Value = oOBL.Obj_OrderBill.OPDepNo
        mtVessleNo.Value = oOBL.Obj_OrderBill.VessleNo

    End Sub


    ''' <summary>
    ''' The reverse of ShowFrObj for the editable fields. It leaves the timestamp, close flag,
    ''' PreFlag and latest person and date alone, so DoSave sets those itself.
    ''' </summary>
    Private Sub SaveToObj()
        oOBL.Obj_OrderBill.VessleNo = mtVessleNo.Value
        oOBL.Obj_OrderBill.OPDepNo = mtOPDepNo.Value
        oOBL.Obj_OrderBill.VessleName = txtVessleName.Value
        oOBL.Obj_OrderBill.AirCarrierCode = txtAirCarrierCode.Value
        oOBL.Obj_OrderBill.OrderBillCode = txtOrderBillCode.Value
        oOBL.Obj_OrderBill.DRCode = txtDRCode.Value
        oOBL.Obj_OrderBill.AirSeaType = cAirSeaType.Value
        oOBL.Obj_OrderBill.ImExType = cImExType.Value
        oOBL.Obj_OrderBill.WearHouseNo = mtWearHouseNo.Value
        oOBL.Obj_OrderBill.WholePartType = cWholePartType.Value
        oOBL.Obj_OrderBill.DepartmentNo = mtDepartmentNo.Value
        oOBL.Obj_Port.LoadingPortNo = mtLoadingPortNo.Value
        oOBL.Obj_Port.MiddlePortNo = mtMiddlePortNo.Value
        oOBL.Obj_Port.MiddlePort1No = mtMiddlePort1No.Value
        oOBL.Obj_Port.MiddlePort2No = mtMiddlePort2No.Value
        oOBL.Obj_Port.DeliveryPortNo = mtDeliveryPortNo.Value
        oOBL.Obj_OrderBill.MakingPersonNo = mtMakingPersonNo.Value
        oOBL.Obj_OrderBill.CarrierNo = mtCarrierNo.Value
        oOBL.Obj_OrderBill.OpNo = mtOpNo.Value
        oOBL.Obj_OrderBill.FCLFlag = cFCLFlag.Value
        oOBL.Obj_OrderBill.MstPayModeType = cMstPayModeType.Value
        oOBL.Obj_OrderBill.PreQty = nmPreQty.Value
        oOBL.Obj_OrderBill.PreWT = nmPreWT.Value
        oOBL.Obj_OrderBill.PreVol = nmPreVol.Value
        oOBL.Obj_OrderBill.PreFeeWeightCount = nmPreFeeWeightCount.Value

        oOBL.Obj_OrderBill.BookingAgentNo = mtBookingAgentNo.Value
        oOBL.Obj_OrderBill.CusLinkManNo = mtCusLinkManNo.Value
        oOBL.Obj_OrderBill.CusAgentTel = txtCusAgentTel.Value
        oOBL.Obj_OrderBill.CusAgentQQ = txtCusAgentQQ.Value
        oOBL.Obj_OrderBill.CusAgentMail = txtCusAgentMail.Value
        oOBL.Obj_OrderBill.OPAgentNo = mtOPAgentNo.Value
        oOBL.Obj_OrderBill.OPLinkManNo = mtOPLinkManNo.Value
        oOBL.Obj_OrderBill.OPAgentTel = txtOPAgentTel.Value
        oOBL.Obj_OrderBill.OPAgentQQ = txtOPAgentQQ.Value
        oOBL.Obj_OrderBill.OPAgentMail = txtOPAgentMail.Value
        oOBL.Obj_OrderBill.AgentNo = mtAgentNo.Value
        oOBL.Obj_Shipper.ShipperNo = mtShipperNo.Value
        oOBL.Obj_Shipper.NotifierNo = mtNotifierNo.Value
        oOBL.Obj_Shipper.Shipper = txtShipper.Value
        oOBL.Obj_Shipper.Notifier = txtNotifier.Value
        oOBL.Obj_Shipper.ConsigneeNo = mtConsigneeNo.Value
        oOBL.Obj_Shipper.Consignee = txtConsignee.Value
        oOBL.Obj_OrderBill.OBLFeeNote = txtOBLFeeNote.Value
        oOBL.Obj_Shipper.Mark = txtMark.Value
        oOBL.Obj_Shipper.CargoName = txtCargoName.Value
        oOBL.Obj_OrderBill.MBLNote = txtMBLNote.Value
        oOBL.Obj_OrderBill.ShippingDate = dtShippingDate.Value
        oOBL.Obj_OrderBill.ArriveDate = dtArriveDate.Value
        oOBL.Obj_OrderBill.ATDDate = dtATDDate.Value
        oOBL.Obj_OrderBill.ATADate = dtATADate.Value
        oOBL.Obj_OrderBill.SingleType = cSingleType.Value
        oOBL.Obj_OrderBill.TurnoffNo = txtTurnoffNo.Value
        ' MakingDate is read back from the form, so a new record keeps the default shown at first
        ' load unless the user changed it.
        oOBL.Obj_OrderBill.MakingDate = dtMakingDate.Value
        oOBL.Obj_Quantity.PackageNo = mtPackageNo.Value
        oOBL.Obj_OrderBill.TransModeType = ctTransModeType.Value

    End Sub

    ''' <summary>
    ''' Runs on every request after the form is set up, checking page 70121 against oOBL's order
    ''' bill as it stands at that point.
    ''' </summary>
    Private Sub PrvCheck()
        ' 权限检查
        Me.PageChkPrvObject(70121, oOBL.Obj_OrderBill)
    End Sub

End Class
