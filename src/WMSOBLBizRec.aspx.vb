' Edits an order bill together with its linked house bill on one web form. Page_Load reads the
' main key from the query string. On first display it loads the order bill, finds its house bill
' through GetHBLIDFromMBL and shows both with ShowFrObj, or shows login-based defaults for a new
' record. DoSave either reloads both records or starts blank ones, overlays the form values with
' SaveToObj, and writes the order bill before the house bill. DoCopy turns the shown record into a
' new one by setting a CopyFlag in view state, which DoSave reads.
Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Script.Services
Imports System.Web.Services
Imports AWSysBase.SysConst
Imports AWSvcMain.SVCMainAidBase
Public Class WMSOBLBizRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' House bill object. It is loaded by the house bill ID found from the order bill, and saved
    ''' after oOBL so it can carry that bill's OrderBillID.
    ''' </summary>
    Public oHBL As New AWFMSMain.SvcCBPartBill
    ''' <summary>
    ''' Order bill object for the record named by MainKey; its key decides whether a save updates or
    ''' creates.
    ''' </summary>
    Public oOBL As New AWFMSMain.SvcCBWholeBill
    Public lHBLID, lOrderBillID As Integer
    ''' <summary>
    ''' Holds the MainKey query value. A value above zero means an existing order bill, and DoSave
    ''' sets it to -1 to force the new-record path.
    ''' </summary>
    Public lMainKey As String
    Public lOBLInnerType As Integer
    Public strDepartmentNo As String
    Public lOpType As Integer
    ''' <summary>
    ''' Quantity count read from the form on each request and passed to the tab control as its third
    ''' parameter.
    ''' </summary>
    Public lQty As Integer
    Public lOrderType As Integer
    ''' <summary>
    ''' Services are attached and query values are read on every request, but records are loaded
    ''' only on first display. On postback the controls carry the posted values, and DoSave reloads
    ''' the records itself.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oHBL.SetService(G_objService)
        oOBL.SetService(G_objService)

        lOBLInnerType = G_objService.SB_MyVal(Request("OBLInnerType"))
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lOpType = G_objService.SB_MyVal(Request("OpType"))
        lOrderType = G_objService.SB_MyVal(Request("OrderType"))
        If Not IsPostBack Then
            ' A key of zero or less means a new order, so defaults are shown instead of a load.
            If lMainKey > 0 Then
                If (oOBL.LoadFromDB(lMainKey)) Then
                    Dim lHBLID As Integer
                    ' The house bill ID is looked up from the loaded order bill, so the order bill
                    ' must load first.
                    lHBLID = GetHBLIDFromMBL(G_objService, oOBL)
                    If oHBL.LoadFromDB(lHBLID) Then
                        ShowFrObj()
                    Else
                        m_strErrorMsg = "Load Data Error!" & oHBL.ErrorMessage
                        Response.Write(oHBL.ErrorMessage)
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oOBL.ErrorMessage
                    Response.Write(oOBL.ErrorMessage)
                End If
            Else
                ' New record: making date and person, operator and department are stamped from
                ' login parameters 101 and 100 before ShowFrObj copies them into the controls.
                oOBL.Obj_OrderBill.MakingDate = Now()
                oHBL.Obj_HBill.MakingDate = Now()
                oOBL.Obj_OrderBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oHBL.Obj_HBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOBL.Obj_OrderBill.OPNo = G_objService.LG_GetParaStr(101)
                oOBL.Obj_OrderBill.DepartmentNo = G_objService.LG_GetParaStr(100)
                ShowFrObj()
                ' Set after ShowFrObj, which would otherwise overwrite this control with the house
                ' bill's stock company value.
                Me.mtStockCompanyNo.Value = G_objService.LG_GetParaStr(110)
            End If
        End If
        ' Read on every request, so on postback it is the posted quantity rather than the stored
        ' one.
        lQty = G_objService.SB_MyVal(Me.nmQuantityCount.Value)
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Add("title", G_objService.DB_GetFieldCaption(7004009))
        ' Editing weight or volume runs the client script OnCheckFeeWeightCount on each key
        ' release.
        nmWeightCount.AttEvents = "onkeyup|OnCheckFeeWeightCount()"
        nmVolumnCount.AttEvents = "onkeyup|OnCheckFeeWeightCount()"
        mtCustomerNo.SelPara = "CustomerNo"
        mtContactorNo.SelPara = "ContactorNo"
        mtVessleNo.SelPara = "VessleNo"
        mtOP1No.SelPara = "OP1No"
        mtOP3No.SelPara = "OP3No"

        Me.m_lInputChkIdx = 45210
        CtlTabExt1.FormPageIndex = 3900
        ' The tab control receives the page key, the order bill ID and the quantity count, in that
        ' order.
        CtlTabExt1.TabPara(0) = m_lKeyID
        CtlTabExt1.TabPara(1) = oOBL.Obj_OrderBill.OrderBillID
        CtlTabExt1.TabPara(2) = lQty

        ' Privilege checks run last because the lock decision reads the status of the order bill
        ' loaded above.
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' Existing order (key above zero): both records are reloaded and then overwritten with form
    ''' values, so fields the form does not carry keep their stored values. New order: both objects
    ''' are cleared and given AirSeaType 1 and ImExType 0 before the form values are applied.
    ''' </summary>
    Private Function DoSave() As Boolean
        ' CopyFlag is set by DoCopy. It sends saves down the new-order path until the copy is
        ' saved, so a failed save of the copy is retried as a new order, not over the original.
        Dim l1 As Integer = G_objService.SB_MyVal(Me.ViewState("CopyFlag"))
        If l1 > 0 Then
            lMainKey = -1
        End If
        If lMainKey > 0 Then
            If (oOBL.LoadFromDB(lMainKey)) Then
                Dim lHBLID As Integer
                lHBLID = GetHBLIDFromMBL(G_objService, oOBL)
                If oHBL.LoadFromDB(lHBLID) Then
                    SaveToObj()
                    ' The order bill is saved first, and the house bill is saved only when that
                    ' succeeds, so a failure leaves the house bill unchanged.
                    If oOBL.SaveToDB Then
                        If oHBL.SaveToDB() Then
                            PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID, "", 0)
                        Else
                            m_strErrorMsg = "Save Data Error!" & oHBL.ErrorMessage
                        End If
                    Else
                        m_strErrorMsg = "Save Data But Load Error!" & oHBL.ErrorMessage & "Key=" & lMainKey
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oHBL.ErrorMessage
                    Response.Write(oHBL.ErrorMessage)
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oOBL.ErrorMessage & "Key=" & lMainKey
            End If
        Else
            oOBL.ClearData()
            oHBL.ClearData()
            oOBL.Obj_OrderBill.AirSeaType = 1
            oOBL.Obj_OrderBill.ImExType = 0
            oOBL.Obj_OrderBill.WholePartType = G_objService.SB_MyVal(Request("WholePartType"))
            ' A missing or zero WholePartType in the query falls back to 1100.
            If oOBL.Obj_OrderBill.WholePartType = 0 Then oOBL.Obj_OrderBill.WholePartType = 1100
            ' SysFlowAtt is derived from the two type values just set, so these lines must keep
            ' this order.
            oOBL.Obj_OrderBill.SysFlowAtt = GetImExHead(oOBL.Obj_OrderBill.AirSeaType, oOBL.Obj_OrderBill.ImExType)

            oHBL.Obj_Vslvoyage.AirSeaType = 1
            oHBL.Obj_Vslvoyage.ImExType = 0
            oHBL.Obj_HBill.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oHBL.Obj_HBill.MakingDate = Now()
            oHBL.Obj_HBill.HDepNo = G_objService.LG_GetParaStr(100)

            ' A new code is generated with flow number type 1020 and written into the text box.
            ' SaveToObj copies txtOrderBillCode back over OrderBillCode, so without this the
            ' generated code would be replaced by the box's value, which DoCopy empties.
            oOBL.Obj_OrderBill.OrderBillCode = G_objService.FL_GenerateFlowNo(1020, "")
            Me.txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
            oOBL.Obj_OrderBill.Voyage = " V."
            oOBL.Obj_OrderBill.OBLInnerType = G_objService.SB_MyVal(Request("OBLInnerType"))
            ' SaveToObj runs after the defaults, so fields it also copies (making date and person,
            ' operator) take the form's values.
            SaveToObj()
            If oOBL.SaveToDB Then
                ' The house bill can only be linked once the order bill save has produced its
                ' OrderBillID.
                oHBL.Obj_HBill.OrderBillID = oOBL.Obj_OrderBill.OrderBillID
                If oHBL.SaveToDB() Then
                    ' The reverse link is written by SQL after both saves, since HBillID exists
                    ' only once the house bill is saved. For example, order bill 500 and house
                    ' bill 730 give Update SvcOrderBill Set HBillID=730 Where OrderBillID=500.
                    G_objService.DB_ExecUpdateSQL("Update SvcOrderBill Set HBillID=" & oHBL.Obj_HBill.HBillID & " Where OrderBillID=" & oOBL.Obj_OrderBill.OrderBillID, False)
                    Me.ViewState("CopyFlag") = 0
                    PageAfterSaveInit(oOBL.Obj_OrderBill.OrderBillID, "", 0)
                Else
                    m_strErrorMsg = "Save Data Error!" & oHBL.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data Error!" & oOBL.ErrorMessage
            End If
        End If

    End Function
    ''' <summary>
    ''' Copies both bill objects into the form controls. Where a control is assigned twice the later
    ''' value wins, so mtMakingPersonNo shows the order bill's making person, not the house bill's.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.mtOP1No.Value = oOBL.Obj_OrderBill.OP1No
        Me.txtOP2No.Value = oOBL.Obj_OrderBill.OP2No
        Me.mtOP3No.Value = oOBL.Obj_OrderBill.OP3No
        Me.txtOP4No.Value = oOBL.Obj_OrderBill.OP4No
        Me.txtOP5No.Value = oOBL.Obj_OrderBill.OP5No

        Me.txtOrderBillCode.Value = oOBL.Obj_OrderBill.OrderBillCode
        Me.mtDepartmentNo.Value = oOBL.Obj_OrderBill.DepartmentNo
        Me.txtVoyage.Value = oOBL.Obj_OrderBill.Voyage
        Me.dtShippingDate.Value = oOBL.Obj_OrderBill.ShippingDate
        Me.mtCarrierNo.Value = oOBL.Obj_OrderBill.CarrierNo
        Me.nmUSDExchangeRate.Value = oOBL.Obj_Profit.USDExchangeRate
        Me.txtMBLNote.Value = oOBL.Obj_OrderBill.MBLNote

        Me.txtSubOrderBillCode.Value = oOBL.Obj_OrderBill.SubOrderBillCode
        Me.mtVessleNo.Value = oOBL.Obj_OrderBill.VessleNo
        Me.txtVessleName.Value = oOBL.Obj_OrderBill.VessleName
        Me.nmContainerCount.Value = oOBL.Obj_Sea.ContainerCount
        Me.nmQuantityCount.Value = oOBL.Obj_Quantity.QuantityCount
        Me.nmWeightCount.Value = oOBL.Obj_Quantity.WeightCount
        Me.nmVolumnCount.Value = oOBL.Obj_Quantity.VolumnCount

        Me.txtBLCode.Value = oHBL.Obj_HBill.BLCode
        Me.mtMakingPersonNo.Value = oHBL.Obj_HBill.MakingPersonNo
        Me.mtMakingPersonNo.Value = oOBL.Obj_OrderBill.MakingPersonNo
        Me.txtReferenceCode.Value = oHBL.Obj_HBill.ReferenceCode
        Me.txtMBLCode.Value = oHBL.Obj_HBill.MBLCode

        Me.mtLoadingPortNo.Value = oHBL.Obj_Port.LoadingPortNo
        Me.mtDeliveryPortNo.Value = oHBL.Obj_Port.DeliveryPortNo
        Me.mtPortRegionNo.Value = oOBL.Obj_Port.PortRegionNo
        Me.txtDisChargePortName.Value = oOBL.Obj_DisVslvoyage.DischargePortName

        Me.txtCargoName.Value = oHBL.Obj_CargoName.CargoName
        Me.txtMark.Value = oHBL.Obj_CargoName.Mark

        Me.mtCustomerNo.Value = oHBL.Obj_Customer.CustomerNo
        Me.mtSubCustomerNo.Value = oHBL.Obj_Customer.SubCustomerNo
        Me.mtContactorNo.Value = oHBL.Obj_Customer.ContactorNo
        Me.txtTel.Value = oHBL.Obj_Customer.Tel
        Me.txtFax.Value = oHBL.Obj_Customer.Fax
        Me.txtCustomerCode.Value = oHBL.Obj_Customer.CustomerCode
        Me.txtAddress.Value = oHBL.Obj_Customer.Address
        Me.txtPackage.Value = oHBL.Obj_Quantity.Package
        Me.txtCargoNameC.Value = oHBL.Obj_Quantity.CargoNameC
        Me.nmFeeWeightCount.Value = oHBL.Obj_Quantity.FeeWeightCount
        Me.ctAsignType.Value = oHBL.Obj_Shipper.AsignType


        Me.txtStockCode.Value = oHBL.Obj_Stock.StockCode

        Me.txtClassNo.Value = oOBL.Obj_OrderBill.ClassNo
        Me.mtStockCompanyNo.Value = oHBL.Obj_Stock.StockCompanyNo
        Me.dtMakingDate.Value = oHBL.Obj_HBill.MakingDate
        Me.mtSectionNo.Value = oOBL.Obj_OrderBill.SectionNo
        Me.mtSalesNo.Value = oOBL.Obj_OrderBill.SalesNo
        Me.dtShippingDate.Value = oOBL.Obj_OrderBill.ShippingDate
        Me.mtOpNo.Value = oOBL.Obj_OrderBill.OPNo
        Me.ctMBLDeliveryType.Value = oOBL.Obj_OrderBill.MBLDeliveryType
    End Sub
    ''' <summary>
    ''' Reverse of ShowFrObj: writes form values into the objects. Fields shared by both bills
    ''' (ports, cargo name and mark, customer details, cargo description, stock company, making date
    ''' and person) are written to each, so both records store the same values. It must run after
    ''' the objects are loaded or cleared and before SaveToDB.
    ''' </summary>
    Private Sub SaveToObj()
        oHBL.Obj_Stock.StockCompanyNo = Me.mtStockCompanyNo.Value
        oOBL.Obj_Quantity.QuantityCount = Me.nmQuantityCount.Value
        oOBL.Obj_OrderBill.OP1No = Me.mtOP1No.Value
        oOBL.Obj_OrderBill.OP2No = Me.txtOP2No.Value
        oOBL.Obj_OrderBill.OP3No = Me.mtOP3No.Value
        oOBL.Obj_OrderBill.OP4No = Me.txtOP4No.Value
        oOBL.Obj_OrderBill.OP5No = Me.txtOP5No.Value
        oOBL.Obj_OrderBill.OrderBillCode = Me.txtOrderBillCode.Value
        oOBL.Obj_OrderBill.OPNo = Me.mtOpNo.Value
        oOBL.Obj_OrderBill.CarrierNo = Me.mtCarrierNo.Value
        oOBL.Obj_OrderBill.Voyage = Me.txtVoyage.Value
        oOBL.Obj_OrderBill.ShippingDate = Me.dtShippingDate.Value
        oOBL.Obj_OrderBill.MBLNote = Me.txtMBLNote.Value

        oOBL.Obj_OrderBill.SubOrderBillCode = Me.txtSubOrderBillCode.Value
        oOBL.Obj_OrderBill.VessleNo = Me.mtVessleNo.Value
        oOBL.Obj_OrderBill.VessleName = Me.txtVessleName.Value
        oOBL.Obj_Port.PortRegionNo = Me.mtPortRegionNo.Value


        oHBL.Obj_HBill.BLCode = Me.txtBLCode.Value
        oHBL.Obj_HBill.MakingDate = Me.dtMakingDate.Value
        oOBL.Obj_OrderBill.MakingDate = Me.dtMakingDate.Value
        oHBL.Obj_HBill.MakingPersonNo = Me.mtMakingPersonNo.Value
        oOBL.Obj_OrderBill.MakingPersonNo = Me.mtMakingPersonNo.Value
        oHBL.Obj_HBill.MBLCode = Me.txtMBLCode.Value
        ' The house bill's BLSalesNo takes the same control as the order bill's SalesNo.
        oHBL.Obj_HBill.BLSalesNo = Me.mtSalesNo.Value
        oHBL.Obj_Port.LoadingPortNo = Me.mtLoadingPortNo.Value
        oHBL.Obj_Port.DeliveryPortNo = Me.mtDeliveryPortNo.Value
        oOBL.Obj_Port.LoadingPortNo = Me.mtLoadingPortNo.Value
        oOBL.Obj_Port.DeliveryPortNo = Me.mtDeliveryPortNo.Value


        oHBL.Obj_CargoName.CargoName = Me.txtCargoName.Value
        oHBL.Obj_CargoName.Mark = Me.txtMark.Value
        oOBL.Obj_CargoName.CargoName = Me.txtCargoName.Value
        oOBL.Obj_CargoName.Mark = Me.txtMark.Value
        oHBL.Obj_Customer.CustomerNo = Me.mtCustomerNo.Value
        oHBL.Obj_Customer.ContactorNo = Me.mtContactorNo.Value
        oHBL.Obj_Customer.Tel = Me.txtTel.Value
        oHBL.Obj_Customer.Fax = Me.txtFax.Value
        oHBL.Obj_Customer.CustomerCode = Me.txtCustomerCode.Value
        oOBL.Obj_Customer.CustomerNo = Me.mtCustomerNo.Value
        oOBL.Obj_Customer.ContactorNo = Me.mtContactorNo.Value
        oOBL.Obj_Customer.Tel = Me.txtTel.Value
        oOBL.Obj_Customer.Fax = Me.txtFax.Value
        oOBL.Obj_Customer.CustomerCode = Me.txtCustomerCode.Value

        oHBL.Obj_Quantity.CargoNameC = Me.txtCargoNameC.Value
        oOBL.Obj_Quantity.CargoNameC = Me.txtCargoNameC.Value
        oOBL.Obj_Stock.StockCompanyNo = Me.mtStockCompanyNo.Value

        oOBL.Obj_OrderBill.ClassNo = Me.txtClassNo.Value
        oOBL.Obj_OrderBill.SectionNo = Me.mtSectionNo.Value
        oOBL.Obj_OrderBill.SalesNo = Me.mtSalesNo.Value
        oOBL.Obj_OrderBill.ShippingDate = Me.dtShippingDate.Value
        oOBL.Obj_OrderBill.OPNo = Me.mtOpNo.Value
        oOBL.Obj_OrderBill.MBLDeliveryType = Me.ctMBLDeliveryType.Value
    End Sub

    ''' <summary>
    ''' Prepares the shown record to be saved as a new one. The order code is blanked so DoSave
    ''' generates one, and operator and making fields are reset to the current login and the current
    ''' time. CopyFlag makes the next DoSave take the new-order path, and the save button is
    ''' unlocked so the copy can be saved.
    ''' </summary>
    Private Function DoCopy() As Boolean
        Me.txtOrderBillCode.Value = ""
        Me.mtOpNo.Value = G_objService.LG_GetParaStr(101)
        Me.dtMakingDate.Value = Now()
        Me.mtMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
        Me.ViewState("CopyFlag") = 1
        UnLockControl(Me.BtnSave)
    End Function


    ''' <summary>
    ''' Applies privilege code 1000102 to the order bill and to the form. The order code box is
    ''' locked when system value 3 is zero or less and the order bill status is not 0. For example,
    ''' system value 0 with status 1 locks it, while status 0 leaves it editable.
    ''' </summary>
    Private Sub PrvCheck()

        PageChkPrvObject(1000102, Me.oOBL.Obj_OrderBill)
        PageChkPrvForm(1000102)
        If G_objService.SB_MyVal(G_objService.DB_GetSystemValue(3)) <= 0 And oOBL.Obj_OrderBill.ObjStatus <> 0 Then
            PageLockCtrl(Me.txtOrderBillCode)
        End If
    End Sub

End Class
