' Shows, edits and creates a truck transport order bill on a web page. Page_Load builds a fresh
' TrkOrderBill on every request. On the first request it either loads the order named by m_lKeyID
' and shows it through ShowFrObj, or fills defaults for a new order. The save handler copies
' control values into that object through SaveToObj and writes it to the database, reloading it
' first when editing. Between postbacks the page keeps only control values and two ViewState
' entries, and it rebuilds the lookup filters and tab parameters on each request.
Imports Fennoza.AWTruckMain
Imports AWSysBase.SysConst
Partial Public Class TMSOrderBook
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Page_Load replaces this with a new instance on each request, so no object state carries over
    ''' between requests. The save handler, which runs after Page_Load, works on that new instance.
    ''' </summary>
    Public oOBL As New Tatium.AWTruckMain.TrkOrderBill
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oOBL = New Tatium.AWTruckMain.TrkOrderBill
        ' The service is attached before any load or save made on this request.
        oOBL.SetService(G_objService)
        Dim eObjStatus As SysObjStatusConstants = SysObjStatusConstants.STATUS_NOTCONSTRUCTION
        If Me.IsPostBack = False Then
            If (m_lKeyID > 0) Then  '修改状态
                eObjStatus = SysObjStatusConstants.STATUS_CONSTRUCTED
                ' Only this edit path writes VS_ObjStatus on first load; for a new order it stays
                ' unset unless a later save of an existing order sets it.
                Me.ViewState("VS_ObjStatus") = eObjStatus
                '加载数据
                If (oOBL.LoadFromDB(m_lKeyID) = True) Then
                    ShowFrObj()
                Else
                    ' When the load fails, the message goes both into m_strErrorMsg and straight
                    ' into the response, and ShowFrObj is not called.
                    m_strErrorMsg = "Load Data Error!" & oOBL.ErrorMessage
                    Response.Write(oOBL.ErrorMessage)
                End If
            Else '新增状态 m_lKeyID=0 
                ' These defaults are applied only on the first request for a new order. ShowFrObj
                ' copies them into the controls, and the save reads them back from there; those
                ' with no control are set again when the new order is saved.
                oOBL.Obj_OrderBill.MakingDate = Now
                oOBL.Obj_OrderBill.ShippingDate = Now
                ' Parameter 101 supplies both the maker and the operator numbers, and parameter
                ' 112 supplies both the class and the department numbers.
                oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOBL.Obj_OrderBill.OPNo = G_objService.LG_GetParaStr(101)
                oOBL.Obj_OrderBill.SectionNo = G_objService.LG_GetParaStr(111)
                oOBL.Obj_Stock.StockCompanyNo = G_objService.LG_GetParaStr(110)
                oOBL.Obj_OrderBill.ClassNo = G_objService.LG_GetParaStr(112)
                oOBL.Obj_OrderBill.DepartmentNo = G_objService.LG_GetParaStr(112)
                oOBL.Obj_OrderBill.SubDepNo = "SGL"
                ShowFrObj()
            End If
        End If
        ' These run on every request, postbacks included, so each city or area lookup is narrowed
        ' by the province or city value just posted. Single quotes are doubled to keep the value
        ' inside the SQL literal, so a value of O'X becomes O''X.
        If (Me.mtLoadProvinceNo.Value.Length > 0) Then
            Me.mtLoadCityNo.AttSQL = " and ProvinceNo='" + Replace(mtLoadProvinceNo.Value, "'", "''") + "'"
        End If
        If (Me.mtLoadCityNo.Value.Length > 0) Then
            Me.mtLoadAreaNo.AttSQL = " and CityNo='" + Replace(mtLoadCityNo.Value, "'", "''") + "'"
        End If

        If (Me.mtDestProvinceNo.Value.Length > 0) Then
            Me.mtDestCityNo.AttSQL = " and ProvinceNo='" + Replace(mtDestProvinceNo.Value, "'", "''") + "'"
        End If
        If (Me.mtDestCityNo.Value.Length > 0) Then
            Me.mtDestAreaNo.AttSQL = " and CityNo='" + Replace(mtDestCityNo.Value, "'", "''") + "'"
        End If
        ' This filter is set even when no customer is chosen; an empty customer gives ObjectNo=''.
        mtContactor.AttSQL = " And ObjectNo='" + Replace(mtCustomerNo.Value, "'", "''") + "'"
        mtCustomerNo.SelPara = "CustomerNo"
        mtContactor.SelPara = "Contactor"
        mtShipperNo.SelPara = "ShipperNo"
        mtConsigneeNo.SelPara = "ConsigneeNo"

        mtLoadProvinceNo.SelPara = "LoadingProvinceNo"
        mtLoadCityNo.SelPara = "LoadingCityNo"
        mtLoadAreaNo.SelPara = "LoadingAreaNo"
        mtDestProvinceNo.SelPara = "DeliveryProvinceNo"
        mtDestCityNo.SelPara = "DeliveryCityNo"
        mtDestAreaNo.SelPara = "DeliveryAreaNo"

        m_lInputChkIdx = 40000
        CtlTabExt1.FormPageIndex = 30000
        CtlTabExt1.TabPara(0) = CStr(m_lKeyID)
        ' The order status is captured only on the first request, so later postbacks read it from
        ' ViewState rather than from the reloaded object.
        If Me.IsPostBack = False Then
            Me.ViewState("VS_OrderStatus") = CStr(oOBL.Obj_OrderBill.StatusOrderBillType)
        End If
        ' On a postback this holds the status from the first load or from the last successful
        ' save. It does not hold the value currently in the status control.
        CtlTabExt1.TabPara(1) = CStr(Me.ViewState("VS_OrderStatus"))
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If (m_lKeyID > 0) Then
            ' The order is reloaded before the control values are copied in, so fields that have
            ' no control keep their stored values instead of blanks.
            If (oOBL.LoadFromDB(m_lKeyID) = True) Then
                SaveToObj()
                If (oOBL.SaveToDB() = True) Then
                    Me.ViewState("VS_ObjStatus") = SysObjStatusConstants.STATUS_CONSTRUCTED '修正状态
                    Me.ViewState("VS_OrderStatus") = CStr(oOBL.Obj_OrderBill.StatusOrderBillType)
                    ' Page_Load has already set TabPara(1) from the older ViewState before this
                    ' handler runs, so it is refreshed here after the save.
                    CtlTabExt1.TabPara(1) = CStr(Me.ViewState("VS_OrderStatus"))
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oOBL.ObjStatus)) & "Save Data Error!" & oOBL.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oOBL.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            ' A new order has nothing to reload. SaveToObj fills it from the controls, and the
            ' lines that follow set fields that have no control or must not come from one.
            SaveToObj()
            oOBL.Obj_OrderBill.MakingDate = Now
            oOBL.Obj_OrderBill.SectionNo = G_objService.LG_GetParaStr(111)
            oOBL.Obj_Stock.StockCompanyNo = G_objService.LG_GetParaStr(110)
            oOBL.Obj_OrderBill.OBLInnerType = OrderQuoteBillType.ORDER
            oOBL.Obj_OrderBill.WholePartType = SysClassWholePartTypeConstants.FULLSHIPING
            oOBL.Obj_OrderBill.AirSeaType = SysAirSeaTypeticketConstants.LAND_TRANSPORT
            ' The generated flow number overwrites whatever SaveToObj took from txtOrderBillCode.
            oOBL.Obj_OrderBill.OrderBillCode = G_objService.FL_GenerateFlowNo(1300, "")
            If (oOBL.SaveToDB() = True) Then
                ' The generated OrderBillID is known only after a successful save, so it is passed
                ' on only then.
                Me.PageAfterSaveInit(CStr(oOBL.Obj_OrderBill.OrderBillID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oOBL.ErrorMessage
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the loaded or defaulted object into the controls. SaveToObj writes back through the
    ''' same pairs, so a field added here also needs a matching line there for edits to persist.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
        Me.txtSubOderBillCode.Value = oOBL.Obj_OrderBill.SubOrderBillCode
        Me.txtCustomerCode.Value = oOBL.Obj_Customer.CustomerCode
        Me.ctOrderBillStatusType.Value = oOBL.Obj_OrderBill.StatusOrderBillType
        Me.mtClassNo.Value = oOBL.Obj_OrderBill.ClassNo
        Me.mtSubDepNo.Value = oOBL.Obj_OrderBill.SubDepNo
        Me.mtDepartmentNo.Value = oOBL.Obj_OrderBill.DepartmentNo

        Me.ctVANtype.Value = oOBL.Obj_OrderBill.VANType
        Me.mtCustomerNo.Value = oOBL.Obj_Customer.CustomerNo
        Me.mtSubCustomerNo.Value = oOBL.Obj_Customer.SubCustomerNo
        Me.mtContactor.Value = oOBL.Obj_Customer.ContactorNo
        Me.txtTel.Value = oOBL.Obj_Customer.Tel
        Me.txtFax.Value = oOBL.Obj_Customer.Fax
        Me.mtOpNo.Value = oOBL.Obj_OrderBill.OPNo
        Me.mtShipperNo.Value = oOBL.Obj_Shipper.ShipperNo
        Me.ctFixDocType.Value = oOBL.Obj_Customer.FixDocType
        Me.dtFixShippingDate.Value = oOBL.Obj_Customer.FixShippingDate
        Me.txtShipperPersonNo.Value = oOBL.Obj_Shipper.ShipperPersonNo
        Me.txtShipperTel.Value = oOBL.Obj_Shipper.Shippertel
        Me.txtShipperFax.Value = oOBL.Obj_Shipper.ShipperFax
        Me.dtStockDate.Value = oOBL.Obj_Stock.StockDate
        Me.mtLoadProvinceNo.Value = oOBL.Obj_Port.LoadProvinceNo
        Me.mtLoadCityNo.Value = oOBL.Obj_Port.LoadCityNo
        Me.mtLoadAreaNo.Value = oOBL.Obj_Port.LoadAreaNo
        Me.dtShippingDate.Value = oOBL.Obj_OrderBill.ShippingDate
        Me.txtShipper.Value = oOBL.Obj_Shipper.Shipper
        Me.txtStockNote.Value = oOBL.Obj_Stock.StockNote
        Me.mtConsigneeNo.Value = oOBL.Obj_Shipper.ConsigneeNo
        Me.ctFixDocIndex.Value = oOBL.Obj_Customer.FixDocIndex
        Me.dtFixArriveDate.Value = oOBL.Obj_Customer.FixArriveDate
        Me.txtConsigneePerson.Value = oOBL.Obj_Shipper.ConsigneePerson
        Me.txtConsigneeTel.Value = oOBL.Obj_Shipper.ConsigneeTel
        ' The consignee fax control maps to the ConsigneeTax property, and SaveToObj writes it
        ' back through the same pair.
        Me.txtConsigneeFax.Value = oOBL.Obj_Shipper.ConsigneeTax
        Me.dtStockOutDate.Value = oOBL.Obj_Stock.StockOutDate

        Me.mtDestProvinceNo.Value = oOBL.Obj_Port.DestProvinceNo
        Me.mtDestCityNo.Value = oOBL.Obj_Port.DestCityNo
        Me.mtDestAreaNo.Value = oOBL.Obj_Port.DestAreaNo
        Me.nmDebitCount.Value = oOBL.Obj_Customer.DebitCount
        Me.txtConsignee.Value = oOBL.Obj_Shipper.Consignee
        Me.txtMBLNote.Value = oOBL.Obj_OrderBill.MBLNote
        Me.nmQuantityCount.Value = oOBL.Obj_Quantity.QuantityCount
        Me.nmWeightCount.Value = oOBL.Obj_Quantity.WeightCount
        Me.nmVolumnCount.Value = oOBL.Obj_Quantity.VolumnCount
        Me.nmNewWtCount.Value = oOBL.Obj_Quantity.NewWtCount
        Me.txtOrderBillNote.Value = oOBL.Obj_OrderBill.OrderBillNote
        Me.txtMBarCode.Value = oOBL.Obj_OrderBill.MBarCode
        Me.mtSalesNo.Value = oOBL.Obj_OrderBill.SalesNo
    End Sub
    ''' <summary>
    ''' Overwrites every mapped field with the current control values, so an empty control clears
    ''' its field. Fields with no control are left as they were, which is why the edit path reloads
    ''' from the database first.
    ''' </summary>
    Private Sub SaveToObj()
        oOBL.Obj_OrderBill.OrderBillCode = Me.txtOrderBillCode.Value
        oOBL.Obj_OrderBill.SubOrderBillCode = Me.txtSubOderBillCode.Value
        oOBL.Obj_Customer.CustomerCode = Me.txtCustomerCode.Value
        ' The status comes from the editable control, so a save can change it. The handler then
        ' refreshes VS_OrderStatus from this value.
        oOBL.Obj_OrderBill.StatusOrderBillType = Me.ctOrderBillStatusType.Value
        oOBL.Obj_OrderBill.ClassNo = Me.mtClassNo.Value
        oOBL.Obj_OrderBill.SubDepNo = Me.mtSubDepNo.Value
        oOBL.Obj_OrderBill.DepartmentNo = Me.mtDepartmentNo.Value
        oOBL.Obj_OrderBill.VANType = Me.ctVANtype.Value
        oOBL.Obj_Customer.CustomerNo = Me.mtCustomerNo.Value
        oOBL.Obj_Customer.SubCustomerNo = Me.mtSubCustomerNo.Value
        oOBL.Obj_Customer.ContactorNo = Me.mtContactor.Value
        oOBL.Obj_Customer.Tel = Me.txtTel.Value
        oOBL.Obj_Customer.Fax = Me.txtFax.Value
        oOBL.Obj_OrderBill.OPNo = Me.mtOpNo.Value
        oOBL.Obj_Shipper.ShipperNo = Me.mtShipperNo.Value
        oOBL.Obj_Customer.FixDocType = Me.ctFixDocType.Value
        oOBL.Obj_Customer.FixShippingDate = Me.dtFixShippingDate.Value
        oOBL.Obj_Shipper.ShipperPersonNo = Me.txtShipperPersonNo.Value
        oOBL.Obj_Shipper.Shippertel = Me.txtShipperTel.Value
        oOBL.Obj_Shipper.ShipperFax = Me.txtShipperFax.Value
        oOBL.Obj_Stock.StockDate = Me.dtStockDate.Value
        oOBL.Obj_Port.LoadProvinceNo = Me.mtLoadProvinceNo.Value
        oOBL.Obj_Port.LoadCityNo = Me.mtLoadCityNo.Value
        oOBL.Obj_Port.LoadAreaNo = Me.mtLoadAreaNo.Value
        oOBL.Obj_OrderBill.ShippingDate = Me.dtShippingDate.Value
        oOBL.Obj_Shipper.Shipper = Me.txtShipper.Value
        oOBL.Obj_Stock.StockNote = Me.txtStockNote.Value
        oOBL.Obj_Shipper.ConsigneeNo = Me.mtConsigneeNo.Value
        oOBL.Obj_Customer.FixDocIndex = Me.ctFixDocIndex.Value
        oOBL.Obj_Customer.FixArriveDate = Me.dtFixArriveDate.Value
        oOBL.Obj_Shipper.ConsigneePerson = Me.txtConsigneePerson.Value
        oOBL.Obj_Shipper.ConsigneeTel = Me.txtConsigneeTel.Value
        oOBL.Obj_Shipper.ConsigneeTax = Me.txtConsigneeFax.Value
        oOBL.Obj_Stock.StockOutDate = Me.dtStockOutDate.Value
        oOBL.Obj_Port.DestProvinceNo = Me.mtDestProvinceNo.Value
        oOBL.Obj_Port.DestCityNo = Me.mtDestCityNo.Value
        oOBL.Obj_Port.DestAreaNo = Me.mtDestAreaNo.Value
        ' CDec raises an exception when a value cannot be converted to Decimal, and nothing on
        ' this path catches it. The same holds for the four quantity fields below.
        oOBL.Obj_Customer.DebitCount = CDec(Me.nmDebitCount.Value)
        oOBL.Obj_Shipper.Consignee = Me.txtConsignee.Value
        oOBL.Obj_OrderBill.MBLNote = Me.txtMBLNote.Value
        oOBL.Obj_Quantity.QuantityCount = CDec(Me.nmQuantityCount.Value)
        oOBL.Obj_Quantity.WeightCount = CDec(Me.nmWeightCount.Value)
        oOBL.Obj_Quantity.VolumnCount = CDec(Me.nmVolumnCount.Value)
        oOBL.Obj_Quantity.NewWtCount = CDec(Me.nmNewWtCount.Value)
        oOBL.Obj_OrderBill.OrderBillNote = Me.txtOrderBillNote.Value
        oOBL.Obj_OrderBill.MBarCode = Me.txtMBarCode.Value
        oOBL.Obj_OrderBill.SalesNo = Me.mtSalesNo.Value
        ' The maker always follows the operator chosen in mtOpNo, so changing the operator also
        ' changes the maker on save.
        oOBL.Obj_OrderBill.MakingPersonNo = oOBL.Obj_OrderBill.OPNo
    End Sub
End Class
