''' <summary>
''' Creates a pre-receipt header and its item rows for one order bill, whose ID comes from the
''' OrderBillID request value. On load it refreshes each item's planned quantity from recorded
''' inbound items. It then copies order-bill fields into the header controls and fills the editable
''' grid with that bill's items, computing row totals and attaching a client-side recalculation
''' handler to the numeric cells. On save, SaveToObj copies the controls into the shared oInPreMain,
''' and SaveEditGrid turns the grid's posted XML into item objects. The header is saved before the
''' items so that new items can be given its InPreMainID. lOrderBillID, set in Page_Load, is the
''' state both paths depend on, and a value not above zero makes both skip all order-bill work.
''' </summary>
Public Class WMSInPreMainRecNew
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Header record shared by the save path: SaveToObj fills it, and after its SaveToDB succeeds,
    ''' its InPreMainID is stamped on new item rows. SaveEditGrid also compares against that ID.
    ''' </summary>
    Public oInPreMain As New Tatium.AWWMSMain.WMSInPreMain
    ''' <summary>
    ''' Set in Page_Load. ASP.NET raises Load before postback events, so the value is already in
    ''' place when BtnSave_ServerClick reads it on the same request.
    ''' </summary>
    Private lOrderBillID As Integer
    ''' <summary>
    ''' Runs on each request, postbacks included. The order-bill branch recomputes quantities, fills
    ''' controls and builds the grid; captions, selector parameters and locking are applied outside
    ''' it every time.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strSql As String = ""
        ' The header object needs the service before SaveToDB or any other data call, so it is
        ' attached first.
        oInPreMain.SetService(G_objService)

        ' Any result not above zero skips the whole block below, leaving controls and grid
        ' unfilled by order-bill data.
        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        If lOrderBillID > 0 Then
            ' Sets every WMSInPreItem row of this bill to the total InItemQty of inbound items
            ' with the same cargo number whose WMSInMain belongs to the same bill. For example,
            ' inbound rows of 5 and 3 for cargo X give a planned quantity of 8. ISNULL turns "no
            ' matches" into 0 rather than NULL.
            strSql = "Update WMSInPreItem Set"
            strSql = strSql & " InPreItemPlanQty=(Select ISNULL(SUM(InItemQty),0) From WMSInMain,WMSInItem Where WMSInMain.InMainID=WMSInItem.InMainID And WMSInItem.InItemCargoNo=WMSInPreItem.InPreItemCargoNo And WMSInMain.OrderBillID=" & lOrderBillID & ")"
            strSql = strSql & " Where OrderBillID=" & lOrderBillID
            ' Runs before the grid is filled, so any grid query over these rows sees the refreshed
            ' values.
            G_objService.DB_ExecUpdateSQL(strSql)

            Dim oOrderBill As New AWFMSMain.SvcCBWholeBill
            oOrderBill.SetService(G_objService)
            ' If the bill fails to load, the header controls keep their current values, but the
            ' grid below is still built.
            If oOrderBill.LoadFromDB(lOrderBillID) Then
                Me.txtCustomerCode.Value = oOrderBill.Obj_Customer.CustomerCode
                Me.mtInPreCustomerNo.Value = oOrderBill.Obj_Customer.CustomerNo
                Me.mtCustomerContactor.Value = oOrderBill.Obj_Customer.ContactorNo
                Me.txtCustomerTel.Value = oOrderBill.Obj_Customer.Tel
                Me.txtCustomerFax.Value = oOrderBill.Obj_Customer.Fax
                Me.txtTransportCode.Value = oOrderBill.Obj_OrderBill.DRCode
                Me.mtPreVenderNo.Value = oOrderBill.Obj_Shipper.ShipperNo
                Me.txtPreVenderName.Value = oOrderBill.Obj_OrderBill.OP2No
                Me.mtBuyAgentNo.Value = oOrderBill.Obj_OrderBill.OP3No
                Me.txtBuyAgentName.Value = oOrderBill.Obj_OrderBill.OP4No
                Me.txtTruckCompanyName.Value = oOrderBill.Obj_OrderBill.OP5No
                Me.txtInvoiceCode.Value = oOrderBill.Obj_OrderBill.ClassNo
                Me.txtInPreMainNote.Value = oOrderBill.Obj_OrderBill.MBLNote
                Me.mtWareHouseNo.Value = oOrderBill.Obj_Stock.StockCompanyNo
                Me.mtInFeeGrpNo.Value = oOrderBill.Obj_Air.To1
                Me.ctInPreMainType.Value = oOrderBill.Obj_Stock.StkGetType
                ' Maker and department come from the logged-in user's system parameters, and both
                ' dates are set to the current time rather than taken from the bill.
                Me.mtMakingPersonNo.Value = G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaConstants.SysPara_SysUserNo)
                Me.dtMakingDate.Value = Now()
                Me.mtDepartmentNo.Value = G_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaConstants.SysPara_SysUserDept)
                Me.dtOrderInDate.Value = Now()
                ' mtBuyAgentNo was already set from OP3No above. This later assignment wins, so
                ' the control ends up holding the truck company number.
                Me.mtBuyAgentNo.Value = oOrderBill.Obj_Truck.TruckCompanyNo
                Me.txtInPreMainDriveName.Value = oOrderBill.Obj_Truck.TruckDriverName
                Me.txtInPreMainDriveTel.Value = oOrderBill.Obj_Truck.TruckCompanyTel
                ' Likewise replaces the ClassNo value assigned to txtInvoiceCode earlier with the
                ' customer's InvoHead.
                Me.txtInvoiceCode.Value = oOrderBill.Obj_Customer.InvoHead
            End If
            CtlGridEdit1.IsRunning = False

            ' The argument is appended as an extra condition, which is why it begins with " And".
            ' It limits the grid to this bill's WMSInPreItem rows.
            CtlGridEdit1.MakingData(" And WMSInPreItem.OrderBillID=" & lOrderBillID)

            Dim intRow As Integer
            For intRow = 0 To CtlGridEdit1.FormData.Rows.Count - 1
                ' Column 0 holds the row key that SaveEditGrid reads back from c_0. Since -1 is
                ' not above zero, a row carrying it is built there as a new item and gets
                ' MakeDefFromMaterial, instead of being loaded by key.
                CtlGridEdit1.FormData.Rows(intRow).Item(0) = -1
                ' Totals are filled only when UnInQty exists, and each product only when both its
                ' source and target columns exist, since a negative index marks a missing column.
                ' For example, volume 0.5 × UnInQty 4 gives TolVol 2, and a price of 10 × 4 gives
                ' an Amount of 40.
                If CtlGridEdit1.CvtColNameToIdx("UnInQty") >= 0 Then
                    If CtlGridEdit1.CvtColNameToIdx("InPreItemVolumn") >= 0 And CtlGridEdit1.CvtColNameToIdx("InPreItemTolVol") >= 0 Then
                        CtlGridEdit1.FormData.Rows(intRow).Item(CtlGridEdit1.CvtColNameToIdx("InPreItemTolVol")) = CtlGridEdit1.FormData.Rows(intRow).Item(CtlGridEdit1.CvtColNameToIdx("InPreItemVolumn")) * CtlGridEdit1.FormData.Rows(intRow).Item(CtlGridEdit1.CvtColNameToIdx("UnInQty"))
                    End If
                    If CtlGridEdit1.CvtColNameToIdx("InPreItemWeight") >= 0 And CtlGridEdit1.CvtColNameToIdx("InPreItemTolWt") >= 0 Then
                        CtlGridEdit1.FormData.Rows(intRow).Item(CtlGridEdit1.CvtColNameToIdx("InPreItemTolWt")) = CtlGridEdit1.FormData.Rows(intRow).Item(CtlGridEdit1.CvtColNameToIdx("InPreItemWeight")) * CtlGridEdit1.FormData.Rows(intRow).Item(CtlGridEdit1.CvtColNameToIdx("UnInQty"))
                    End If
                    If CtlGridEdit1.CvtColNameToIdx("InPreItemPri") >= 0 And CtlGridEdit1.CvtColNameToIdx("InPreItemAmount") >= 0 Then
                        CtlGridEdit1.FormData.Rows(intRow).Item(CtlGridEdit1.CvtColNameToIdx("InPreItemAmount")) = CtlGridEdit1.FormData.Rows(intRow).Item(CtlGridEdit1.CvtColNameToIdx("InPreItemPri")) * CtlGridEdit1.FormData.Rows(intRow).Item(CtlGridEdit1.CvtColNameToIdx("UnInQty"))
                    End If
                End If
            Next

            ' The cargo-number cell gets its own attribute string, while the numeric cells below
            ' share strScript.
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPreItemCargoNo")) = "MTMaterialNo',0,'%ROW%"
            Dim strScript As String
            ' Produces "onkeyup|OnGridTotalQty(this,i1,…,i12)" with the current indexes of twelve
            ' columns, letting the browser-side function locate each cell in the row. The index
            ' order must match that function's parameter order, and a missing column passes a
            ' negative index in its slot.
            strScript = "onkeyup|OnGridTotalQty(this," & CtlGridEdit1.CvtColNameToIdx("InPreItemLength") & "," & CtlGridEdit1.CvtColNameToIdx("InPreItemWidth") & "," _
                        & CtlGridEdit1.CvtColNameToIdx("InPreItemHeight") & "," & CtlGridEdit1.CvtColNameToIdx("InPrePackageQty") & "," _
                        & CtlGridEdit1.CvtColNameToIdx("InPreItemVolumn") & "," & CtlGridEdit1.CvtColNameToIdx("InPreItemPri") & "," _
                        & CtlGridEdit1.CvtColNameToIdx("InPreItemAmount") & "," _
                        & CtlGridEdit1.CvtColNameToIdx("InPreItemWeight") & "," & CtlGridEdit1.CvtColNameToIdx("InPreItemTolWt") & "," & CtlGridEdit1.CvtColNameToIdx("InPreItemTolVol") & "," _
                        & CtlGridEdit1.CvtColNameToIdx("InPreQtyPerPackage") & "," _
                        & CtlGridEdit1.CvtColNameToIdx("UnInQty") & ")"
            ' The same handler goes on eleven editable columns, so a key press in any of them
            ' triggers the client recalculation. InPreItemAmount is passed to the function but
            ' gets no handler of its own.
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPreItemLength")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPreItemWidth")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPreItemHeight")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPrePackageQty")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPreItemPri")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPreItemTolWt")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPreItemTolVol")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPreItemVolumn")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPreItemWeight")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("InPreQtyPerPackage")) = strScript
            CtlGridEdit1.ColAttScript(CtlGridEdit1.CvtColNameToIdx("UnInQty")) = strScript
        End If

        ' Button caption and tooltip are fetched by numeric caption ID through the service, on
        ' every request.
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        ' Set on every request, outside the order-bill branch.
        Me.mtInPreCustomerNo.SelPara = "InPreCustomerNo"
        Me.mtCustomerContactor.SelPara = "CustomerContactor"
        Me.mtPreVenderNo.SelPara = "PreVenderNo"
        Me.mtBuyAgentNo.SelPara = "BuyAgentNo"

        ' PrvCheck has no body, so this call has no effect.
        PrvCheck()
        m_lInputChkIdx = AWSysBase.SysObjClassConstants.SysObjClass_CRMContacts
        ' Locks the form once the header carries an inbound main ID above zero.
        If oInPreMain.InMainID > 0 Then
            PageLockForm()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when m_lKeyID is above zero or when no order bill was given. Otherwise the
    ''' order is controls to header, grid to items, save header, then save items. Reversing it would
    ''' leave new items without a header ID.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            Exit Sub
        End If
        If lOrderBillID > 0 Then
            oInPreMain.OrderBillID = lOrderBillID
            Call SaveToObj()
            ' Filled by SaveEditGrid with one WMSInPreItem per posted grid row, in row order.
            Dim aryGrid As New ArrayList
            Call SaveEditGrid(aryGrid)
            If oInPreMain.SaveToDB Then
                Dim intRow As Integer
                Dim oDetail As Tatium.AWWMSMain.WMSInPreItem
                For intRow = 0 To aryGrid.Count - 1
                    oDetail = aryGrid(intRow)
                    ' Only new rows receive the header ID. Rows loaded by key already matched it,
                    ' because SaveEditGrid replaces any row whose InPreMainID differs.
                    If oDetail.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatus_NewRec Then
                        oDetail.InPreMainID = oInPreMain.InPreMainID
                    End If
                    ' The result of each item save is not checked, so a failed item does not stop
                    ' the loop or the redirect.
                    oDetail.SaveToDB()
                Next
                ' Reached only after the header saved. It opens WMSInPreMainRec.aspx keyed by the
                ' header's InPreMainID.
                PageAfterSaveInit("", "WMSInPreMainRec.aspx?MainKey=" & oInPreMain.InPreMainID, 2)
            Else
                ' The header object's own error text is appended to the message, and no item is
                ' saved on this path.
                m_strErrorMsg = "Save Data Error!" & oInPreMain.ErrorMessage
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies each header control's value onto oInPreMain, relying on VB conversions for typed
    ''' fields such as the dates. OrderBillID is assigned here as well as in the save handler.
    ''' </summary>
    Private Sub SaveToObj()
        oInPreMain.OrderBillID = lOrderBillID
        oInPreMain.InPreMainCode = txtInPreMainCode.Value
        oInPreMain.InPreMainNote = txtInPreMainNote.Value
        oInPreMain.MakingDate = dtMakingDate.Value
        oInPreMain.MakingPersonNo = mtMakingPersonNo.Value
        oInPreMain.DepartmentNo = mtDepartmentNo.Value
        oInPreMain.InPreMainFlowNo = txtInPreMainFlowNo.Value
        oInPreMain.WareHouseNo = mtWareHouseNo.Value
        oInPreMain.PreVenderNo = mtPreVenderNo.Value
        oInPreMain.InPreCustomerNo = mtInPreCustomerNo.Value
        oInPreMain.InPreMainType = ctInPreMainType.Value
        oInPreMain.VenderContactor = mtVenderContactor.Value
        oInPreMain.VenderTel = txtVenderTel.Value
        oInPreMain.VenderFax = txtVenderFax.Value
        oInPreMain.VenderEmail = txtVenderEmail.Value
        oInPreMain.CustomerContactor = mtCustomerContactor.Value
        oInPreMain.CustomerTel = txtCustomerTel.Value
        oInPreMain.CustomerFax = txtCustomerFax.Value
        oInPreMain.CustomerEmail = txtCustomerEmail.Value
        oInPreMain.InPreContractCode = txtInPreContractCode.Value
        oInPreMain.OrderInDate = dtOrderInDate.Value
        oInPreMain.BuyAgentNo = mtBuyAgentNo.Value
        oInPreMain.BuyAgentContactor = mtBuyAgentContactor.Value
        oInPreMain.BuyAgentTel = txtBuyAgentTel.Value
        oInPreMain.BuyAgentFax = txtBuyAgentFax.Value
        oInPreMain.BuyAgentEmail = txtBuyAgentEmail.Value
        oInPreMain.BuyAgentName = txtBuyAgentName.Value
        oInPreMain.PreVenderName = txtPreVenderName.Value
        oInPreMain.BuyAgentContactorName = txtBuyAgentContactorName.Value
        oInPreMain.VenderContactorName = txtVenderContactorName.Value
        oInPreMain.TruckCompanyName = txtTruckCompanyName.Value
        oInPreMain.CustomerCode = txtCustomerCode.Value
        oInPreMain.TransportCode = txtTransportCode.Value
        oInPreMain.InPreMainOrder = txtInPreMainOrder.Value
        oInPreMain.InPreBarCode = txtInPreBarCode.Value
        oInPreMain.InvoiceCode = txtInvoiceCode.Value
        oInPreMain.InPreMainDriveName = txtInPreMainDriveName.Value
        oInPreMain.InPreMainDriveTel = txtInPreMainDriveTel.Value
        oInPreMain.InPreMainCarNum = txtInPreMainCarNum.Value
        oInPreMain.InPreMainFeeWT = txtInPreMainFeeWT.Value
        oInPreMain.InFeeGrpNo = mtInFeeGrpNo.Value
        oInPreMain.InFeePayType = ctInFeePayType.Value
        oInPreMain.InPreMainCarType = ctInPreMainCarType.Value
        oInPreMain.InCostGrpNo = mtInCostGrpNo.Value
    End Sub

    ''' <summary>
    ''' Parses the grid's posted XML, where each direct "row" child of the root is one row and its
    ''' "c_N" children hold column N. It adds one item object per row to oArr. The raw XML is
    ''' written to the debug log first. An XML with no rows adds nothing.
    ''' </summary>
    Private Sub SaveEditGrid(ByVal oArr As ArrayList)
        G_objService.Sys_WriteDebug("EditGrid_Data", CtlGridEdit1.FormXML)
        Dim intRow As Integer
        Dim lKey As Integer
        Dim i As Integer = -1
        Dim oInPreMainItem As Tatium.AWWMSMain.WMSInPreItem

        Dim objDom As New System.Xml.XmlDocument
        Dim objRoot As System.Xml.XmlElement
        ' With no resolver, loading does not fetch external resources referenced by the posted
        ' XML.
        objDom.XmlResolver = Nothing
        objDom.LoadXml(CtlGridEdit1.FormXML)
        objRoot = objDom.DocumentElement
        Dim objNdList As System.Xml.XmlNodeList
        Dim objNode As System.Xml.XmlNode
        objNdList = objRoot.SelectNodes("row")
        For intRow = 0 To objNdList.Count - 1
            objNode = objNdList.Item(intRow)
            oInPreMainItem = New Tatium.AWWMSMain.WMSInPreItem
            oInPreMainItem.SetService(G_objService)
            ' c_0 is the key column. A key above zero loads the existing item, while zero, -1 or
            ' text that converts to neither leaves a fresh object.
            lKey = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, 0))
            If lKey > 0 Then
                oInPreMainItem.LoadFromDB(lKey)
                ' A loaded item belonging to a different header is discarded for a new object.
                ' lKey is reset to 0 so the row is handled as new, including MakeDefFromMaterial.
                If oInPreMainItem.InPreMainID <> oInPreMain.InPreMainID Then
                    oInPreMainItem = New Tatium.AWWMSMain.WMSInPreItem
                    oInPreMainItem.SetService(G_objService)
                    lKey = 0
                End If
            End If
            ' Each field is copied only when the grid has that column. Otherwise the object keeps
            ' its loaded or default value, so removing a column never clears stored data.
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemCargoNo")
            ' The cargo number passes through SB_GetNo before assignment, unlike the plain-text
            ' fields.
            If i >= 0 Then oInPreMainItem.InPreItemCargoNo = G_objService.SB_GetNo(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemCargoName")
            If i >= 0 Then oInPreMainItem.InPreItemCargoName = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemCode")
            If i >= 0 Then oInPreMainItem.InPreItemCode = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("UnInQty")
            ' The grid's UnInQty column is what feeds InPreItemQty.
            If i >= 0 Then oInPreMainItem.InPreItemQty = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            ' For new rows this runs after cargo number, name, code and quantity are set and
            ' before every later field. Any of those later fields it sets are overwritten wherever
            ' the grid has that column.
            If lKey < 1 Then
                oInPreMainItem.MakeDefFromMaterial()
            End If
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemColor")
            If i >= 0 Then oInPreMainItem.InPreItemColor = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemCargoModel")
            If i >= 0 Then oInPreMainItem.InPreItemCargoModel = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemPri")
            If i >= 0 Then oInPreMainItem.InPreItemPri = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemAmount")
            If i >= 0 Then oInPreMainItem.InPreItemAmount = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemNote")
            If i >= 0 Then oInPreMainItem.InPreItemNote = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemLength")
            If i >= 0 Then oInPreMainItem.InPreItemLength = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemWidth")
            If i >= 0 Then oInPreMainItem.InPreItemWidth = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemHeight")
            If i >= 0 Then oInPreMainItem.InPreItemHeight = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemVolumn")
            If i >= 0 Then oInPreMainItem.InPreItemVolumn = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemWeight")
            If i >= 0 Then oInPreMainItem.InPreItemWeight = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemTolWt")
            If i >= 0 Then oInPreMainItem.InPreItemTolWt = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemTolVol")
            If i >= 0 Then oInPreMainItem.InPreItemTolVol = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPrePackageQty")
            If i >= 0 Then oInPreMainItem.InPrePackageQty = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreQtyPerPackage")
            If i >= 0 Then oInPreMainItem.InPreQtyPerPackage = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemNetWt")
            If i >= 0 Then oInPreMainItem.InPreItemNetWt = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemStatus")
            If i >= 0 Then oInPreMainItem.InPreItemStatus = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPrePCSPerPallet")
            If i >= 0 Then oInPreMainItem.InPrePCSPerPallet = G_objService.SB_MyVal(SubGetXMLValueByIdx(objNode, i))
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemHSCode")
            If i >= 0 Then oInPreMainItem.InPreItemHSCode = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("LocationNote")
            If i >= 0 Then oInPreMainItem.LocationNote = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemCodeNo")
            If i >= 0 Then oInPreMainItem.InPreItemCodeNo = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemStyleNo")
            If i >= 0 Then oInPreMainItem.InPreItemStyleNo = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("PackageName")
            If i >= 0 Then oInPreMainItem.PackageName = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemMatch1No")
            If i >= 0 Then oInPreMainItem.InPreItemMatch1No = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemMatch2No")
            If i >= 0 Then oInPreMainItem.InPreItemMatch2No = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemMatch3No")
            If i >= 0 Then oInPreMainItem.InPreItemMatch3No = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemMatch4No")
            If i >= 0 Then oInPreMainItem.InPreItemMatch4No = SubGetXMLValueByIdx(objNode, i)
            i = CtlGridEdit1.CvtColNameToIdx("InPreItemMatch5No")
            If i >= 0 Then oInPreMainItem.InPreItemMatch5No = SubGetXMLValueByIdx(objNode, i)

            ' Every row is added, whether or not its values changed, so every row is saved
            ' afterwards.
            oArr.Add(oInPreMainItem)
        Next
    End Sub
    ''' <summary>
    ''' Looks up the child named "c_" plus the column index; for example, lCol 3 reads c_3. A
    ''' missing child returns an empty string, which callers then convert or store as it is.
    ''' </summary>
    Public Function SubGetXMLValueByIdx(ByVal oNode As System.Xml.XmlNode, ByVal lCol As Integer) As String
        Dim oNodeChild As System.Xml.XmlNode = oNode.SelectSingleNode("c_" & lCol)
        If Not (oNodeChild Is Nothing) Then
            Return (oNodeChild.InnerText)
        Else
            Return ("")
        End If
    End Function
    ''' <summary>
    ''' Called from Page_Load on every request. With no body, it performs no check.
    ''' </summary>
    Private Sub PrvCheck()

    End Sub

End Class
