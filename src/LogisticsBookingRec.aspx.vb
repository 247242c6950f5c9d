Imports System.Web

Partial Class LogisticsBookingRec
    Inherits AWWebSvrCtl.SysPageBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Shared order object that Page_Load, DoSave, ShowFrObj and SaveToObj all work on. ASP.NET
    ''' builds a new page instance for each request, so this object starts fresh every time. Between
    ''' postbacks, its data survives only in the page controls or through LoadFromDB.
    ''' </summary>
    Protected oOMSLS As New AWFMSMain.OMSLSOrder
    Public oHBL As New AWFMSMain.SvcCBPartBill
    ''' <summary>
    ''' Both keys are re-read on every request in Page_Load. A positive lMainKey means an existing
    ''' order is being edited, and DoSave updates it; a positive lOldKey means an order is being
    ''' copied into a new one.
    ''' </summary>
    Public lMainKey As Integer, lOldKey As Integer
    Public strCheckForm As String

    Private Sub Page_Init(sender As System.Object, e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: 该方法调用是 ASP.NET Web 窗体设计器所必需的
        '不要使用代码编辑器修改它。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Chooses one of three modes on the first request: edit (MainKey), new (no MainKey), or copy
    ''' (OldKey). It then sets up the selectors and tab control and runs the permission and
    ''' user-group checks on every request, postbacks included.
    ''' </summary>
    Private Sub Page_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Binds the order object to the shared service before any LoadFromDB call below.
        oOMSLS.SetService(G_objService)

        ' Request(...) looks in the query string, form, cookies and server variables. Only a
        ' converted value above zero is acted on below.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lOldKey = G_objService.SB_MyVal(Request("OldKey"))

        ' Controls are filled from the object only on the first request. On a postback they keep
        ' the posted values, which SaveToObj later reads.
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oOMSLS.LoadFromDB(lMainKey) Then
                    Dim strAllConainerChar As String = ""
                    ' Getbox is given the key and an empty string; whatever that string holds
                    ' afterwards is copied into txtAllContainerChar.
                    oOMSLS.Getbox(lMainKey, strAllConainerChar)
                    txtAllContainerChar.Value = strAllConainerChar
                    ShowFrObj()
                    ' When ChkJOBVisiable returns False, the whole form is locked. Unlocking
                    ' CtlTabExt1 afterwards keeps its tabs usable, so the unlock must come after
                    ' PageLockForm.
                    If oOMSLS.ChkJOBVisiable(lMainKey) = False Then
                        Me.PageLockForm()

                        CtlTabExt1.Locked = False
                    End If
                Else
                    ' The error text is kept for the page and also written straight into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oOMSLS.ErrorMessage

                    Response.Write(oOMSLS.ErrorMessage)
                End If

                ' The order code and PO/SO number are made read-only in edit mode, whether or not
                ' the load succeeded.
                txtPOSONo.Locked = True
                txtLSOrderCode.Locked = True

            Else
                ' New-order defaults: HOPNo and MakingPersonNo both take parameter 101, and both
                ' department fields take parameter 100. AirSeaType and ImExType start at -1.
                ' ShowFrObj then shows these defaults.
                oOMSLS.HOPNo = G_objService.LG_GetParaStr(101)
                oOMSLS.OPDepNo = G_objService.LG_GetParaStr(100)
                oOMSLS.OPDep1No = G_objService.LG_GetParaStr(100)
                oOMSLS.AsignType = 1
                oOMSLS.MakingDate = Now
                oOMSLS.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOMSLS.OMSTransModeType = 18
                oOMSLS.AirSeaType = -1
                oOMSLS.ImExType = -1
                ShowFrObj()
            End If
            ' Copy mode loads the source order over the defaults just set. It then resets the
            ' creation stamp, the totals, the codes and the five flags before showing the result.
            ' With no MainKey, lMainKey stays 0, so saving takes the insert path in DoSave. For
            ' example, ?OldKey=57 shows order 57 with an empty order code, and Save creates a new
            ' order. If both keys are present, this block also runs after the edit load.
            If lOldKey > 0 Then
                If oOMSLS.LoadFromDB(lOldKey) Then
                    oOMSLS.MakingDate = Now
                    oOMSLS.MakingPersonNo = G_objService.LG_GetParaStr(101)
                    oOMSLS.QtyCount = 0
                    oOMSLS.WeightCount = 0
                    oOMSLS.VolCount = 0
                    oOMSLS.SmallNum = 0

                    oOMSLS.LSOrderCode = ""
                    oOMSLS.POSONo = ""
                    oOMSLS.isTruck = 0
                    oOMSLS.isAbroadTruck = 0
                    oOMSLS.isStock = 0
                    oOMSLS.isDanger = 0
                    oOMSLS.isCon = 0
                    ShowFrObj()

                End If
            End If
        Else

        End If

        ' Selector parameters are set outside the IsPostBack test, so they hold on every request.
        mtCustomerNo.SelPara = "CustomerNo"
        mtAgentNo.SelPara = "AgentNo"
        mtActShipperNo.SelPara = "ActShipperNo"
        mtContactor.SelPara = "Contactor"
        mtContactor1.SelPara = "Contactor1"
        mtContactor2.SelPara = "Contactor2"
        mtSalesNo.SelPara = "SalesNo"
        mtDepartmentNo.SelPara = "DepartmentNo"
        ' Limits customer choices to objects whose ObjTypeIdx has bit 0 set (Power(2,0) is 1) and
        ' that are linked to the department in parameter 100. Single quotes are doubled inside the
        ' SQL literal, so O'X becomes 'O''X'.
        mtCustomerNo.AttSQL = "And (ObjTypeIdx & Power(2,0))!=0 And MTObject.ObjectNo in (select ObjectNo  from TsObjDepartment where DepartmentNo='" & Replace(G_objService.LG_GetParaStr(100), "'", "''") & "')  "
        CtlTabExt1.FormPageIndex = 70101


        ' On the first request these read the values ShowFrObj just put in the controls; on a
        ' postback they read the posted values.
        CtlTabExt1.TabPara(0) = lMainKey
        CtlTabExt1.TabPara(1) = ctAirSeaType.Value
        CtlTabExt1.TabPara(2) = ctImExType.Value

        CtlTabExt1.TabPara(3) = ctSupplyType.Value
        ' The copy button is unlocked before the permission check runs.
        Me.PageUnLockCtrl(BtnCopy)
        '增加权限管理
        m_lInputChkIdx = 5001
        PrvCheck()

        Dim m_strDeptNo As String = G_objService.LG_GetParaStr(111)
        ' Looks up the logged-in user's group from parameter 101, with quotes doubled as above.
        ' Only the first returned row is examined, and group 38 locks the whole form. Because this
        ' runs last, it comes after the permission check and the copy-button unlock.
        Dim strUGSql As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        Dim rsUG As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strUGSql, False)
        If rsUG.EOF = False Then
            If G_objService.SB_MyVal(rsUG.Fields("UserGroupNo").Value) = 38 Then
                Me.PageLockForm()
            End If
        End If
        rsUG.Close()
    End Sub

    ''' <summary>
    ''' The Boolean result of DoSave is ignored here.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As System.EventArgs) Handles BtnSave.ServerClick
        Call DoSave()
    End Sub

    ''' <summary>
    ''' Update path: reloads the stored order so that fields the page does not show keep their saved
    ''' values. It then overwrites the object from the controls, stamps the latest date and person,
    ''' saves, and redirects. Insert path: clears the object, fills it from the controls, gives it a
    ''' generated order code, saves, and redirects. Errors are left in m_strErrorMsg.
    ''' </summary>
    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            oOMSLS.SetService(G_objService)
            oOMSLS.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.objLocked

            If oOMSLS.LoadFromDB(lMainKey) Then

                Call SaveToObj()


                oOMSLS.LatestDate = Now
                oOMSLS.LatestPersonNo = G_objService.LG_GetParaStr(101)

                If oOMSLS.SaveToDB() Then
                    ' GetLeftPart(UriPartial.Path) keeps the scheme, host and path but drops the
                    ' old query string. The reload therefore carries only MainKey and opens the
                    ' saved order in edit mode.
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=" & oOMSLS.OMSLSOrderID & "';</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" & oOMSLS.ErrorMessage
                End If

            Else
                m_strErrorMsg = "Load Data Error!" & oOMSLS.ErrorMessage
            End If
        Else
            oOMSLS.SetService(G_objService)
            ' ClearData(False) resets the object before a new order is built from the controls.
            oOMSLS.ClearData(False)

            oOMSLS.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.objNew
            Call SaveToObj()

            '调用单号编码

            oOMSLS.LSOrderCode = AWFMSMain.SvcComm.MakeLSCode(G_objService)
            ' Exit Function on failure means the success script below runs only after a successful
            ' save. By then OMSLSOrderID holds the new order's id.
            If oOMSLS.SaveToDB() Then
            Else
                m_strErrorMsg = "Save Data Error!" & oOMSLS.ErrorMessage
                Exit Function
            End If
            Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=" & oOMSLS.OMSLSOrderID & "';</script>")
        End If


    End Function


    ''' <summary>
    ''' Opens the same page in a new window with ?OldKey set to the current key, which Page_Load
    ''' treats as copy mode. Without a saved key, it only shows an alert that the key does not
    ''' exist.
    ''' </summary>
    Private Sub BtnCopy_ServerClick(sender As Object, e As System.EventArgs) Handles BtnCopy.ServerClick
        If lMainKey > 0 Then
            Response.Write("<script>window.open('" & Request.Url.GetLeftPart(System.UriPartial.Path).ToString() & "?OldKey=" & lMainKey & "',"","");</script>")
        Else
            Response.Write("<script>alert('主键值不存在!');</script>")
        End If


    End Sub
    ''' <summary>
    ''' Copies the order object into the controls, mirroring SaveToObj. A flag stored as 1 checks
    ''' its box; any other value leaves it unchecked.
    ''' </summary>
    Private Sub ShowFrObj()

        isTruck.Checked = IIf(oOMSLS.isTruck = 1, True, False)
        isAbroadTruck.Checked = IIf(oOMSLS.isAbroadTruck = 1, True, False)
        isStock.Checked = IIf(oOMSLS.isStock = 1, True, False)
        isDanger.Checked = IIf(oOMSLS.isDanger = 1, True, False)
        isCon.Checked = IIf(oOMSLS.isCon = 1, True, False)

        txtShiprevotionNo.Value = oOMSLS.ShiprevotionNo
        txtLSOrderCode.Value = oOMSLS.LSOrderCode
        txtPOSONo.Value = oOMSLS.POSONo

        mtMakingPersonNo.Value = oOMSLS.MakingPersonNo


        mtOPDep1No.Value = oOMSLS.OPDep1No
        dtMakingDate.Value = oOMSLS.MakingDate
        mtCustomerNo.Value = oOMSLS.CustomerNo
        dtDeliveryDate.Value = oOMSLS.DeliveryDate
        mtAgentNo.Value = oOMSLS.AgentNO
        mtContactor.Value = oOMSLS.Contactor
        txtTel.Value = oOMSLS.Tel

        txtFax.Value = oOMSLS.Fax
        txtMail.Value = oOMSLS.Mail
        mtContactor1.Value = oOMSLS.Contactor1
        txtTel1.Value = oOMSLS.Tel1

        txtFax1.Value = oOMSLS.Fax1
        txtMail1.Value = oOMSLS.Mail1
        mtContactor2.Value = oOMSLS.Contactor2
        txtTel2.Value = oOMSLS.Tel2

        txtFax2.Value = oOMSLS.Fax2
        txtMail2.Value = oOMSLS.Mail2
        ctAirSeaType.Value = oOMSLS.AirSeaType
        ctImExType.Value = oOMSLS.ImExType
        ctCargoType.Value = oOMSLS.CargoType
        ctAsignType.Value = oOMSLS.AsignType
        ' ActShipperNo is shown in both mtActShipperNo and the ActShipperNo control. In SaveToObj
        ' the later assignment, from the ActShipperNo control, is the one kept.
        mtActShipperNo.Value = oOMSLS.ActShipperNo
        ctArrCargoType.Value = oOMSLS.ArrCargoType
        mtLodportNo.Value = oOMSLS.LodportNo
        CtTransType.Value = oOMSLS.TransType


        mtMiddlePortNo.Value = oOMSLS.MiddlePortNo
        mtDevportNo.Value = oOMSLS.DevportNo

        ctLineFlag.Value = oOMSLS.LineFlag
        dtETDDate.Value = oOMSLS.ETDDate
        dtETADate.Value = oOMSLS.ETADate
        ctInsurance.Value = oOMSLS.Insurance
        mtOPSessionNo.Value = oOMSLS.OPSessionNo

        nmQtyCount.Value = oOMSLS.QtyCount
        nmWeightCount.Value = oOMSLS.WeightCount
        nmVolCount.Value = oOMSLS.VolCount
        nmSmallNum.Value = oOMSLS.SmallNum

        mtLSOPNo.Value = oOMSLS.LSOPNo
        mtSalesNo.Value = oOMSLS.SalesNo
        mtDepartmentNo.Value = oOMSLS.DepartmentNo
        mtOPDepNo.Value = oOMSLS.OPDepNo
        ctHBLPayType.Value = oOMSLS.HBLPayType

        ctHMstPayModeType.Value = oOMSLS.HMstPayModeType
        ctTradeModeType.Value = oOMSLS.TradeModeType

        txtTepNote.Value = oOMSLS.TepNote
        ctRadomFileFlag.Value = oOMSLS.RadomFileFlag

        ctCustomType.Value = oOMSLS.CustomType

        ctOverType.Value = oOMSLS.OverType

        mtPackageNo.Value = oOMSLS.PackageNo

        txtCustomsNote.Value = oOMSLS.CustomsNote
        txtTrkNote.Value = oOMSLS.TrkNote

        txtWMSNote.Value = oOMSLS.WMSNote
        txtBookingNote.Value = oOMSLS.BookingNote

        txtOPNote.Value = oOMSLS.OPNote

        txtPerSize.Value = oOMSLS.PerSize

        ctSupplyType.Value = oOMSLS.SupplyType
        ctSuperFlag.Value = oOMSLS.SuperFlag
        mtOPDep1No.Value = oOMSLS.OPDep1No
        chkObjTypeIdx.Value = oOMSLS.chkObjTypeIdx
        chkRadomFile.Value = oOMSLS.RadomFile
        mtHOPNo.Value = oOMSLS.HOPNo

        txtCustomerCode.Value = oOMSLS.CustomerCode
        ctFCLFlag.Value = oOMSLS.FCLFlag
        ctOMSTransModeType.Value = oOMSLS.OMSTransModeType

        mtSmallPackageNo.Value = oOMSLS.SmallPackageNo

        mtConsigneeNo.Value = oOMSLS.ConsigneeNo
        mtShipperAddress.Value = oOMSLS.ShipperAddress
        txtConsignee.Value = oOMSLS.Consignee
        txtActShipperAddress.Value = oOMSLS.ActShipperAddress
        mtShipperNo.Value = oOMSLS.ShipperNo

        ActShipperNo.Value = oOMSLS.ActShipperNo
        txtConsigneeAddress.Value = oOMSLS.ConsigneeAddress
        txtActConsigneeAddress.Value = oOMSLS.ActConsigneeAddress
        mtNotifier.Value = oOMSLS.Notifier
        mtActNotifierNo.Value = oOMSLS.ActNotifierNo

        txtNotifierAddress.Value = oOMSLS.NotifierAddress
        txtActNotifierAddress.Value = oOMSLS.ActNotifierAddress

    End Sub

    ''' <summary>
    ''' Copies the control values into the order object. A checked box becomes 1 and an unchecked
    ''' one becomes 0. txtPOSONo is not read, so POSONo keeps the value it had after LoadFromDB or
    ''' ClearData.
    ''' </summary>
    Private Sub SaveToObj()
        oOMSLS.isTruck = IIf(isTruck.Checked = True, 1, 0)
        oOMSLS.isAbroadTruck = IIf(isAbroadTruck.Checked = True, 1, 0)
        oOMSLS.isStock = IIf(isStock.Checked = True, 1, 0)
        oOMSLS.isDanger = IIf(isDanger.Checked = True, 1, 0)
        oOMSLS.isCon = IIf(isCon.Checked = True, 1, 0)

        oOMSLS.ShiprevotionNo = txtShiprevotionNo.Value
        ' On the insert path DoSave replaces this value with a generated code after this method
        ' returns.
        oOMSLS.LSOrderCode = txtLSOrderCode.Value

        oOMSLS.MakingPersonNo = mtMakingPersonNo.Value
        oOMSLS.MakingDate = dtMakingDate.Value
        oOMSLS.OPDep1No = mtOPDep1No.Value
        oOMSLS.TransType = CtTransType.Value
        oOMSLS.CustomerNo = mtCustomerNo.Value
        oOMSLS.DeliveryDate = dtDeliveryDate.Value
        oOMSLS.AgentNO = mtAgentNo.Value
        oOMSLS.Contactor = mtContactor.Value
        oOMSLS.Tel = txtTel.Value

        oOMSLS.Fax = txtFax.Value
        oOMSLS.Mail = txtMail.Value
        oOMSLS.Contactor1 = mtContactor1.Value
        oOMSLS.Tel1 = txtTel1.Value

        oOMSLS.Fax1 = txtFax1.Value
        oOMSLS.Mail1 = txtMail1.Value
        oOMSLS.Contactor2 = mtContactor2.Value
        oOMSLS.Tel2 = txtTel2.Value

        oOMSLS.Fax2 = txtFax2.Value
        oOMSLS.Mail2 = txtMail2.Value
        oOMSLS.AirSeaType = ctAirSeaType.Value
        oOMSLS.ImExType = ctImExType.Value
        oOMSLS.CargoType = ctCargoType.Value
        oOMSLS.AsignType = ctAsignType.Value
        oOMSLS.ActShipperNo = mtActShipperNo.Value
        oOMSLS.ArrCargoType = ctArrCargoType.Value
        oOMSLS.LodportNo = mtLodportNo.Value
        oOMSLS.MiddlePortNo = mtMiddlePortNo.Value
        oOMSLS.DevportNo = mtDevportNo.Value

        oOMSLS.LineFlag = ctLineFlag.Value
        oOMSLS.ETDDate = dtETDDate.Value
        oOMSLS.ETADate = dtETADate.Value
        oOMSLS.Insurance = ctInsurance.Value
        oOMSLS.OPSessionNo = mtOPSessionNo.Value

        oOMSLS.QtyCount = nmQtyCount.Value
        oOMSLS.WeightCount = nmWeightCount.Value
        oOMSLS.VolCount = nmVolCount.Value
        oOMSLS.SmallNum = nmSmallNum.Value
        oOMSLS.LSOPNo = mtLSOPNo.Value
        oOMSLS.SalesNo = mtSalesNo.Value
        oOMSLS.DepartmentNo = mtDepartmentNo.Value
        oOMSLS.OPDepNo = mtOPDepNo.Value
        oOMSLS.HBLPayType = ctHBLPayType.Value

        oOMSLS.HMstPayModeType = ctHMstPayModeType.Value
        oOMSLS.TradeModeType = ctTradeModeType.Value

        oOMSLS.TepNote = txtTepNote.Value
        oOMSLS.RadomFileFlag = ctRadomFileFlag.Value
        oOMSLS.CustomType = ctCustomType.Value
        oOMSLS.OverType = ctOverType.Value
        oOMSLS.PackageNo = mtPackageNo.Value


        oOMSLS.CustomsNote = txtCustomsNote.Value
        oOMSLS.TrkNote = txtTrkNote.Value

        oOMSLS.WMSNote = txtWMSNote.Value
        oOMSLS.BookingNote = txtBookingNote.Value
        oOMSLS.OPNote = txtOPNote.Value
        oOMSLS.PerSize = txtPerSize.Value

        oOMSLS.SupplyType = ctSupplyType.Value
        oOMSLS.SuperFlag = ctSuperFlag.Value
        oOMSLS.OPDep1No = mtOPDep1No.Value
        oOMSLS.chkObjTypeIdx = chkObjTypeIdx.Value
        oOMSLS.RadomFile = chkRadomFile.Value
        oOMSLS.HOPNo = mtHOPNo.Value
        oOMSLS.CustomerCode = txtCustomerCode.Value
        oOMSLS.FCLFlag = ctFCLFlag.Value
        oOMSLS.OMSTransModeType = ctOMSTransModeType.Value
        oOMSLS.SmallPackageNo = mtSmallPackageNo.Value

        oOMSLS.ConsigneeNo = mtConsigneeNo.Value
        oOMSLS.ShipperAddress = mtShipperAddress.Value
        oOMSLS.Consignee = txtConsignee.Value
        oOMSLS.ActShipperAddress = txtActShipperAddress.Value
        oOMSLS.ShipperNo = mtShipperNo.Value

        oOMSLS.ActShipperNo = ActShipperNo.Value
        oOMSLS.ConsigneeAddress = txtConsigneeAddress.Value
        oOMSLS.ActConsigneeAddress = txtActConsigneeAddress.Value
        oOMSLS.Notifier = mtNotifier.Value
        oOMSLS.ActNotifierNo = mtActNotifierNo.Value
        oOMSLS.NotifierAddress = txtNotifierAddress.Value
        oOMSLS.ActNotifierAddress = txtActNotifierAddress.Value
    End Sub

    ''' <summary>
    ''' Runs the base page's permission check with page index 70101, the same index given to
    ''' CtlTabExt1, and passes it the order object.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(70101, oOMSLS)
    End Sub
End Class
