' Code-behind for a page that edits one item of an order, identified by query-string keys.
' Page_Load reads those keys and, when HBID names a bill that loads, takes the order ID from that
' bill instead. On the first request it loads the item and copies it into the controls through
' ShowFrObj. The save handler copies the controls back through SaveToObj, saves the item, reruns
' the shipped-quantity and order-total updates, and redirects with a script. ShowFrObj and
' SaveToObj mirror each other field by field, so a field added to one belongs in the other.
Imports System.Web.UI

Public Class FMSLSOrderItemRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Shared by Page_Load and the save handler, and refilled from the database or the form on each
    ''' request rather than kept between requests.
    ''' </summary>
    Protected oItem As New AWFMSMain.OMSLSOrderItem
    Protected ohbl As New AWFMSMain.SvcCBPartBill
    Dim oLs As New AWFMSMain.OMSLSOrder
    Dim lOMSLSOrderID As Integer
    Dim lMainKey As Integer
    Public lType As Integer
    ''' <summary>
    ''' When positive and its bill loads, the bill's order ID replaces the OMSLSOrderID from the
    ''' query string.
    ''' </summary>
    Dim hbid As Integer
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Put user code to initialize the page here
        lOMSLSOrderID = CInt(G_objService.SB_MyVal(Request("OMSLSOrderID")))
        lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        lType = CInt(G_objService.SB_MyVal(Request("Type")))
        hbid = CInt(G_objService.SB_MyVal(Request("HBID")))
        oItem.SetService(G_objService)
        ohbl.SetService(G_objService)

        If hbid > 0 Then
            If ohbl.LoadFromDB(hbid) Then
                lOMSLSOrderID = ohbl.Obj_HBill.OMSLSOrderID
            End If
        End If

        If Not Me.IsPostBack Then       '第一次载入时
            If lMainKey > 0 Then
                If oItem.LoadFromDB(lMainKey) Then
                    Call ShowFrObj()
                    ' An item with a positive OMSOrderItemID gets a read-only form, except the
                    ' real unit price, total amount, quantity, UNO and class number.
                    If oItem.OMSOrderItemID > 0 Then
                        PageLockForm()
                        Call PageUnLockCtrl(nmRalUnitPrice)
                        Call PageUnLockCtrl(nmTolAmount)
                        Call PageUnLockCtrl(nmOrderQty)
                        Call PageUnLockCtrl(txtUNO)
                        Call PageUnLockCtrl(txtClassNo)
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oItem.ErrorMessage
                    Response.Write(oItem.ErrorMessage)
                End If
            Else
                ' A new item starts with CurrencyType 1 so the currency control has a preset
                ' value.
                oItem.CurrencyType = 1
                Call ShowFrObj()
            End If
        Else        '不是第一次载入画面时，

        End If

        ' These settings run on postbacks as well, because they are not inside the first-load
        ' branch.
        mtMatnrNo.SelPara = "MatnrNo"
        nmUnitPrice.AttEvents = "onkeyup|calculate()"
        nmOrderQty.AttEvents = "onkeyup|calculate()"
        ' Button caption and tooltip come from numbered field captions.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Add("title", G_objService.DB_GetFieldCaption(7004009))
    End Sub

    ''' <summary>
    ''' Page_Load runs before this handler, so lOMSLSOrderID here already holds the bill's order ID
    ''' when HBID resolved.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        oItem.SetService(G_objService)
        oLs.SetService(G_objService)

        If lMainKey > 0 Then    '已经存在的Item，修改后保存
            ' Reloading before copying the form keeps stored values for fields the form does not
            ' carry.
            If oItem.LoadFromDB(lMainKey) Then
                Call SaveToObj()

                If oItem.SaveToDB() = True Then
                    ' The shipped-quantity check and order total run only after a successful save,
                    ' so they see the new values.
                    oItem.ChkShippedQty(lMainKey)
                    oLs.MakeLSTotal(oItem.OMSLSOrderID)
                    Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.objStatus2Modify
                    ' The redirect keeps Type, while the new-item redirect below drops it.
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oItem.OMSLSOrderItemID & "&Type=" & lType & "';</script>")
                Else
                    m_strErrorMsg = "objStatus=" & oItem.ObjStatus & "Save Data Error!" & oItem.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oItem.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else                    '刚增加的
            Call SaveToObj()
            ' The order ID is set after SaveToObj because the form has no control for it.
            oItem.OMSLSOrderID = lOMSLSOrderID
            If oItem.SaveToDB() Then
                oItem.ChkShippedQty(oItem.OMSLSOrderItemID)
                oLs.MakeLSTotal(oItem.OMSLSOrderID)
                ' UpdatePO runs only when an item is first added, not on edits.
                oLs.UpdatePO(oItem.OMSLSOrderID)
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oItem.OMSLSOrderItemID & "';</script>")
            Else
                m_strErrorMsg = "Save Data Error!" & oItem.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        txtPOSONo.Value = oItem.POSONo
        mtMatnrNo.Value = oItem.MatnrNo
        txtCargoNo.Value = oItem.CargoNo
        nmOrderQty.Value = oItem.OrderQty
        nmOrderNetWT.Value = oItem.OrderNetWT
        ctUnitType.Value = oItem.UnitType
        ctCurrencyType.Value = oItem.CurrencyType
        nmUnitPrice.Value = oItem.UnitPrice
        nmAmount.Value = oItem.Amount
        nmRalUnitPrice.Value = oItem.RalUnitPrice
        nmTolAmount.Value = oItem.TolAmount
        txtUNO.Value = oItem.UNo
        txtCargoNameE.Value = oItem.CargoNameE
        txtCargoName.Value = oItem.CargoName
        txtGRemarks.Value = oItem.GRemarks
        mtPackageNo.Value = oItem.PackageNo
        MTOrgCountryNo.Value = oItem.OrgCountryNo
        txtClassNo.Value = oItem.classNo
        nmOrderVol.Value = oItem.OrderVol
        txtDNSNNo.Value = oItem.DNSNNo
        txtInvoCode.Value = oItem.InvoCode
        txtShipmentNumber.Value = oItem.ShipmentNumber
        txtDeliveryNumber.Value = oItem.DeliveryNumber

    End Sub

    ''' <summary>
    ''' Each numeric control must hold text that CDec can convert; otherwise the save stops with a
    ''' conversion exception before anything is written.
    ''' </summary>
    Private Sub SaveToObj()
        oItem.POSONo = txtPOSONo.Value
        oItem.MatnrNo = mtMatnrNo.Value
        oItem.CargoNo = txtCargoNo.Value
        oItem.OrderQty = CDec(nmOrderQty.Value)
        oItem.OrderNetWT = CDec(nmOrderNetWT.Value)
        oItem.UnitType = ctUnitType.Value
        oItem.CurrencyType = ctCurrencyType.Value
        oItem.UnitPrice = CDec(nmUnitPrice.Value)
        oItem.Amount = CDec(nmAmount.Value)
        oItem.RalUnitPrice = CDec(nmRalUnitPrice.Value)
        oItem.TolAmount = CDec(nmTolAmount.Value)
        oItem.UNo = txtUNO.Value
        oItem.CargoNameE = txtCargoNameE.Value
        oItem.CargoName = txtCargoName.Value
        oItem.GRemarks = txtGRemarks.Value
        oItem.PackageNo = mtPackageNo.Value
        oItem.OrgCountryNo = MTOrgCountryNo.Value
        oItem.classNo = txtClassNo.Value
        oItem.OrderVol = CDec(nmOrderVol.Value)
        oItem.DNSNNo = txtDNSNNo.Value
        oItem.InvoCode = txtInvoCode.Value
        oItem.ShipmentNumber = txtShipmentNumber.Value
        oItem.DeliveryNumber = txtDeliveryNumber.Value
    End Sub
End Class
