' Edits one outbound pre-order header record in a web form by moving its fields between the page's
' controls and a WMSOutPreMain object. Page_Load loads the record by m_lKeyID, or fills defaults
' for a new record on first display. It then sets lookup filters and tab parameters, and calls
' PrvCheck to lock the form when OutMainID is above zero. ShowFrObj copies object to controls and
' SaveToObj copies controls back to the object. A save click runs DoSave after Page_Load, which
' either reloads the stored record, overlays the form values and writes it, or saves a new one and
' passes its OutPreMainID to PageAfterSaveInit.
Imports AWSysBase.SysConst

Public Class WMSOutPreMainRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new instance is built on each request, so its values survive a postback only by being
    ''' reloaded from the database or read back from the controls.
    ''' </summary>
    Public oOutPreMain As New Tatium.AWWMSMain.WMSOutPreMain
    ''' <summary>
    ''' Taken from the "MainKey" request value and used only to lock the customer picker; the record
    ''' itself is loaded by m_lKeyID.
    ''' </summary>
    Public lOutPreMainID As Integer

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The object receives the shared service before LoadFromDB or SaveToDB is called on it.
        oOutPreMain.SetService(G_objService)

        ' Request("MainKey") searches query string, form, cookies and server variables in turn;
        ' the result passes through SB_MyVal and then CInt, and any value above zero locks
        ' mtPreOutCustomerNo further down.
        lOutPreMainID = CInt(G_objService.SB_MyVal(Request("MainKey")))

        If IsPostBack = False Then


            If m_lKeyID > 0 Then
                ' On first display of an existing record, the contact pickers are narrowed to the
                ' loaded customer and buyer before the controls are filled.
                If oOutPreMain.LoadFromDB(m_lKeyID) = True Then
                    '设置 客户
                    mtCustomerContactor.AttSQL = " And ObjectNo='" + Replace(oOutPreMain.PreOutCustomerNo, "'", "''") + "'"
                    ' Doubling each single quote keeps the number inside the quoted SQL literal,
                    ' so a buyer number AB'1 gives " And ObjectNo='AB''1'".
                    mtVenderContactor.AttSQL = " And ObjectNo='" + Replace(oOutPreMain.PreBuyerNo, "'", "''") + "'"

                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oOutPreMain.ErrorMessage
                    ' The load error is also written straight into the response, and ShowFrObj is
                    ' skipped, so the controls are not filled from the object.
                    Response.Write(oOutPreMain.ErrorMessage)
                End If
            Else
                '新单的初始化
                oOutPreMain.OutPreMainOrder = G_objService.FL_GenerateFlowNo(6001, "")
                ' New records take defaults from numbered parameters through LG_GetParaStr, after
                ' the order field got a flow number from FL_GenerateFlowNo(6001); parameter 101
                ' fills both the making person and the out-pre person, so they start equal.
                oOutPreMain.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOutPreMain.DepartmentNo = G_objService.LG_GetParaStr(100)
                oOutPreMain.OutPrePersonNo = G_objService.LG_GetParaStr(101)
                oOutPreMain.OutPreMainDate = Now
                oOutPreMain.MakingDate = Now
                oOutPreMain.WareHouseNo = G_objService.LG_GetParaStr(110)
                ' ShowFrObj then shows these defaults; because DoSave does not reload a new
                ' record, they reach the database only through the controls.
                oOutPreMain.OutPreMainType = CInt(G_objService.SB_MyVal(Request("OrderType")))

                ShowFrObj()
            End If
        Else
            '程序中已经处理
            If m_lKeyID > 0 Then
                ' On postback the stored record is reloaded but not shown, so the controls keep
                ' their posted values while the tab parameters and PrvCheck below read the stored
                ' ones; the load result is not checked here.
                oOutPreMain.LoadFromDB(m_lKeyID)
            End If
        End If

        '保存按钮的初始化
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        ' The save button's text and tooltip both come from field-caption ids.
        BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)

        '以下的语句顺序不能调整，用于最后一个检验
        m_lInputChkIdx = 45110

        '设置如下，可以在加载控件后，同改状态
        mtPreOutCustomerNo.SelPara = "PreOutCustomerNo"

        ' The SelPara values are set on every request, not only on first display.
        mtCustomerContactor.SelPara = "CustomerContactor"
        mtPreBuyerNo.SelPara = "PreBuyerNo"
        mtBuyAgentNo.SelPara = "BuyAgentNo"

        ' The buyer lookup follows the chosen agent: on first display the agent comes from
        ' ShowFrObj, on postback from the posted value; agent A01 gives " And ObjectNo='A01'", and
        ' an empty agent leaves the buyer filter unchanged.
        If mtBuyAgentNo.Value <> "" Then
            mtPreBuyerNo.AttSQL = " And ObjectNo='" & Replace(mtBuyAgentNo.Value, "'", "''") & "'"
        End If

        If lOutPreMainID > 0 Then
            ' Once a MainKey above zero is given, the customer cannot be changed in the picker.
            mtPreOutCustomerNo.Locked = True
        End If

        ' These tab parameters are set on every request from oOutPreMain. On a postback the object
        ' is loaded above for an existing key.
        CtlTabExt1.FormPageIndex = 10110
        CtlTabExt1.TabPara(0) = CStr(m_lKeyID)
        CtlTabExt1.TabPara(1) = CStr(oOutPreMain.OrderBillID)
        CtlTabExt1.TabPara(2) = oOutPreMain.WareHouseNo
        CtlTabExt1.TabPara(3) = oOutPreMain.PreOutCustomerNo
        ' PrvCheck comes last, after all control setup, so its lock is applied on top of
        ' everything set above.
        PrvCheck()

    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' Runs after Page_Load in the page lifecycle, so for an existing key the object has
        ' already been loaded once before DoSave loads it again.
        DoSave()
    End Sub

    Private Function DoSave() As Boolean

        ' Reloading first means fields the form does not read back, such as quantity, package
        ' count, weight and volume, keep their stored values when the form is overlaid and saved.
        If m_lKeyID > 0 Then
            If oOutPreMain.LoadFromDB(m_lKeyID) = True Then
                SaveToObj()
                If oOutPreMain.SaveToDB() = True Then
                    ' The ViewState flag records the object status as locked after a successful
                    ' update.
                    Me.ViewState("VS_ObjStatus") = SysObjStatusConstants.SA_ACT_LOCK
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oOutPreMain.ObjStatus)) & "Save Data Error!" & oOutPreMain.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oOutPreMain.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            ' A new record is saved from the fresh object filled only by SaveToObj; fields not
            ' read from the form keep whatever the new instance starts with.
            SaveToObj()
            If oOutPreMain.SaveToDB() = True Then
                ' 保存后，进入查询界面 ，需外面客户编写
                '需要加入参数， 键值，索引， 1-到下一行
                PageAfterSaveInit(CStr(oOutPreMain.OutPreMainID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oOutPreMain.ErrorMessage
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies each displayed field from the object to its control; it mirrors SaveToObj except that
    ''' quantity, package count, weight and volume are only shown, never read back.
    ''' </summary>
    Private Sub ShowFrObj()

        txtOutPreMainFlowNo.Value = oOutPreMain.OutPreMainFlowNo
        txtOutPreMainCode.Value = oOutPreMain.OutPreMainCode
        dtOutPreMainDate.Value = oOutPreMain.OutPreMainDate
        txtOutPreMainTime.Value = oOutPreMain.OutPreMainTime
        nmOutPreMainQuantity.Value = oOutPreMain.OutPreMainQuantity
        ctOutPreMainStatus.Value = oOutPreMain.OutPreMainStatus
        txtOutPreMainNote.Value = oOutPreMain.OutPreMainNote
        mtOutPrePersonNo.Value = oOutPreMain.OutPrePersonNo
        mtDeparmentNo.Value = oOutPreMain.DepartmentNo
        mtPreBuyerNo.Value = oOutPreMain.PreBuyerNo
        mtPreOutCustomerNo.Value = oOutPreMain.PreOutCustomerNo
        mtOutWareHouseNo.Value = oOutPreMain.WareHouseNo
        ctOutPreMainType.Value = oOutPreMain.OutPreMainType
        nmOutPreMainPkgQty.Value = oOutPreMain.OutPreMainPkgQty
        nmOutPreMainWT.Value = oOutPreMain.OutPreMainWT
        nmOutPreMainVol.Value = oOutPreMain.OutPreMainVol
        mtMakingPersonNo.Value = oOutPreMain.MakingPersonNo
        dtMakingDate.Value = oOutPreMain.MakingDate
        txtOutPreContractCode.Value = oOutPreMain.OutPreContractCode
        txtPreSendAddr.Value = oOutPreMain.PreSendAddr
        dtOrderOutDate.Value = oOutPreMain.OrderOutDate
        mtVenderContactor.Value = oOutPreMain.VenderContactor
        txtVenderTel.Value = oOutPreMain.VenderTel
        txtVenderFax.Value = oOutPreMain.VenderFax
        txtVenderEmail.Value = oOutPreMain.VenderEmail
        mtCustomerContactor.Value = oOutPreMain.CustomerContactor
        txtCustomerTel.Value = oOutPreMain.CustomerTel
        txtCustomerFax.Value = oOutPreMain.CustomerFax
        txtCustomerEmail.Value = oOutPreMain.CustomerEmail
        mtBuyAgentNo.Value = oOutPreMain.BuyAgentNo
        mtBuyAgentContactor.Value = oOutPreMain.BuyAgentContactor
        txtBuyAgentTel.Value = oOutPreMain.BuyAgentTel
        txtBuyAgentFax.Value = oOutPreMain.BuyAgentFax
        txtBuyAgentEmail.Value = oOutPreMain.BuyAgentEmail
        txtPreBuyerName.Value = oOutPreMain.PreBuyerName
        txtVenderContactorName.Value = oOutPreMain.VenderContactorName
        txtBuyAgentName.Value = oOutPreMain.BuyAgentName
        txtBuyAgentContactorName.Value = oOutPreMain.BuyAgentContactorName
        txtTruckCompanyName.Value = oOutPreMain.TruckCompanyName
        txtCustomerCode.Value = oOutPreMain.CustomerCode
        txtTransportCode.Value = oOutPreMain.TransportCode
        txtOutPreMainOrder.Value = oOutPreMain.OutPreMainOrder
        txtOutPreBarCode.Value = oOutPreMain.OutPreBarCode
        txtInvoiceCode.Value = oOutPreMain.InvoiceCode
        ctPreCommitFlag.Value = oOutPreMain.PreCommitFlag
        dtPreCommitDate.Value = oOutPreMain.PreCommitDate
        mtPreCommitPersonNo.Value = oOutPreMain.PreCommitPersonNo
        ctPreConfirmFlag.Value = oOutPreMain.PreConfirmFlag
        dtPreConfirmDate.Value = oOutPreMain.PreConfirmDate
        mtPreConfirmPersonNo.Value = oOutPreMain.PreConfirmPersonNo
        nmOutPreMainFeeWT.Value = oOutPreMain.OutPreMainFeeWT
        nmOutPreMainPalletCount.Value = oOutPreMain.OutPreMainPalletCount
        ctOutPreMainCarType.Value = oOutPreMain.OutPreMainCarType
        txtOutPreMainCarNum.Value = oOutPreMain.OutPreMainCarNum
        txtOutPreMainDriverName.Value = oOutPreMain.OutPreMainDriverName
        txtOutPreMainDriverTel.Value = oOutPreMain.OutPreMainDriverTel
        ctPickingFlag.Value = oOutPreMain.PickingFlag
        dtPickingDate.Value = oOutPreMain.PickingDate
        mtPickingPerson.Value = oOutPreMain.PickingPerson
        ctOutFeePayType.Value = oOutPreMain.OutFeePayType
        mtOutFeeGrpNo.Value = oOutPreMain.OutFeeGrpNo
        ctSelectBillStatus.Value = oOutPreMain.SelectBillStatus
    End Sub

    ''' <summary>
    ''' Overwrites only the fields listed here, leaving every other field on the object as it was
    ''' loaded.
    ''' </summary>
    Private Sub SaveToObj()
        oOutPreMain.OutPreMainFlowNo = txtOutPreMainFlowNo.Value
        oOutPreMain.OutPreMainCode = txtOutPreMainCode.Value
        oOutPreMain.OutPreMainDate = dtOutPreMainDate.Value
        oOutPreMain.OutPreMainTime = txtOutPreMainTime.Value
        oOutPreMain.OutPreMainStatus = ctOutPreMainStatus.Value
        oOutPreMain.OutPreMainNote = txtOutPreMainNote.Value
        oOutPreMain.OutPrePersonNo = mtOutPrePersonNo.Value
        oOutPreMain.DepartmentNo = mtDeparmentNo.Value
        oOutPreMain.PreBuyerNo = mtPreBuyerNo.Value
        oOutPreMain.PreOutCustomerNo = mtPreOutCustomerNo.Value
        oOutPreMain.WareHouseNo = mtOutWareHouseNo.Value
        oOutPreMain.OutPreMainType = ctOutPreMainType.Value
        oOutPreMain.MakingPersonNo = mtMakingPersonNo.Value
        oOutPreMain.MakingDate = dtMakingDate.Value
        oOutPreMain.OutPreContractCode = txtOutPreContractCode.Value
        oOutPreMain.PreSendAddr = txtPreSendAddr.Value
        oOutPreMain.OrderOutDate = dtOrderOutDate.Value
        oOutPreMain.VenderContactor = mtVenderContactor.Value
        oOutPreMain.VenderTel = txtVenderTel.Value
        oOutPreMain.VenderFax = txtVenderFax.Value
        oOutPreMain.VenderEmail = txtVenderEmail.Value
        oOutPreMain.CustomerContactor = mtCustomerContactor.Value
        oOutPreMain.CustomerTel = txtCustomerTel.Value
        oOutPreMain.CustomerFax = txtCustomerFax.Value
        oOutPreMain.CustomerEmail = txtCustomerEmail.Value
        oOutPreMain.BuyAgentNo = mtBuyAgentNo.Value
        oOutPreMain.BuyAgentContactor = mtBuyAgentContactor.Value
        oOutPreMain.BuyAgentTel = txtBuyAgentTel.Value
        oOutPreMain.BuyAgentFax = txtBuyAgentFax.Value
        oOutPreMain.BuyAgentEmail = txtBuyAgentEmail.Value
        oOutPreMain.PreBuyerName = txtPreBuyerName.Value
        oOutPreMain.VenderContactorName = txtVenderContactorName.Value
        oOutPreMain.BuyAgentName = txtBuyAgentName.Value
        oOutPreMain.BuyAgentContactorName = txtBuyAgentContactorName.Value
        oOutPreMain.TruckCompanyName = txtTruckCompanyName.Value
        oOutPreMain.CustomerCode = txtCustomerCode.Value
        oOutPreMain.TransportCode = txtTransportCode.Value
        oOutPreMain.OutPreMainOrder = txtOutPreMainOrder.Value
        oOutPreMain.OutPreBarCode = txtOutPreBarCode.Value
        oOutPreMain.InvoiceCode = txtInvoiceCode.Value
        oOutPreMain.PreCommitFlag = ctPreCommitFlag.Value
        oOutPreMain.PreCommitDate = dtPreCommitDate.Value
        oOutPreMain.PreCommitPersonNo = mtPreCommitPersonNo.Value
        oOutPreMain.PreConfirmFlag = ctPreConfirmFlag.Value
        oOutPreMain.PreConfirmDate = dtPreConfirmDate.Value
        oOutPreMain.PreConfirmPersonNo = mtPreConfirmPersonNo.Value
        ' CDec and CInt raise an exception when a value cannot be converted, which stops the save
        ' before SaveToDB; CInt rounds halves to even, so 2.5 becomes 2.
        oOutPreMain.OutPreMainFeeWT = CDec(nmOutPreMainFeeWT.Value)
        oOutPreMain.OutPreMainPalletCount = CInt(nmOutPreMainPalletCount.Value)
        oOutPreMain.OutPreMainCarType = ctOutPreMainCarType.Value
        oOutPreMain.OutPreMainCarNum = txtOutPreMainCarNum.Value
        oOutPreMain.OutPreMainDriverName = txtOutPreMainDriverName.Value
        oOutPreMain.OutPreMainDriverTel = txtOutPreMainDriverTel.Value
        oOutPreMain.PickingFlag = ctPickingFlag.Value
        oOutPreMain.PickingDate = dtPickingDate.Value
        oOutPreMain.PickingPerson = mtPickingPerson.Value
        oOutPreMain.OutFeePayType = ctOutFeePayType.Value
        oOutPreMain.OutFeeGrpNo = mtOutFeeGrpNo.Value
        '增加内稻
        oOutPreMain.WMSInnerType = 10
        oOutPreMain.SelectBillStatus = ctSelectBillStatus.Value
    End Sub

    ''' <summary>
    ''' Runs at the end of every Page_Load. For an existing key the record is loaded in Page_Load
    ''' before this point, so the lock reflects what oOutPreMain holds at that moment.
    ''' </summary>
    Private Sub PrvCheck()

        '如果已经生成计费ID之后，不能再对主表进行修改
        If oOutPreMain.OutMainID > 0 Then
            ' A zero or negative OutMainID leaves the form editable.
            PageLockForm()
        End If

    End Sub

End Class
