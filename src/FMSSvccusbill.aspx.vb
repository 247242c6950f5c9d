Imports AWWebSvrCtl.SubObjects
Imports AWSysBase
Imports AWFMSMain
Imports AWFMSMainBase
Imports AWSysPDF

Imports System.Web.UI.HtmlControls

''' <summary>
''' An ASP.NET code-behind page that shows and saves one service customer detail record held in
''' oItem. On every request, Page_Load reads MainKey, Type, OMSLSOrderID and HBID from the request,
''' and a bill that loads by HBID into ohbl replaces the request's order ID with its own. On the
''' first request it loads the record into the controls with ShowFrObj, or shows a blank form when
''' there is no key. BtnSave_ServerClick then copies the controls back with SaveToObj, saves, and
''' redirects through a script alert to the saved record's key.
''' </summary>
Public Class FMSSvccusbill
    Inherits AWWebSvrCtl.SysPageBase

    Protected oItem As New AWFMSMain.SvcCusDetail
    Protected ohbl As New AWFMSMain.SvcCBPartBill
    Dim lOMSLSOrderID As Integer
    Dim lMainKey As Integer
    Public lType As Integer
    Dim hbid As Integer


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lOMSLSOrderID = CInt(G_objService.SB_MyVal(Request("OMSLSOrderID")))
        lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        lType = CInt(G_objService.SB_MyVal(Request("Type")))
        hbid = CInt(G_objService.SB_MyVal(Request("HBID")))
        Me.oItem.SetService(G_objService)
        Me.ohbl.SetService(G_objService)
        ' If the bill fails to load, the OMSLSOrderID from the request stays in use.
        If hbid > 0 Then
            If Me.ohbl.LoadFromDB(hbid) Then
                lOMSLSOrderID = Me.ohbl.Obj_HBill.OMSLSOrderID
            End If
        End If

        ' Filling only on the first request keeps postbacks from overwriting the values the user
        ' typed with stored ones.
        If Page.IsPostBack = False Then
            If lMainKey > 0 Then
                If oItem.LoadFromDB(lMainKey) Then
                    Call ShowFrObj()
                    ' A record tied to an order item has the whole form locked, then only the
                    ' prices, total, quantity, UNO and class number reopened for editing.
                    If oItem.OMSOrderItemID > 0 Then
                        Call PageLockForm()
                        Call PageUnLockCtrl(Me.nmRalUnitPrice)
                        Call PageUnLockCtrl(Me.nmTolAmount)
                        Call PageUnLockCtrl(Me.nmOrderQty)
                        Call PageUnLockCtrl(Me.txtUNO)
                        Call PageUnLockCtrl(Me.txtClassNo)
                    End If
                Else
                    ' The load error is kept in m_strErrorMsg and also written raw into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oItem.ErrorMessage
                    Response.Write(oItem.ErrorMessage)

                End If
            Else
                ' A new record starts with currency type 1 before the blank form is shown.
                oItem.CurrencyType = 1
                Call ShowFrObj()
            End If
        Else
        End If

        ' These settings run on postbacks too, so typing in quantity or unit price always triggers
        ' the client-side calculate().
        mtMatnrNo.SelPara = "MatnrNo"
        nmUnitPrice.AttEvents = "onkeyup|calculate()"
        nmOrderQty.AttEvents = "onkeyup|calculate()"
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        Me.oItem.SetService(G_objService)
        If lMainKey > 0 Then
            ' Reloading before SaveToObj means properties with no control on the form keep their
            ' stored values when saved.
            If oItem.LoadFromDB(lMainKey) Then
                Call SaveToObj()
                If oItem.SaveToDB Then
                    ' The redirect after an update carries Type along with MainKey.
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.SysObjStatusModify
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" _
                                                  & Request.Url.GetLeftPart(UriPartial.Path).ToString() _
                                                  & "?MainKey=" & Me.oItem.CusDetailID & "&Type=" & Me.lType & "';</script>")
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oItem.ObjStatus) & "Save Data Error!" & oItem.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oItem.ErrorMessage & "Key=" & Me.m_lKeyID
            End If
        Else
            Call SaveToObj()
            ' The order ID is set after SaveToObj, which never writes it. Because Page_Load has
            ' already run on this postback, this may be the ID taken from the HBID bill.
            oItem.OMSLSOrderID = lOMSLSOrderID
            If oItem.SaveToDB Then
                ' Unlike the update branch, this redirect carries only MainKey.
                Response.Write("<script>alert('Save Successfully!');window.location.href='" _
                                                            & Request.Url.GetLeftPart(UriPartial.Path).ToString() _
                                                            & "?MainKey=" & Me.oItem.CusDetailID _
                                                            & "';</script>")
            Else
                m_strErrorMsg = "Save Data Error!" & oItem.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the same 21 properties, in the same order, as SaveToObj. A field must appear in both to
    ''' survive a load and save round trip.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.txtPOSONo.Value = oItem.POSONo
        Me.mtMatnrNo.Value = oItem.MatnrNo
        Me.txtCargoNo.Value = oItem.CargoNo
        Me.nmOrderQty.Value = oItem.OrderQty
        Me.nmOrderNetWT.Value = oItem.OrderNetWT
        Me.ctUnitType.Value = oItem.UnitType
        Me.ctCurrencyType.Value = oItem.CurrencyType
        Me.nmUnitPrice.Value = oItem.UnitPrice
        Me.nmAmount.Value = oItem.Amount
        Me.nmRalUnitPrice.Value = oItem.RalUnitPrice
        Me.nmTolAmount.Value = oItem.TolAmount
        Me.txtUNO.Value = oItem.UNo
        Me.txtCargoNameE.Value = oItem.CargoNameE
        Me.txtCargoName.Value = oItem.CargoName
        Me.txtGRemarks.Value = oItem.GRemarks
        Me.mtPackageNo.Value = oItem.PackageNo
        Me.MTOrgCountryNo.Value = oItem.OrgCountryNo
        Me.txtClassNo.Value = oItem.classNo
        Me.nmOrderVol.Value = oItem.OrderVol
        Me.txtDNSNNo.Value = oItem.DNSNNo
        Me.txtInvoCode.Value = oItem.InvoCode

    End Sub


    ''' <summary>
    ''' Writes only form values, never CusDetailID or OMSLSOrderID, so the caller must load or set
    ''' those itself.
    ''' </summary>
    Private Sub SaveToObj()
        oItem.POSONo = Me.txtPOSONo.Value
        oItem.MatnrNo = Me.mtMatnrNo.Value
        oItem.CargoNo = Me.txtCargoNo.Value
        oItem.OrderQty = Me.nmOrderQty.Value
        oItem.OrderNetWT = Me.nmOrderNetWT.Value
        oItem.UnitType = Me.ctUnitType.Value
        oItem.CurrencyType = Me.ctCurrencyType.Value
        oItem.UnitPrice = Me.nmUnitPrice.Value
        oItem.Amount = Me.nmAmount.Value
        oItem.RalUnitPrice = Me.nmRalUnitPrice.Value
        oItem.TolAmount = Me.nmTolAmount.Value
        oItem.UNo = Me.txtUNO.Value
        oItem.CargoNameE = Me.txtCargoNameE.Value
        oItem.CargoName = Me.txtCargoName.Value
        oItem.GRemarks = Me.txtGRemarks.Value
        oItem.PackageNo = Me.mtPackageNo.Value
        oItem.OrgCountryNo = Me.MTOrgCountryNo.Value
        oItem.classNo = Me.txtClassNo.Value
        oItem.OrderVol = Me.nmOrderVol.Value
        oItem.DNSNNo = Me.txtDNSNNo.Value
        oItem.InvoCode = Me.txtInvoCode.Value

    End Sub



End Class
