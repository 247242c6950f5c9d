' Loads, shows and saves one outbound order, held in oOBL as an order bill plus customer, shipper,
' stock, truck, port, sea, customs and quantity parts. Page_Load binds oOBL to the shared service
' and reads MainKey, OpType and OrderType from the request. On the first request it either loads
' the stored order and copies it into the controls with ShowFrObj, or fills defaults for a new
' order. On postbacks it reloads the stored order. The save button runs DoSave, which copies the
' form back with SaveToObj and writes it with SaveToDB, and PrvCheck applies permissions last.
Imports AWSvcMain.SVCMainAidBase
''' <summary>
''' Page for creating or editing one outbound order held in an SvcCBWholeBill. The order is loaded
''' on every request and saved from the button.
''' </summary>
Public Class WMSOBLRecOut
    Inherits AWWebSvrCtl.SysPageBase
    '运输单头
    ' 运算显示用 OBL对象
    Public oOBL As New AWFMSMain.SvcCBWholeBill
    Public lOrderBillID As Integer
    ''' <summary>
    ''' lMainKey is a String, yet it is compared with 0 and set to -1; a value of 0 or below sends
    ''' Page_Load and DoSave down the new-order path.
    ''' </summary>
    Public lMainKey As String, strDepartmentNo As String
    Public lOpType As Integer
    Public lOrderType As Integer
#Region "页面"
    '////////////////////////////////////
    '页面处理
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' oOBL gets the service here, before any LoadFromDB, ClearData or SaveToDB call later in
        ' the request.
        oOBL.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lOpType = G_objService.SB_MyVal(Request("OpType"))
        lOrderType = G_objService.SB_MyVal(Request("OrderType"))

        '数据初始化=========按页面
        If Page.IsPostBack <> True Then

            ' A positive key means an existing order to load and show; otherwise the form is
            ' filled with defaults for a new order.
            If lMainKey > 0 Then
                If oOBL.LoadFromDB(lMainKey) = True Then
                    ShowFrObj()
                    ' This filter is appended to the To1 picker's SQL, so it lists only fee groups
                    ' with no customer or with this order's customer. Single quotes in CustomerNo
                    ' are doubled so they stay inside the SQL literal, for example O'Neil becomes
                    ' O''Neil.
                    mtTo1.AttSQL = "And (MTFeeGroup.CustomerNo='' OR MTFeeGroup.CustomerNo='" & Replace(oOBL.Obj_Customer.CustomerNo, "'", "''") & "')"

                Else

                    ' On a failed load the error is kept in m_strErrorMsg and also written
                    ' straight into the response.
                    m_strErrorMsg = "Load Data Error!" & oOBL.ErrorMessage
                    Response.Write(oOBL.ErrorMessage)
                End If
            Else

                ' Defaults for a new order: maker and operator come from session parameter 101,
                ' department from 100, stock company from 110 and the customer from system value
                ' 21070.
                oOBL.Obj_OrderBill.MakingDate = Now
                oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOBL.Obj_OrderBill.OPNo = G_objService.LG_GetParaStr(101)

                oOBL.Obj_OrderBill.DepartmentNo = G_objService.LG_GetParaStr(100)
                oOBL.Obj_OrderBill.OBLInnerType = 0
                oOBL.Obj_Stock.StockDate = Now
                ' The stock cut-off defaults to three hours after now, so an order opened at 10:00
                ' gets 13:00.
                oOBL.Obj_Stock.StockCutDate = DateAdd(DateInterval.Hour, 3, Now)
                oOBL.Obj_Stock.StockCompanyNo = G_objService.LG_GetParaStr(110)
                oOBL.Obj_Customer.CustomerNo = G_objService.DB_GetSystemValue(21070)
                ShowFrObj()
            End If
        Else
            ' Postbacks reload the stored order, so PrvCheck at the end of this method sees its
            ' stored ObjStatus. A failed load is ignored here.
            If lMainKey > 0 Then
                oOBL.LoadFromDB(lMainKey)
            End If
        End If
        ' The button caption and tooltip are read from the caption table on every request.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' Typing in the weight or volume box calls the client function OnCheckFeeWeightCount.
        nmWeightCount.AttEvents = "onkeyup|OnCheckFeeWeightCount()"
        nmVolumnCount.AttEvents = "onkeyup|OnCheckFeeWeightCount()"
        mtCustomerNo.SelPara = "CustomerNo"
        mtContactorNo.SelPara = "ContactorNo"
        mtShipperNo.SelPara = "ShipperNo"
        mtConsigneeNo.SelPara = "ConsigneeNo"

        '权限
        m_lInputChkIdx = 45100
        ' PrvCheck runs after the order has been loaded, so its status test uses the stored order.
        CtlTabExt1.FormPageIndex = 10100
        CtlTabExt1.TabPara(0) = m_lKeyID
        PrvCheck()
    End Sub
#End Region
#Region "========保存========"
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()

    End Sub
    ''' <summary>
    ''' A positive CopyFlag in ViewState forces one save down the new-order path. The flag is reset
    ''' to 0 at once, so it affects only that save.
    ''' </summary>
    Private Function DoSave() As Boolean

        Dim lCopyFlag As Integer
        lCopyFlag = G_objService.SB_MyVal(ViewState("CopyFlag"))

        If lCopyFlag > 0 Then
            lMainKey = -1
            ViewState("CopyFlag") = 0
        End If

        ' An existing order is reloaded from the database and then overlaid with the form values,
        ' so fields this page does not edit keep their stored values. PageAfterSaveInit runs only
        ' when the save succeeds.
        If lMainKey > 0 Then
            If oOBL.LoadFromDB(lMainKey) = True Then
                SaveToObj()
                If oOBL.SaveToDB() = True Then
                    '调用 保存后处理
                    PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID)

                Else
                    m_strErrorMsg = "Load Data Error!" & oOBL.ErrorMessage
                    Response.Write(oOBL.ErrorMessage)
                End If
            Else
                ' If the reload fails, nothing is saved; the message records the key that was
                ' tried.
                m_strErrorMsg = "Save Data But Load Error!" & oOBL.ErrorMessage & "Key=" & lMainKey
            End If
        Else
            ' ClearData discards anything Page_Load loaded, so the new order starts empty.
            ' WholePartType comes from the request, and a value of 0 is replaced by 1100.
            oOBL.ClearData()
            oOBL.Obj_OrderBill.AirSeaType = 1
            oOBL.Obj_OrderBill.ImExType = 0
            oOBL.Obj_OrderBill.WholePartType = G_objService.SB_MyVal(Request("WholePartType"))
            If oOBL.Obj_OrderBill.WholePartType = 0 Then
                oOBL.Obj_OrderBill.WholePartType = 1100
            End If
            '出事单生成代送单
            oOBL.Obj_OrderBill.SysInitTruckBill = True
            oOBL.Obj_OrderBill.SysInitTruckWithOBLID = True

            ' SysFlowAtt is computed from the defaults set just above (AirSeaType 1, ImExType 0).
            ' SaveToObj runs later, so an ImExType chosen on the form does not change it.
            oOBL.Obj_OrderBill.SysFlowAtt = GetImExHead(oOBL.Obj_OrderBill.AirSeaType, oOBL.Obj_OrderBill.ImExType)
            oOBL.Obj_OrderBill.OBLInnerType = 250
            oOBL.Obj_OrderBill.AirSeaType = 1
            oOBL.Obj_OrderBill.ImExType = 0

            oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oOBL.Obj_OrderBill.MakingDate = Now
            oOBL.Obj_OrderBill.DepartmentNo = G_objService.LG_GetParaStr(100)
            ' The new code comes from flow number series 1020. It is written into txtOrderBillCode
            ' because SaveToObj reads the code from that box, so the generated value is the one
            ' saved.
            oOBL.Obj_OrderBill.OrderBillCode = G_objService.FL_GenerateFlowNo(1020)
            txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
            oOBL.Obj_OrderBill.Voyage = ""
            ' SaveToObj then replaces ImExType, DepartmentNo, MakingDate and MakingPersonNo with the
            ' values in the form.
            SaveToObj()
            If oOBL.SaveToDB() = True Then
                PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID)
            Else
                m_strErrorMsg = "Save Data Error!" & oOBL.ErrorMessage
            End If
        End If


    End Function


    ''' <summary>
    ''' ShowFrObj copies oOBL into the controls, and SaveToObj does the reverse. A field shown here
    ''' that SaveToObj does not read back is never saved.
    ''' </summary>
    Private Sub ShowFrObj()
        txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
        txtDRCode.Value = oOBL.Obj_OrderBill.DRCode
        mtDepartmentNo.Value = oOBL.Obj_OrderBill.DepartmentNo
        txtMBLNote.Value = oOBL.Obj_OrderBill.MBLNote
        txtVessleCode.Value = oOBL.Obj_OrderBill.VessleCode
        nmQuantityCount.Value = oOBL.Obj_Quantity.QuantityCount
        nmWeightCount.Value = oOBL.Obj_Quantity.WeightCount
        nmVolumnCount.Value = oOBL.Obj_Quantity.VolumnCount
        nmSubQtyQuantityCount.Value = oOBL.Obj_SubQty.QuantityCount
        nmSubQtyWeightCount.Value = oOBL.Obj_SubQty.WeightCount
        nmSubQtyVolumnCount.Value = oOBL.Obj_SubQty.VolumnCount
        '实重=======
        nmNewWtCount.Value = oOBL.Obj_Quantity.NewWtCount
        nmFeeWeightCount.Value = oOBL.Obj_Quantity.FeeWeightCount
        txtInvoHead.Value = oOBL.Obj_Customer.InvoHead
        dtMakingDate.Value = oOBL.Obj_OrderBill.MakingDate
        mtMakingPersonNo.Value = oOBL.Obj_OrderBill.MakingPersonNo
        mtCustomerNo.Value = oOBL.Obj_Customer.CustomerNo
        mtContactorNo.Value = oOBL.Obj_Customer.ContactorNo
        txtTel.Value = oOBL.Obj_Customer.Tel
        txtFax.Value = oOBL.Obj_Customer.Fax
        txtCustomerCode.Value = oOBL.Obj_Customer.CustomerCode
        txtShipper.Value = oOBL.Obj_Shipper.Shipper
        txtConsignee.Value = oOBL.Obj_Shipper.Consignee
        mtShipperNo.Value = oOBL.Obj_Shipper.ShipperNo
        mtConsigneeNo.Value = oOBL.Obj_Shipper.ConsigneeNo
        mtStockCompanyNo.Value = oOBL.Obj_Stock.StockCompanyNo
        dtStockDate.Value = oOBL.Obj_Stock.StockDate
        ctStkGetType.Value = oOBL.Obj_Stock.StkGetType
        dtStockCutDate.Value = oOBL.Obj_Stock.StockCutDate
        mtTo1.Value = oOBL.Obj_Air.To1
        ctFreightPayType.Value = oOBL.Obj_Air.FreightPayType
        ctImExType.Value = oOBL.Obj_OrderBill.ImExType
        '代送单===
        ctTranSportType.Value = oOBL.Obj_Truck.TransportType
        mtTruckCompanyNo.Value = oOBL.Obj_Truck.TruckCompanyNo
        ctTranSportType.Value = oOBL.Obj_Truck.TransportType
        txtTruckCompanyEmail.Value = oOBL.Obj_Truck.TruckCompanyEmail
        txtTruckCompanyFax.Value = oOBL.Obj_Truck.TruckCompanyFax
        txtTruckCompanyTel.Value = oOBL.Obj_Truck.TruckCompanyTel
        txtTruckDriverName.Value = oOBL.Obj_Truck.TruckDriverName
        ctTruckCarType.Value = oOBL.Obj_Truck.TruckCarType
        txtTruckCode.Value = oOBL.Obj_Truck.TruckCode

        '出港信息========
        txtPreCarriage.Value = oOBL.Obj_Port.PreCarriage
        txtVessleName.Value = oOBL.Obj_OrderBill.VessleName
        dtShippingDate.Value = oOBL.Obj_OrderBill.ShippingDate
        mtPortRegionNo.Value = oOBL.Obj_Port.PortRegionNo
        txtAllContainerChar.Value = oOBL.Obj_Sea.AllContainerChar
        '卫岗信息
        ctCustomDestType.Value = oOBL.Obj_Custom.CustomDestType
        dtOverPortDate.Value = oOBL.Obj_Custom.OverPortDate
        txtDocGetContactor.Value = oOBL.Obj_Custom.DocGetContactor
    End Sub

    ''' <summary>
    ''' SaveToObj reads the posted control values into the order parts; each Value is assigned to
    ''' the property as it stands. It must run after ClearData or LoadFromDB, because both of those
    ''' replace the data it writes.
    ''' </summary>
    Private Sub SaveToObj()

        oOBL.Obj_OrderBill.OrderBillCode = txtOrderBillCode.Value
        oOBL.Obj_OrderBill.DRCode = txtDRCode.Value
        oOBL.Obj_OrderBill.DepartmentNo = mtDepartmentNo.Value

        oOBL.Obj_OrderBill.MBLNote = txtMBLNote.Value
        ' The form's ImExType replaces the default set in DoSave for new orders; the SysFlowAtt
        ' computed earlier stays unchanged.
        oOBL.Obj_OrderBill.ImExType = ctImExType.Value
        oOBL.Obj_OrderBill.VessleCode = txtVessleCode.Value
        oOBL.Obj_OrderBill.MakingDate = dtMakingDate.Value
        oOBL.Obj_OrderBill.MakingPersonNo = mtMakingPersonNo.Value
        oOBL.Obj_OrderBill.MakingPersonNo = mtMakingPersonNo.Value
        oOBL.Obj_Customer.CustomerNo = mtCustomerNo.Value
        oOBL.Obj_Customer.ContactorNo = mtContactorNo.Value
        oOBL.Obj_Customer.Tel = txtTel.Value
        oOBL.Obj_Customer.Fax = txtFax.Value
        oOBL.Obj_Customer.CustomerCode = txtCustomerCode.Value
        oOBL.Obj_Customer.InvoHead = txtInvoHead.Value

        oOBL.Obj_Shipper.Shipper = txtShipper.Value
        oOBL.Obj_Shipper.Consignee = txtConsignee.Value

        oOBL.Obj_Shipper.ShipperNo = mtShipperNo.Value
        oOBL.Obj_Shipper.ConsigneeNo = mtConsigneeNo.Value
        oOBL.Obj_Shipper.Shipper = txtShipper.Value
        oOBL.Obj_Shipper.Consignee = txtConsignee.Value
        oOBL.Obj_Shipper.ShipperNo = mtShipperNo.Value
        oOBL.Obj_Shipper.ConsigneeNo = mtConsigneeNo.Value
        oOBL.Obj_Air.To1 = mtTo1.Value
        oOBL.Obj_Air.FreightPayType = ctFreightPayType.Value

        oOBL.Obj_Stock.StockCompanyNo = mtStockCompanyNo.Value
        oOBL.Obj_Stock.StkGetType = ctStkGetType.Value
        oOBL.Obj_Stock.StockDate = dtStockDate.Value
        oOBL.Obj_Stock.StockCutDate = dtStockCutDate.Value
        oOBL.Obj_Stock.StkGetType = ctStkGetType.Value
        oOBL.Obj_Stock.StockDate = dtStockDate.Value
        oOBL.Obj_Stock.StockCutDate = dtStockCutDate.Value
        '代送单====
        oOBL.Obj_Truck.TransportType = ctTranSportType.Value
        oOBL.Obj_Truck.TruckCompanyNo = mtTruckCompanyNo.Value
        oOBL.Obj_Truck.TruckCompanyEmail = txtTruckCompanyEmail.Value
        oOBL.Obj_Truck.TruckCompanyFax = txtTruckCompanyFax.Value
        oOBL.Obj_Truck.TruckCompanyTel = txtTruckCompanyTel.Value
        oOBL.Obj_Truck.TruckDriverName = txtTruckDriverName.Value
        oOBL.Obj_Truck.TruckCarType = ctTruckCarType.Value
        oOBL.Obj_Truck.TruckCode = txtTruckCode.Value
        
        '出港=====
        oOBL.Obj_Port.PreCarriage = txtPreCarriage.Value
        '出港======
        oOBL.Obj_OrderBill.VessleName = txtVessleName.Value
        oOBL.Obj_OrderBill.ShippingDate = dtShippingDate.Value
        oOBL.Obj_Port.PortRegionNo = mtPortRegionNo.Value
        oOBL.Obj_Sea.AllContainerChar = txtAllContainerChar.Value
        '卫岗信息
        oOBL.Obj_Custom.CustomDestType = ctCustomDestType.Value
        oOBL.Obj_Custom.OverPortDate = dtOverPortDate.Value
        oOBL.Obj_Custom.DocGetContactor = txtDocGetContactor.Value
        oOBL.Obj_Quantity.QuantityCount = nmQuantityCount.Value
        oOBL.Obj_Quantity.WeightCount = nmWeightCount.Value
        oOBL.Obj_Quantity.VolumnCount = nmVolumnCount.Value
        oOBL.Obj_SubQty.QuantityCount = nmSubQtyQuantityCount.Value
        oOBL.Obj_SubQty.WeightCount = nmSubQtyWeightCount.Value
        oOBL.Obj_SubQty.VolumnCount = nmSubQtyVolumnCount.Value
        '实重量
        oOBL.Obj_Quantity.NewWtCount = nmNewWtCount.Value
        oOBL.Obj_Quantity.FeeWeightCount = nmFeeWeightCount.Value

    End Sub

#End Region


    ''' <summary>
    ''' Runs the object-level and form-level permission checks for key 1000102. txtOrderBillCode is
    ''' locked when system value 3 is 0 or below and the order's ObjStatus is not 0. For example,
    ''' value 0 with status 1 locks it, while status 0 leaves it editable.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(1000102, oOBL.Obj_OrderBill)
        PageChkPrvForm(1000102)
        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(3)) <= 0 And oOBL.Obj_OrderBill.ObjStatus <> 0 Then
            PageLockCtrl(txtOrderBillCode)
        End If

    End Sub


End Class
