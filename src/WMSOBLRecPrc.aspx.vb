''' <summary>
''' An ASP.NET page that shows and edits one order bill held in an AWFMSMain.SvcCBWholeBill object.
''' Page_Load reads MainKey, OpType and OrderType from the request. On first load, a positive
''' MainKey loads the bill and fills the controls through ShowFrObj, while no key fills defaults for
''' a new bill. On postback the bill is reloaded, and BtnSave runs DoSave, which copies the controls
''' into the object with SaveToObj and writes it either as an update or as a new bill. PrvCheck runs
''' at the end of every Page_Load, after any load.
''' </summary>
Public Class WMSOBLRecPrc
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtOrderBillCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtCustomerCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents dtShippingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctStatusOrderBillType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctOBLInnerType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtStockCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtContactorNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtTel As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtFax As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtSalesNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents nmQuantityCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmWeightCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmVolumnCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents mtOpNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtShipperNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtSectionNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtMBLNote As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    ''' <summary>
    ''' Holds the bill being shown or saved. A new instance is built on each request, so its data
    ''' exists only after LoadFromDB or ClearData in that request.
    ''' </summary>
    Public oOBL As New AWFMSMain.SvcCBWholeBill
    Public lOrderBillID As Integer
    ''' <summary>
    ''' A value of 0 or less selects the new-bill path in both Page_Load and DoSave; a positive
    ''' value is the key of an existing bill.
    ''' </summary>
    Public lMainKey As String
    Public strDepartmentNo As String
    Public lOpType As Integer
    Public lOrderType As Integer

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binds the bill object to the page's service before any load, clear or save call in this
        ' page.
        oOBL.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lOpType = G_objService.SB_MyVal(Request("OpType"))
        lOrderType = G_objService.SB_MyVal(Request("OrderType"))
        If Page.IsPostBack = False Then
            If lMainKey > 0 Then
                If oOBL.LoadFromDB(lMainKey) = True Then
                    ' On an existing bill the customer and stock company pickers are locked, and
                    ' this happens before ShowFrObj fills them.
                    mtCustomerNo.Locked = True
                    mtStockCompanyNo.Locked = True
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oOBL.ErrorMessage
                End If
            Else
                ' Inner type is set to 260 before ShowFrObj, matching the value DoSave assigns on
                ' insert. The dates, users and department below are set after ShowFrObj, which
                ' would otherwise overwrite them with the empty object's values.
                oOBL.Obj_OrderBill.OBLInnerType = 260
                ShowFrObj()
                dtShippingDate.Value = Now
                dtMakingDate.Value = Now
                mtMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
                mtOpNo.Value = G_objService.LG_GetParaStr(101)
                mtDepartmentNo.Value = G_objService.LG_GetParaStr(100)
                mtCustomerNo.Value = G_objService.DB_GetSystemValue(21070)
                mtStockCompanyNo.Value = G_objService.LG_GetParaStr(110)
            End If
        Else
            If lMainKey > 0 Then
                ' The load result is ignored here. The controls are not refilled, so they keep
                ' their posted values, but PrvCheck reads the freshly loaded bill.
                oOBL.LoadFromDB(lMainKey)
            End If
        End If
        ' These are set on every request, postbacks included. TabPara(0) takes m_lKeyID from the
        ' base page, not lMainKey.
        m_lInputChkIdx = 45220
        CtlTabExt1.FormPageIndex = 10239
        CtlTabExt1.TabPara(0) = m_lKeyID
        mtCustomerNo.SelPara = "CustomerNo"
        PrvCheck()
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' The edit path reloads the stored bill before applying the form, so fields this page does not
    ''' show keep their stored values. Either failure leaves its text in m_strErrorMsg, and success
    ''' passes the saved OrderBillID to PageAfterSaveInit.
    ''' </summary>
    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            If oOBL.LoadFromDB(lMainKey) = True Then
                SaveToObj()
                If oOBL.SaveToDB() = True Then
                    PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID, "", 0)
                Else
                    m_strErrorMsg = "Save Data But Load Error!" & oOBL.ErrorMessage & "Key=" & lMainKey
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oOBL.ErrorMessage & "Key=" & lMainKey
            End If
        Else
            ' Fixed type codes are set before SaveToObj. SaveToObj then replaces DepartmentNo,
            ' MakingDate and MakingPersonNo with the control values, so the values set here only
            ' stand until then.
            oOBL.ClearData()
            oOBL.Obj_OrderBill.AirSeaType = 30
            oOBL.Obj_OrderBill.ImExType = 0
            oOBL.Obj_OrderBill.WholePartType = 1101
            oOBL.Obj_OrderBill.OBLInnerType = 260
            oOBL.Obj_Stock.StkGetType = 3
            oOBL.Obj_OrderBill.DepartmentNo = G_objService.LG_GetParaStr(100)
            oOBL.Obj_OrderBill.MakingDate = Now
            oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oOBL.Obj_OrderBill.SysInitTruckBill = True
            oOBL.Obj_OrderBill.OrderBillCode = G_objService.FL_GenerateFlowNo(1020, "")
            ' The generated code is copied into the textbox so that SaveToObj writes the same code
            ' back instead of the posted text. For example, a posted code "X" is replaced by the
            ' flow number before the save.
            txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
            SaveToObj()
            If oOBL.SaveToDB() = True Then
                PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oOBL.ErrorMessage
            End If
        End If
    End Function


    ''' <summary>
    ''' Copies the same twenty fields that SaveToObj reads back, so a field added to one method
    ''' needs the matching line in the other. ctOBLInnerType is filled by neither method.
    ''' </summary>
    Private Sub ShowFrObj()
        txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
        txtCustomerCode.Value = oOBL.Obj_Customer.CustomerCode
        ctStatusOrderBillType.Value = oOBL.Obj_OrderBill.StatusOrderBillType
        mtCustomerNo.Value = oOBL.Obj_Customer.CustomerNo
        mtStockCompanyNo.Value = oOBL.Obj_Stock.StockCompanyNo
        mtShipperNo.Value = oOBL.Obj_Shipper.ShipperNo
        mtContactorNo.Value = oOBL.Obj_Customer.ContactorNo
        txtTel.Value = oOBL.Obj_Customer.Tel
        txtFax.Value = oOBL.Obj_Customer.Fax
        mtSalesNo.Value = oOBL.Obj_OrderBill.SalesNo

        mtOpNo.Value = oOBL.Obj_OrderBill.OPNo
        mtDepartmentNo.Value = oOBL.Obj_OrderBill.DepartmentNo
        mtSectionNo.Value = oOBL.Obj_OrderBill.SectionNo
        dtShippingDate.Value = oOBL.Obj_OrderBill.ShippingDate
        nmQuantityCount.Value = oOBL.Obj_Quantity.QuantityCount
        nmWeightCount.Value = oOBL.Obj_Quantity.WeightCount
        nmVolumnCount.Value = oOBL.Obj_Quantity.VolumnCount
        txtMBLNote.Value = oOBL.Obj_OrderBill.MBLNote
        mtMakingPersonNo.Value = oOBL.Obj_OrderBill.MakingPersonNo
        dtMakingDate.Value = oOBL.Obj_OrderBill.MakingDate
    End Sub

    ''' <summary>
    ''' Writes every shown field into the bill object with no checks. Callers set the object's fixed
    ''' fields first and call SaveToDB afterwards.
    ''' </summary>
    Private Sub SaveToObj()
        oOBL.Obj_OrderBill.OrderBillCode = txtOrderBillCode.Value
        oOBL.Obj_Customer.CustomerCode = txtCustomerCode.Value
        oOBL.Obj_Customer.CustomerNo = mtCustomerNo.Value
        oOBL.Obj_Stock.StockCompanyNo = mtStockCompanyNo.Value
        oOBL.Obj_Shipper.ShipperNo = mtShipperNo.Value
        oOBL.Obj_Customer.ContactorNo = mtContactorNo.Value
        oOBL.Obj_Customer.Tel = txtTel.Value
        oOBL.Obj_Customer.Fax = txtFax.Value
        oOBL.Obj_OrderBill.SalesNo = mtSalesNo.Value
        oOBL.Obj_OrderBill.OPNo = mtOpNo.Value
        oOBL.Obj_OrderBill.StatusOrderBillType = ctStatusOrderBillType.Value
        oOBL.Obj_OrderBill.DepartmentNo = mtDepartmentNo.Value
        oOBL.Obj_OrderBill.SectionNo = mtSectionNo.Value
        oOBL.Obj_OrderBill.ShippingDate = dtShippingDate.Value
        oOBL.Obj_Quantity.QuantityCount = nmQuantityCount.Value
        oOBL.Obj_Quantity.WeightCount = nmWeightCount.Value
        oOBL.Obj_Quantity.VolumnCount = nmVolumnCount.Value
        oOBL.Obj_OrderBill.MBLNote = txtMBLNote.Value
        oOBL.Obj_OrderBill.MakingPersonNo = mtMakingPersonNo.Value
        oOBL.Obj_OrderBill.MakingDate = dtMakingDate.Value
    End Sub

    Private Sub PrvCheck()
        PageChkPrvObject(1000102, oOBL.Obj_OrderBill)
        PageChkPrvForm(1000102)
        ' VB's And evaluates both sides. If system value 3 converts to 0 or less and ObjStatus is
        ' nonzero (e.g. 0 and 1), the bill code is locked; with a system value of 1 this check
        ' never locks it.
        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(3)) <= 0 And oOBL.Obj_OrderBill.ObjStatus <> 0 Then
            PageLockCtrl(txtOrderBillCode)
        End If
    End Sub


End Class
