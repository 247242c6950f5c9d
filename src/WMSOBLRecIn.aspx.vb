' Loads, shows and saves one order bill through the SvcCBWholeBill object oOBL, whose sub-objects
' (order bill, customer, stock, truck, quantities, shipper, port, customs and others) each feed a
' group of form controls. Page_Load reads MainKey from the request: a key above zero loads the
' stored bill, otherwise defaults are filled in, and ShowFrObj copies the bill into the controls
' on the first request only. On a postback the bill is reloaded, because oOBL is recreated with
' each request and must again hold the stored record. The save button runs DoSave, which checks
' the two stock dates, reloads or clears the bill, copies the controls back through SaveToObj and
' writes it with SaveToDB. PrvCheck runs last on every load and may lock the bill code field.
Imports System.Web.UI.WebControls
Imports core
Imports AWFMSMain
Public Class WMSOBLRecIn
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Each control field matches a control ID in the page markup; ShowFrObj fills these controls
    ''' from oOBL and SaveToObj reads them back, so a control added here needs a line in both
    ''' methods to round-trip.
    ''' </summary>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtOrderBillCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtCustomerCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtDRCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctStkGetType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtStockCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtContactorNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtTel As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtFax As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtTo1 As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtTruckCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtTruckCompanyEmail As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctTranSportType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctTruckCarType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtTruckCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTruckDriverName As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtTruckCompanyTel As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents nmQuantityCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmWeightCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmVolumnCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents dtStockDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents nmSubQtyQuantityCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmSubQtyWeightCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmSubQtyVolumnCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents dtStockCutDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtSubOrderbillCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtVessleCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtInvoHead As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtHDepNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtConsigneeNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtConsignee As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtShipperNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtShipper As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtMBLNote As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtMBarCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtPreCarriage As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtVessleName As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents dtShippingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtPortRegionNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtAllContainerChar As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctCustomResultType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctCustomDestType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtCustomAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtOverPortDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtDocGetContactor As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents nmNewWtCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmFeeWeightCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctFreightPayType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtTo2 As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents nmConQtyCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    ''' <summary>
    ''' A fresh instance is built for each request, since ASP.NET creates a new page object every
    ''' time; nothing in it survives a postback unless Page_Load loads it again from the database.
    ''' </summary>
    Public oOBL As SvcCBWholeBill = New SvcCBWholeBill()
    Public lOrderBillID As Integer     '几个内部变量
    ''' <summary>
    ''' Holds the MainKey request value as a String, so comparisons such as lMainKey &gt; 0 rely on
    ''' Visual Basic converting it to a number at run time.
    ''' </summary>
    Public lMainKey As String
    Public strDepartmentNo As String
    Public lOpType, lOrderType As Integer
    ''' <summary>
    ''' Load runs before BtnSave_ServerClick on a postback, so DoSave always finds oOBL already
    ''' bound to the service by the first line here.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oOBL.SetService(G_objService)
        ' Request(...) looks in the query string, form, cookies and server variables in turn, so
        ' MainKey may come from any of them.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lOpType = G_objService.SB_MyVal(Request("OpType"))
        lOrderType = G_objService.SB_MyVal(Request("OrderType"))
        ' Controls are filled from the bill only on the first request; on postbacks they keep the
        ' posted values, so SaveToObj sees what the user typed.
        If Not IsPostBack Then      '初始化
            If lMainKey > 0 Then
                If (oOBL.LoadFromDB(lMainKey)) Then
                    ' For an existing bill the customer, stock company, To1 and StkGetType
                    ' controls are set Locked before the stored values are shown.
                    mtCustomerNo.Locked = True
                    mtStockCompanyNo.Locked = True
                    mtTo1.Locked = True
                    ctStkGetType.Locked = True
                    ShowFrObj()
                    ' Restricts the To1 picker to fee-group rows whose CustomerNo is empty or
                    ' equals the bill's customer; doubling single quotes keeps the value inside
                    ' the SQL string literal, so a customer number A'1 is sent as 'A''1'.
                    mtTo1.AttSQL = "And (MTFeeGroup.CustomerNo='' OR MTFeeGroup.CustomerNo='" & Replace(oOBL.Obj_Customer.CustomerNo, "'", "''") & "')"
                Else
                    ' On a failed load the controls stay unfilled and the service's ErrorMessage
                    ' is appended to the text in m_strErrorMsg.
                    m_strErrorMsg = "Load Data Error!" + oOBL.ErrorMessage
                End If

            Else
                ' New bill: defaults go into oOBL rather than the controls, and ShowFrObj below
                ' carries them to the form; parameter 101 feeds both MakingPersonNo and OPNo.
                oOBL.Obj_OrderBill.MakingDate = Now
                oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOBL.Obj_OrderBill.OPNo = G_objService.LG_GetParaStr(101)
                oOBL.Obj_OrderBill.DepartmentNo = G_objService.LG_GetParaStr(100)
                oOBL.Obj_OrderBill.OBLInnerType = 200
                oOBL.Obj_Customer.CustomerNo = G_objService.DB_GetSystemValue(21070)
                oOBL.Obj_Stock.StockDate = Now
                ' The default cut-off is three hours after the stock date, so a page opened at
                ' 09:00 offers 09:00 and 12:00, which passes the date check in DoSave.
                oOBL.Obj_Stock.StockCutDate = DateAdd(DateInterval.Hour, 3, Now)
                oOBL.Obj_Stock.StockCompanyNo = G_objService.LG_GetParaStr(110)
                oOBL.Obj_Customer.CustomerNo = G_objService.DB_GetSystemValue(21070)
                ShowFrObj()

            End If
        Else
            ' Reloads without touching the controls, so oOBL carries the stored record for the
            ' ObjStatus test in PrvCheck while the controls keep the posted values.
            If lMainKey > 0 Then
                oOBL.LoadFromDB(lMainKey)
            End If
        End If


        ' These settings and PrvCheck run on every request, after either load branch, so they
        ' apply to new and existing bills alike.
        m_lInputChkIdx = 45000
        CtlTabExt1.FormPageIndex = 10000
        CtlTabExt1.TabPara(0) = m_lKeyID

        mtCustomerNo.SelPara = "CustomerNo"
        mtShipperNo.SelPara = "ShipperNo"
        ' Called last so the ObjStatus it tests comes from the bill loaded above; for a new bill
        ' it is whatever the fresh oOBL holds.
        PrvCheck()
    End Sub

    ''' <summary>
    ''' The Boolean from DoSave is not used; the outcome shows only through m_strErrorMsg or the
    ''' call to PageAfterSaveInit.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick

        DoSave()
    End Sub


    ''' <summary>
    ''' Rejects the save when the stock date is later than the cut-off date; otherwise success is
    ''' handed to PageAfterSaveInit with the bill's ID and failure is recorded in m_strErrorMsg.
    ''' </summary>
    Private Function DoSave() As Boolean
        ' Equal dates pass: stock 10:00 with cut-off 10:00 saves, while stock 11:00 with cut-off
        ' 10:00 stops here before anything is loaded or written.
        If dtStockDate.Value > dtStockCutDate.Value Then
            m_strErrorMsg = "进仓日期不可大于截仓日期"
            Return False
        End If
        ' A positive key means the stored bill is updated; otherwise a new bill is built and
        ' inserted.
        If lMainKey > 0 Then
            ' The bill is reloaded here so the save starts from the stored values. Fields not bound to a
            ' control keep their stored values, and SaveToObj then overwrites only the bound ones.
            If (oOBL.LoadFromDB(lMainKey)) Then
                SaveToObj()
                If oOBL.SaveToDB Then
                    ' PageAfterSaveInit receives OrderBillID as it stands on oOBL after SaveToDB
                    ' has run.
                    PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID, "", 0)
                Else
                    m_strErrorMsg = "Save Data But Load Error!" + oOBL.ErrorMessage + "Key=" + Convert.ToString(lMainKey)
                End If
            Else    '装载失败
                ' Reached when the reload before saving fails, so SaveToObj and SaveToDB are
                ' skipped and nothing is written.
                m_strErrorMsg = "Save Data But Load Error!" + oOBL.ErrorMessage + "Key=" + lMainKey
            End If
        Else
            ' ClearData empties oOBL so the new bill starts from blank values before the fixed
            ' codes below are set.
            oOBL.ClearData()
            ' These type codes are set only here and SaveToObj never assigns them, so they are the
            ' values a new bill is stored with.
            oOBL.Obj_OrderBill.AirSeaType = 30
            oOBL.Obj_OrderBill.ImExType = 0
            oOBL.Obj_OrderBill.WholePartType = 1101
            oOBL.Obj_OrderBill.OBLInnerType = 200
            ' DepartmentNo, MakingDate and MakingPersonNo set here are overwritten by SaveToObj
            ' from mtHDepNo, dtMakingDate and mtMakingPersonNo, so the form values are what gets
            ' stored.
            oOBL.Obj_OrderBill.DepartmentNo = G_objService.LG_GetParaStr(100)
            oOBL.Obj_OrderBill.MakingDate = Now
            oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
            ' The condition is the constant 1, which Visual Basic treats as True, so every new
            ' bill gets SysInitTruckBill set.
            If 1 Then
                oOBL.Obj_OrderBill.SysInitTruckBill = True      '将自动生成车辆单
            End If
            ' Setting the text box is required: SaveToObj copies txtOrderBillCode back into
            ' OrderBillCode, so without it the generated number would be replaced by whatever the
            ' box held.
            oOBL.Obj_OrderBill.OrderBillCode = G_objService.FL_GenerateFlowNo(1020, "") ' BILL单号
            txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
            SaveToObj()
            If oOBL.SaveToDB Then
                PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" + oOBL.ErrorMessage
            End If
        End If
    End Function
    ''' <summary>
    ''' Copies the bound fields of oOBL's sub-objects into their controls; the field list mirrors
    ''' SaveToObj, so each value shown here is also read back on save.
    ''' </summary>
    Private Sub ShowFrObj()
        txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
        txtCustomerCode.Value = oOBL.Obj_Customer.CustomerCode '客户单号
        txtDRCode.Value = oOBL.Obj_OrderBill.DRCode
        ctStkGetType.Value = oOBL.Obj_Stock.StkGetType
        mtCustomerNo.Value = oOBL.Obj_Customer.CustomerNo  '发货人
        mtStockCompanyNo.Value = oOBL.Obj_Stock.StockCompanyNo  '出仓仓库
        mtContactorNo.Value = oOBL.Obj_Customer.ContactorNo   '联系人
        txtTel.Value = oOBL.Obj_Customer.Tel '电话
        txtFax.Value = oOBL.Obj_Customer.Fax  '传真
        mtTo1.Value = oOBL.Obj_Air.To1  '车牌号
        mtTruckCompanyNo.Value = oOBL.Obj_Truck.TruckCompanyNo  '司机公司
        txtTruckCompanyEmail.Value = oOBL.Obj_Truck.TruckCompanyEmail  '司机邮箱
        ctTranSportType.Value = oOBL.Obj_Truck.TransportType  '运输方式
        ctTruckCarType.Value = oOBL.Obj_Truck.TruckCarType  '车型
        txtTruckCode.Value = oOBL.Obj_Truck.TruckCode  '司机车牌
        txtTruckDriverName.Value = oOBL.Obj_Truck.TruckDriverName   '司机姓名
        txtTruckCompanyTel.Value = oOBL.Obj_Truck.TruckCompanyTel   '司机电话
        nmQuantityCount.Value = oOBL.Obj_Quantity.QuantityCount  '数量
        nmWeightCount.Value = oOBL.Obj_Quantity.WeightCount  '物重÷
        nmVolumnCount.Value = oOBL.Obj_Quantity.VolumnCount  '材积
        nmNewWtCount.Value = oOBL.Obj_Quantity.NewWtCount '已校对重量
        nmFeeWeightCount.Value = oOBL.Obj_Quantity.FeeWeightCount    '已核算重量
        dtStockDate.Value = oOBL.Obj_Stock.StockDate   '进仓日期
        nmSubQtyQuantityCount.Value = oOBL.Obj_SubQty.QuantityCount  '数量
        nmSubQtyWeightCount.Value = oOBL.Obj_SubQty.WeightCount  '物重÷
        nmSubQtyVolumnCount.Value = oOBL.Obj_SubQty.VolumnCount  '材积
        dtStockCutDate.Value = oOBL.Obj_Stock.StockCutDate   '截仓日期
        txtSubOrderbillCode.Value = oOBL.Obj_OrderBill.SubOrderBillCode  '小单号
        txtVessleCode.Value = oOBL.Obj_OrderBill.VessleCode   '航次
        txtInvoHead.Value = oOBL.Obj_Customer.InvoHead   '公司抬头
        mtHDepNo.Value = oOBL.Obj_OrderBill.DepartmentNo  '部门代号
        mtShipperNo.Value = oOBL.Obj_Shipper.ShipperNo '托运人
        mtConsigneeNo.Value = oOBL.Obj_Shipper.ConsigneeNo '收货人
        txtShipper.Value = oOBL.Obj_Shipper.Shipper '托运人
        txtConsignee.Value = oOBL.Obj_Shipper.Consignee '收货人
        txtMBLNote.Value = oOBL.Obj_OrderBill.MBLNote     '备注
        mtMakingPersonNo.Value = oOBL.Obj_OrderBill.MakingPersonNo '制单员
        dtMakingDate.Value = oOBL.Obj_OrderBill.MakingDate  '制单日期
        ctFreightPayType.Value = oOBL.Obj_Air.FreightPayType '费用重量类型
        mtTo2.Value = oOBL.Obj_Air.To2  '目的地(城市)
        txtMBarCode.Value = oOBL.Obj_OrderBill.MBarCode  '铁箱号
        txtPreCarriage.Value = oOBL.Obj_Port.PreCarriage '前程运输
        txtVessleName.Value = oOBL.Obj_OrderBill.VessleName  '船名
        dtShippingDate.Value = oOBL.Obj_OrderBill.ShippingDate  '离\到港
        mtPortRegionNo.Value = oOBL.Obj_Port.PortRegionNo  '目的港
        txtAllContainerChar.Value = oOBL.Obj_Sea.AllContainerChar   '整柜要求
        ctCustomDestType.Value = oOBL.Obj_Custom.CustomDestType  '报关类型
        dtOverPortDate.Value = oOBL.Obj_Custom.OverPortDate   '报关截至日期
        txtDocGetContactor.Value = oOBL.Obj_Custom.DocGetContactor  '取单人
        mtCustomAgentNo.Value = oOBL.Obj_Custom.CustomAgentNo  '报关代理
        ctCustomResultType.Value = oOBL.Obj_Custom.CustomResultType   '清关方式
    End Sub
    ''' <summary>
    ''' Writes each control's value onto oOBL, overwriting only these fields; fields with no
    ''' control, such as the type codes DoSave sets, keep whatever oOBL already holds from
    ''' LoadFromDB or from DoSave.
    ''' </summary>
    Private Sub SaveToObj()
        ' For a new bill this value is the flow number DoSave has just placed in the text box.
        oOBL.Obj_OrderBill.OrderBillCode = txtOrderBillCode.Value  'Bill单号

        oOBL.Obj_Customer.CustomerCode = txtCustomerCode.Value  '客户单号
        oOBL.Obj_OrderBill.DRCode = txtDRCode.Value  'DR单号
        oOBL.Obj_Stock.StkGetType = ctStkGetType.Value   '出仓方式
        oOBL.Obj_Customer.CustomerNo = mtCustomerNo.Value  '发货人
        oOBL.Obj_Stock.StockCompanyNo = mtStockCompanyNo.Value  '出仓仓库
        oOBL.Obj_Customer.ContactorNo = mtContactorNo.Value  '联系人
        oOBL.Obj_Customer.Tel = txtTel.Value  '电话
        oOBL.Obj_Customer.Fax = txtFax.Value   '传真
        oOBL.Obj_Air.To1 = mtTo1.Value   '车牌号
        oOBL.Obj_Truck.TruckCompanyNo = mtTruckCompanyNo.Value   '司机公司
        oOBL.Obj_Truck.TruckCompanyEmail = txtTruckCompanyEmail.Value   '司机邮箱
        oOBL.Obj_Truck.TransportType = ctTranSportType.Value   '运输方式
        oOBL.Obj_Truck.TruckCarType = ctTruckCarType.Value   '车型
        oOBL.Obj_Truck.TruckCode = txtTruckCode.Value  '司机车牌
        oOBL.Obj_Truck.TruckDriverName = txtTruckDriverName.Value  '司机姓名
        oOBL.Obj_Truck.TruckCompanyTel = txtTruckCompanyTel.Value  '司机电话
        oOBL.Obj_Stock.StockDate = dtStockDate.Value   '进仓日期
        oOBL.Obj_Stock.StockCutDate = dtStockCutDate.Value   '截仓日期
        oOBL.Obj_OrderBill.SubOrderBillCode = txtSubOrderbillCode.Value  '小单号
        oOBL.Obj_OrderBill.VessleCode = txtVessleCode.Value    '航次
        oOBL.Obj_Customer.InvoHead = txtInvoHead.Value   '公司抬头
        oOBL.Obj_OrderBill.DepartmentNo = mtHDepNo.Value   '部门代号
        oOBL.Obj_Shipper.ShipperNo = mtShipperNo.Value  '托运人
        oOBL.Obj_Shipper.ConsigneeNo = mtConsigneeNo.Value   '收货人
        oOBL.Obj_Shipper.Shipper = txtShipper.Value       '托运人
        oOBL.Obj_Shipper.Consignee = txtConsignee.Value        '收货人
        oOBL.Obj_OrderBill.MBLNote = txtMBLNote.Value   '备注
        oOBL.Obj_OrderBill.MakingPersonNo = mtMakingPersonNo.Value  '制单员
        oOBL.Obj_OrderBill.MakingDate = dtMakingDate.Value  '制单日期
        oOBL.Obj_Air.FreightPayType = ctFreightPayType.Value   '费用重量类型
        oOBL.Obj_Air.To2 = mtTo2.Value   '目的地(城市)
        oOBL.Obj_OrderBill.MBarCode = txtMBarCode.Value  '铁箱号
        oOBL.Obj_Port.PreCarriage = txtPreCarriage.Value   '前程运输
        oOBL.Obj_OrderBill.VessleName = txtVessleName.Value   '船名
        oOBL.Obj_OrderBill.ShippingDate = dtShippingDate.Value   '离\到港
        oOBL.Obj_Port.PortRegionNo = mtPortRegionNo.Value  '目的港
        oOBL.Obj_Sea.AllContainerChar = txtAllContainerChar.Value    '整柜要求
        oOBL.Obj_Custom.CustomDestType = ctCustomDestType.Value   '报关类型
        oOBL.Obj_Custom.OverPortDate = dtOverPortDate.Value  '报关截至日期
        oOBL.Obj_Custom.DocGetContactor = txtDocGetContactor.Value  '取单人
        oOBL.Obj_Custom.CustomAgentNo = mtCustomAgentNo.Value  '报关代理
        oOBL.Obj_Custom.CustomResultType = ctCustomResultType.Value     '清关方式
        oOBL.Obj_Quantity.QuantityCount = nmQuantityCount.Value  '数量
        oOBL.Obj_Quantity.WeightCount = nmWeightCount.Value  '物重÷
        oOBL.Obj_Quantity.VolumnCount = nmVolumnCount.Value  '材积
        oOBL.Obj_SubQty.QuantityCount = nmSubQtyQuantityCount.Value  '数量
        oOBL.Obj_SubQty.WeightCount = nmSubQtyWeightCount.Value  '物重÷
        oOBL.Obj_SubQty.VolumnCount = nmSubQtyVolumnCount.Value  '材积
        oOBL.Obj_Quantity.NewWtCount = nmNewWtCount.Value '已校对重量
        oOBL.Obj_Quantity.FeeWeightCount = nmFeeWeightCount.Value    '已核算重量
    End Sub

    ''' <summary>
    ''' Runs the base page's object and form privilege checks for page code 1000102, then may lock
    ''' the bill code field.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(1000102, oOBL.Obj_OrderBill)
        PageChkPrvForm(1000102)
        ' Locks txtOrderBillCode only when system value 3 converts to zero or less and the bill's
        ' ObjStatus is nonzero; a value of 0 with status 1 locks it, while status 0 or a value of
        ' 1 leaves it editable.
        If (G_objService.SB_MyVal(G_objService.DB_GetSystemValue(3)) <= 0) And (oOBL.Obj_OrderBill.ObjStatus <> 0) Then
            PageLockCtrl(txtOrderBillCode)
        End If

    End Sub
End Class
