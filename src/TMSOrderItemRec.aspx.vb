' Edits one cargo line item of an order bill inside a dialog. On the first request, an existing
' item (key above zero) is loaded and shown in the form. A new item instead gets the current time
' and user as maker, plus the parent order's shipper and consignee details. Every request reloads
' the parent order to decide whether to lock the form, wires client-side amount checks and runs
' permission checks. ShowFrObj and SaveToObj map the same fields in opposite directions, so a
' field added to one must be added to the other.
Imports Fennoza.SysSecurity
Imports Fennoza.AWSysScript.Security
Imports AWSysBase
Imports Fennoza.AWTruckBase
Imports Fennoza.AWTruckMain
Imports AWSysPrevlige
Imports AWSvcMain
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls
Imports AWSysBase.SysConst
Imports Fennoza.SysSecurityInfo
Imports Fennoza.SysAPI
Imports Newtonsoft.Json
Imports AWSysPdf
Imports AWTruckMain
Imports AWSysMonthGrp
Imports AWConYard
Imports Fennoza.AWSysEDI
Imports AWSysPrint
Imports AWSysWeb

Public Class TMSOrderItemRec
    Inherits SysPageBase

    ''' <summary>
    ''' The item being edited, shared by Page_Load, the save handler and the mapping methods; it is
    ''' rebuilt on each request, so it must be loaded again before use.
    ''' </summary>
    Public oTrkCargoItem As New Fennoza.AWTruckMain.TrkCargoItem
    ''' <summary>
    ''' The parent order bill, read for its status lock and, for new items, for its shipper and
    ''' consignee details.
    ''' </summary>
    Public oOBL As New Tatium.AWTruckMain.TrkOrderBill
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both objects need the service before any LoadFromDB or SaveToDB call.
        oTrkCargoItem.SetService(G_objService)
        oOBL.SetService(G_objService)
        ' Values are pushed into controls only on the first request; on postback the controls keep
        ' the posted values, which SaveToObj reads.
        If Not Page.IsPostBack Then
            ' A key of zero or less means a new item.
            If m_lKeyID > 0 Then
                If oTrkCargoItem.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    ' The load error is both kept in m_strErrorMsg and written raw into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oTrkCargoItem.ErrorMessage
                    Response.Write(oTrkCargoItem.ErrorMessage)

                End If
            Else
                ' Defaults for a new item; they reach the database only through dtMakingDate and
                ' mtMakingPersonNo, because SaveToObj reads those controls.
                oTrkCargoItem.MakingDate = Now
                oTrkCargoItem.MakingPersonNo = G_objService.LG_GetParaStr(SvcReturnTypeConstants.No)
                ' 复制订单地址

                MakeOrderaddress(G_objService.SB_MyVal(Request("OrderBillID")))
                ShowFrObj()

            End If
        End If
        ' This runs on postbacks too, so the lock is reapplied each time. A status one step above
        ' OptFinished locks the form; OptFinished itself does not.
        If oOBL.LoadFromDB(G_objService.SB_MyVal(Request.Item("OrderBillID"))) Then
            If oOBL.Obj_OrderBill.StatusOrderBillType > SysOrderBillTypeConstants.OptFinished Then
                PageLockForm()
            End If
        End If
        ' The "event|handler" string makes each of these inputs call the client function
        ' OnCheckAmount on key up.
        nmCargoItemQty.AttEvents = "onkeyup|OnCheckAmount()"
        nmCargoItemPerVol.AttEvents = "onkeyup|OnCheckAmount()"
        nmCargoItemWT.AttEvents = "onkeyup|OnCheckAmount()"
        nmCargoItemPerWT.AttEvents = "onkeyup|OnCheckAmount()"
        nmCargoItemPri.AttEvents = "onkeyup|OnCheckAmount()"
        nmCargoItemLen.AttEvents = "onkeyup|OnCheckAmount()"
        nmCargoItemHei.AttEvents = "onkeyup|OnCheckAmount()"
        nmCargoItemWid.AttEvents = "onkeyup|OnCheckAmount()"

        mtTrkCargoNo.SelPara = "MTMaterialNo"


        ' The item key is handed to the tab control as parameter 0; it is 0 for a new item.
        CtlTabExt1.FormPageIndex = -1
        CtlTabExt1.TabPara(0) = m_lKeyID

        ' The button caption and tooltip come from the field-caption table.
        BtnSave.Value = G_objService.DB_GetFieldCaption(SysFieldKey.f7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(SysFieldKey.f7004009)
        ' This is set before PrvCheck, which runs last so that its lock follows all other setup.
        m_lInputChkIdx = SysFuncRightPara.UserPara6
        PrvCheck()
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' The item is reloaded fresh, and SaveToObj then overwrites only the form-mapped
            ' fields, so fields such as OrderBillID keep their stored values.
            If oTrkCargoItem.LoadFromDB(m_lKeyID) Then
                ' A second, independent load serves as the before-image passed to AddLog1
                ' alongside the saved object.
                Dim orgBackup As New Fennoza.AWTruckMain.TrkCargoItem
                orgBackup.SetService(G_objService)
                orgBackup.LoadFromDB(m_lKeyID)
                SaveToObj()
                If oTrkCargoItem.SaveToDB() Then

                    oTrkCargoItem.AddLog1(orgBackup, oTrkCargoItem)
                    ' ViewState records the read-only status after a successful save; the script
                    ' then closes the dialog in the parent window.
                    Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.ObjReadOnly
                    Response.Write("<script >alert('保存成功');parent.G_DialogClose();</script>")

                Else

                    ' The numeric ObjStatus is put into the message to help identify the failed
                    ' save.
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oTrkCargoItem.ObjStatus)) & "Save Data Error!" & oTrkCargoItem.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oTrkCargoItem.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            SaveToObj()
            ' A new item has no form field for its order, so OrderBillID is taken from the query
            ' string after SaveToObj.
            oTrkCargoItem.OrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
            If oTrkCargoItem.SaveToDB() Then
                Me.ViewState("VS_ObjStatus") = ObjReadOnly
                ' The new item's key is kept in ViewState under VS_IDKey.
                Me.ViewState("VS_IDKey") = oTrkCargoItem.TrkCargoItemID
                Response.Write("<script >alert('保存成功');parent.G_DialogClose();</script>")
            Else

                m_strErrorMsg = "Save Data Error!" & oTrkCargoItem.ErrorMessage
                Response.Write(oTrkCargoItem.ErrorMessage)
                ' The same message is passed as both arguments to the debug writer.
                G_objService.Sys_WriteDebug(oTrkCargoItem.ErrorMessage, oTrkCargoItem.ErrorMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies each item field into its control; nmInPreQtyPrePackage displays CargoItemPlanQty.
    ''' </summary>
    Private Sub ShowFrObj()
        ctCargoItemType.Value = oTrkCargoItem.CargoItemType
        mtTrkCargoNo.Value = oTrkCargoItem.TrkCargoNo
        txtTrkCargoName.Value = oTrkCargoItem.TrkCargoName
        txtCargoItemRow.Value = oTrkCargoItem.CargoItemRow
        nmCargoItemQty.Value = oTrkCargoItem.CargoItemQty
        nmCargoItemWT.Value = oTrkCargoItem.CargoItemWT
        nmCargoItemVol.Value = oTrkCargoItem.CargoItemVol
        nmCargoItemPerVol.Value = oTrkCargoItem.CargoItemPerVol
        nmCargoItemPkgQty.Value = oTrkCargoItem.CargoItemPkgQty
        txtCargoItemPackage.Value = oTrkCargoItem.CargoItemPackage
        nmCargoItemPerWT.Value = oTrkCargoItem.CargoItemPerWT
        nmCargoItemLen.Value = oTrkCargoItem.CargoItemLen
        nmCargoItemWid.Value = oTrkCargoItem.CargoItemWid
        nmCargoItemHei.Value = oTrkCargoItem.CargoItemHei
        txtCargoItemNote.Value = oTrkCargoItem.CargoItemNote
        txtCargoItemStyleNo.Value = oTrkCargoItem.CargoItemStyleNo
        txtCargoItemCodeNo.Value = oTrkCargoItem.CargoItemCodeNo
        nmCargoItemPri.Value = oTrkCargoItem.CargoItemPri
        nmCargoItemAmount.Value = oTrkCargoItem.CargoItemAmount
        dtMakingDate.Value = oTrkCargoItem.MakingDate
        mtMakingPersonNo.Value = oTrkCargoItem.MakingPersonNo
        ctDangerousLevel.Value = oTrkCargoItem.DangerousLevel
        nmPageNumber.Value = oTrkCargoItem.PageNumber
        txtUnNo.Value = oTrkCargoItem.UnNo
        nmInPreQtyPrePackage.Value = oTrkCargoItem.CargoItemPlanQty
        txtMaterialNumbers.Value = oTrkCargoItem.MaterialNumbers
        txtItemShipper.Value = oTrkCargoItem.ItemShipper
        txtItemActShipperName.Value = oTrkCargoItem.ItemActShipperName
        txtItemShipperTel.Value = oTrkCargoItem.ItemShipperTel
        txtConsignee.Value = oTrkCargoItem.Consignee
        txtActConsignee.Value = oTrkCargoItem.ActConsignee
        txtConsigneeTel.Value = oTrkCargoItem.ConsigneeTel
        dtRailWayStationDate.Value = oTrkCargoItem.RailWayStationDate
    End Sub

    ''' <summary>
    ''' The reverse of ShowFrObj: it reads each control back into the item; it must run before
    ''' SaveToDB.
    ''' </summary>
    Private Sub SaveToObj()
        oTrkCargoItem.CargoItemType = ctCargoItemType.Value
        oTrkCargoItem.TrkCargoNo = mtTrkCargoNo.Value
        oTrkCargoItem.TrkCargoName = txtTrkCargoName.Value
        oTrkCargoItem.CargoItemRow = txtCargoItemRow.Value
        oTrkCargoItem.CargoItemQty = nmCargoItemQty.Value
        oTrkCargoItem.CargoItemWT = nmCargoItemWT.Value
        oTrkCargoItem.CargoItemVol = nmCargoItemVol.Value
        oTrkCargoItem.CargoItemPerVol = nmCargoItemPerVol.Value
        oTrkCargoItem.CargoItemPkgQty = nmCargoItemPkgQty.Value
        oTrkCargoItem.CargoItemPackage = txtCargoItemPackage.Value
        oTrkCargoItem.CargoItemPerWT = nmCargoItemPerWT.Value
        oTrkCargoItem.CargoItemLen = nmCargoItemLen.Value
        oTrkCargoItem.CargoItemWid = nmCargoItemWid.Value
        oTrkCargoItem.CargoItemHei = nmCargoItemHei.Value
        oTrkCargoItem.CargoItemNote = txtCargoItemNote.Value
        oTrkCargoItem.CargoItemStyleNo = txtCargoItemStyleNo.Value
        oTrkCargoItem.CargoItemCodeNo = txtCargoItemCodeNo.Value
        oTrkCargoItem.CargoItemPri = nmCargoItemPri.Value
        oTrkCargoItem.CargoItemAmount = nmCargoItemAmount.Value
        oTrkCargoItem.MakingDate = dtMakingDate.Value
        oTrkCargoItem.MakingPersonNo = mtMakingPersonNo.Value
        oTrkCargoItem.DangerousLevel = ctDangerousLevel.Value
        oTrkCargoItem.PageNumber = nmPageNumber.Value
        oTrkCargoItem.UnNo = txtUnNo.Value
        oTrkCargoItem.CargoItemPlanQty = nmInPreQtyPrePackage.Value
        oTrkCargoItem.MaterialNumbers = txtMaterialNumbers.Value
        oTrkCargoItem.ItemShipper = txtItemShipper.Value
        oTrkCargoItem.ItemActShipperName = txtItemActShipperName.Value
        oTrkCargoItem.ItemShipperTel = txtItemShipperTel.Value
        oTrkCargoItem.Consignee = txtConsignee.Value
        oTrkCargoItem.ActConsignee = txtActConsignee.Value
        oTrkCargoItem.ConsigneeTel = txtConsigneeTel.Value
        oTrkCargoItem.RailWayStationDate = dtRailWayStationDate.Value
    End Sub
    ''' <summary>
    ''' Applies the page's permission check with index 0 to the item, then locks the form once any
    ''' quantity has been taken. For example, a CargoItemGetQty of 1 locks it.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(0, oTrkCargoItem)
        If oTrkCargoItem.CargoItemGetQty > 0 Then
            PageLockForm()
        End If

    End Sub

    ''' <summary>
    ''' Fills the six party fields of a new item from the order's shipper record; ActShipperNo goes
    ''' into ItemActShipperName and ActConsigneeNo goes into ActConsignee.
    ''' </summary>
    Private Sub MakeOrderaddress(ByVal lMyOrderBillID As Integer)
        If lMyOrderBillID <= 0 Then
            ' For an ID of zero or less, the client is sent an alert that closes the dialog.
            Response.Write("<script >alert('订单ID出现错误！');parent.G_DialogClose();</script>")
        End If

        ' If the order does not load, the party fields keep their defaults.
        If oOBL.LoadFromDB(lMyOrderBillID) Then
            oTrkCargoItem.ItemShipper = oOBL.Obj_Shipper.Shipper
            oTrkCargoItem.ItemActShipperName = oOBL.Obj_Shipper.ActShipperNo
            oTrkCargoItem.ItemShipperTel = oOBL.Obj_Shipper.Shippertel
            oTrkCargoItem.Consignee = oOBL.Obj_Shipper.Consignee
            oTrkCargoItem.ActConsignee = oOBL.Obj_Shipper.ActConsigneeNo
            oTrkCargoItem.ConsigneeTel = oOBL.Obj_Shipper.ConsigneeTel
        End If
    End Sub
End Class
