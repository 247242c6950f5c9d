' Code-behind for a page that shows and edits one truck bill together with the order it belongs
' to. On the first request, a key above zero loads the truck bill, then its order through the
' truck bill's OrderBillID, and ShowFrObj copies their values into the form controls. On save,
' SaveToObj copies the controls back onto the truck bill object and SaveToDB persists it, either
' updating the keyed bill or inserting a new one. Both service objects share the page's
' G_objService, which Page_Load attaches on every request before any load or save.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports AWSysBase
Imports AWSysBase.SysConst
Imports ADODB

Imports AWFMSMainBase
Imports AWFMSMain
Partial Public Class TMSTruckBillRec : Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' These objects are rebuilt with each page instance, so they hold nothing between postbacks;
    ''' the save handler reloads the bill instead of relying on them.
    ''' </summary>
    Dim oTruckBill As New AWFMSMain.SvcTruckBill
    Dim oOBL As New AWFMSMain.SvcCBWholeBill
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on postbacks too, so BtnSave_ServerClick can use both objects, which need the
        ' service before LoadFromDB or SaveToDB.
        oTruckBill.SetService(G_objService)
        oOBL.SetService(G_objService)
        If Not IsPostBack Then
            If Me.m_lKeyID > 0 Then
                If oTruckBill.LoadFromDB(m_lKeyID) Then
                    ' Must follow the truck bill load, because the order's key is read from the
                    ' loaded truck bill.
                    oOBL.LoadFromDB(oTruckBill.OrderBillID)
                    ShowFrObj()
                Else
                    ' On a failed load the message is both kept in m_strErrorMsg and written
                    ' straight into the response, and ShowFrObj is not called, so the controls
                    ' stay unfilled.
                    m_strErrorMsg = "Load Data Error!" & oTruckBill.ErrorMessage
                    Me.Response.Write(oTruckBill.ErrorMessage)

                End If
            Else
                Me.mtMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
                Me.dtMakingDate.Value = Now
                Call ShowFrObj()
            End If
        End If
        ' Caption and tooltip are looked up through the service by field-caption id on every
        ' request, not only the first.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    ''' <summary>
    ''' An existing order (key above zero) is reloaded from the database first, so any field the form
    ''' does not copy keeps its stored value; without a key a new order is inserted.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If Me.m_lKeyID > 0 Then
            If oTruckBill.LoadFromDB(m_lKeyID) Then
                Call SaveToObj()
                If oTruckBill.SaveToDB() Then
                    ' Only a successful update of an existing bill marks the page's ViewState
                    ' object status; a failed save leaves it unchanged.
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.ObjStatus_BrowsePrv
                Else
                    ' The numeric object status is concatenated directly before the message text,
                    ' with no separator.
                    m_strErrorMsg = "objStatus=" & CType(oTruckBill.ObjStatus, Integer) & "Save Data Error!" & oTruckBill.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & oTruckBill.ErrorMessage
            End If
        Else
            Call SaveToObj()
            If oTruckBill.SaveToDB() Then
                ' TruckBillID is read only after SaveToDB succeeds and is passed as a string to
                ' PageAfterSaveInit.
                Call PageAfterSaveInit(CStr(oTruckBill.TruckBillID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oTruckBill.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads oOBL.Obj_Quantity as well as oTruckBill, so it runs after both loads in the keyed
    ''' case.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.txtTruckBillCode.Value = oTruckBill.TruckBillCode
        ' Cargo type comes from the quantity of the truck bill's order (oOBL), not the truck bill,
        ' and SaveToObj never writes it back, so on this page it is display-only.
        Me.ctCargoType.Value = oOBL.Obj_Quantity.CargoType
        Me.ctStatusTruckFlag.Value = oTruckBill.StatusTruckFlag
        Me.nuBadQtyCount.Value = oTruckBill.BadQtyCount
        Me.ctTransportType.Value = oTruckBill.TransportType
        Me.mtMakingPersonNo.Value = oTruckBill.MakingPersonNo
        Me.dtMakingDate.Value = oTruckBill.MakingDate
        Me.mtTrkCustomerNo.Value = oTruckBill.TrkCustomerNo
        Me.txtCargoAddress.Value = oTruckBill.CargoAddress
        Me.mtCusWearHouseNo.Value = oTruckBill.CusWearHouseNo
        Me.txtCusWHAddress.Value = oTruckBill.CusWHAddress
        Me.mtArrangePersonNo.Value = oTruckBill.ArrangePersonNo
        Me.dtArrangeDate.Value = oTruckBill.ArrangeDate
        Me.dtProcessFrmDate.Value = oTruckBill.ProcessFrmDate
        Me.dtProcessToDate.Value = oTruckBill.ProcessToDate
        Me.dtOverDate.Value = oTruckBill.OverDate
        Me.nmTrkQtyCount.Value = oTruckBill.TrkQtyCount
        Me.nmCarQtyCount.Value = oTruckBill.CarQtyCount
        Me.nmTrkVolumnCount.Value = oTruckBill.TrkVolumnCount
        Me.nmTrkWeightCount.Value = oTruckBill.TrkWeightCount
        Me.txtLinkManNo1.Value = oTruckBill.LinkManNo1
        Me.txtLinkTel1.Value = oTruckBill.LinkTel1
    End Sub

    ''' <summary>
    ''' Mirrors ShowFrObj field for field, assigning each control value directly to the matching
    ''' truck bill property.
    ''' </summary>
    Private Sub SaveToObj()

        oTruckBill.TruckBillCode = Me.txtTruckBillCode.Value
        oTruckBill.StatusTruckFlag = Me.ctStatusTruckFlag.Value
        oTruckBill.BadQtyCount = Me.nuBadQtyCount.Value
        oTruckBill.TransportType = Me.ctTransportType.Value
        oTruckBill.MakingPersonNo = Me.mtMakingPersonNo.Value
        oTruckBill.MakingDate = Me.dtMakingDate.Value
        oTruckBill.TrkCustomerNo = Me.mtTrkCustomerNo.Value
        oTruckBill.CargoAddress = Me.txtCargoAddress.Value
        oTruckBill.CusWearHouseNo = Me.mtCusWearHouseNo.Value
        oTruckBill.CusWHAddress = Me.txtCusWHAddress.Value
        oTruckBill.ArrangePersonNo = Me.mtArrangePersonNo.Value
        oTruckBill.ArrangeDate = Me.dtArrangeDate.Value
        oTruckBill.ProcessFrmDate = Me.dtProcessFrmDate.Value
        oTruckBill.ProcessToDate = Me.dtProcessToDate.Value
        oTruckBill.OverDate = Me.dtOverDate.Value
        oTruckBill.TrkQtyCount = Me.nmTrkQtyCount.Value
        oTruckBill.CarQtyCount = Me.nmCarQtyCount.Value
        oTruckBill.TrkVolumnCount = Me.nmTrkVolumnCount.Value
        oTruckBill.TrkWeightCount = Me.nmTrkWeightCount.Value
        oTruckBill.LinkManNo1 = Me.txtLinkManNo1.Value
        oTruckBill.LinkTel1 = Me.txtLinkTel1.Value
    End Sub
End Class
