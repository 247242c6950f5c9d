' Edits one outbound pre-order header record, held in oOutPreMain, through a web form. Page_Load
' first connects the object to the shared service. It then either loads the record named by the
' base page key and copies it into the controls, or fills defaults for a new record. On postback
' it reloads the stored record instead. Saving runs from BtnSave_ServerClick to DoSave: DoSave
' reloads an existing record, copies the control values back with SaveToObj and writes them with
' SaveToDB. Lookup filters, tab parameters and the form lock in PrvCheck are all set from the
' object's state at the end of every Page_Load.
Imports AWSysBase
Imports AWWebSvrCtl
Imports AWWMSMain
Partial Public Class WMSOutPreMainConRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new business object is built with each page instance, so nothing carries over between
    ''' requests. Page_Load must call SetService before any load or save, and a postback fills the
    ''' object again from the database.
    ''' </summary>
    Public oOutPreMain As Tatium.AWWMSMain.WMSOutPreMain = New Tatium.AWWMSMain.WMSOutPreMain

    ''' <summary>
    ''' Parsed from the "MainKey" request value. It is only tested for being positive to lock the
    ''' customer lookup, and is separate from m_lKeyID, which drives loading and saving.
    ''' </summary>
    Public lOutPreMainID As Integer

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' This must come first because LoadFromDB and SaveToDB below work through this service.
        oOutPreMain.SetService(G_objService)
        ' Request("MainKey") is looked up across the query string, form, cookies and server
        ' variables. SB_MyVal converts the result to a number, which is later tested only for
        ' being greater than zero.
        lOutPreMainID = G_objService.SB_MyVal(Request("MainKey"))
        If Not IsPostBack Then
            ' Filling the controls and setting defaults happen only on the first request. On
            ' postback the controls keep their own posted values.
            If Me.m_lKeyID > 0 Then
                ' LoadFromDB returns False on failure and leaves the reason in ErrorMessage.
                If (oOutPreMain.LoadFromDB(Me.m_lKeyID)) Then
                    ' Both contact lookups are limited to the loaded customer and buyer. Doubling
                    ' each single quote keeps the value inside the quoted literal, so O'Neil
                    ' becomes O''Neil.
                    mtCustomerContactor.AttSQL = " And ObjectNo='" & Replace(oOutPreMain.PreOutCustomerNo, "'", "''") & "'"
                    mtVenderContactor.AttSQL = " And ObjectNo='" & Replace(oOutPreMain.PreBuyerNo, "'", "''") & "'"
                    ShowFrObj()
                Else
                    ' The error is kept in m_strErrorMsg, and ShowFrObj is skipped, so the
                    ' controls stay at their empty initial values.
                    Me.m_strErrorMsg = "Load Data Error!" & oOutPreMain.ErrorMessage
                    Response.Write(oOutPreMain.ErrorMessage)
                End If
            Else
                ' These are defaults for a new record. The order number comes from
                ' FL_GenerateFlowNo with code 6001, the person, department and warehouse come from
                ' login parameters 101, 100 and 110, and both dates take the current server time.
                oOutPreMain.OutPreMainOrder = G_objService.FL_GenerateFlowNo(6001, "")
                oOutPreMain.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oOutPreMain.DepartmentNo = G_objService.LG_GetParaStr(100)
                oOutPreMain.OutPrePersonNo = G_objService.LG_GetParaStr(101)
                oOutPreMain.OutPreMainDate = Now()
                oOutPreMain.MakingDate = Now()
                oOutPreMain.WareHouseNo = G_objService.LG_GetParaStr(110)
                ' The type comes from the "OrderType" request value, so a new record can be opened
                ' already typed.
                oOutPreMain.OutPreMainType = G_objService.SB_MyVal(Request("OrderType"))
                ShowFrObj()
            End If
        Else
            ' The record is reloaded without its result being checked, and without ShowFrObj, so
            ' posted control values are kept. Tab parameters and PrvCheck below then see stored
            ' fields such as OrderBillID and OutMainID.
            If Me.m_lKeyID > 0 Then
                oOutPreMain.LoadFromDB(Me.m_lKeyID)
            End If
        End If

        ' The button caption and tooltip are set on every request, postbacks included.
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(Fennoza.SysInterface.BaseSvrConst.sysWMSTruckOutPreBasic_DOptButton_btnSave)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(Fennoza.SysInterface.BaseSvrConst.sysWMSTruckOutPreBasic_DOptButton_btnSaveTitle)
        m_lInputChkIdx = Fennoza.SysInterface.BaseSvrConst.sysWMSTruckOutPreBasic_Chk

        ' SelPara gives each lookup control the name of the field it returns.
        mtPreOutCustomerNo.SelPara = "PreOutCustomerNo"
        mtCustomerContactor.SelPara = "CustomerContactor"
        mtPreBuyerNo.SelPara = "PreBuyerNo"
        mtBuyAgentNo.SelPara = "BuyAgentNo"
        ' This runs after ShowFrObj, so on the first request it uses the loaded buy agent and on
        ' postback the one the user picked. A new record has an empty agent, so the buyer lookup
        ' stays unfiltered.
        If mtBuyAgentNo.Value <> "" Then
            mtPreBuyerNo.AttSQL = " And ObjectNo='" & Replace(mtBuyAgentNo.Value, "'", "''") & "'"
        End If
        ' The customer lookup is locked only when MainKey is positive, even if m_lKeyID is set.
        If Me.lOutPreMainID > 0 Then
            mtPreOutCustomerNo.Locked = True
        End If
        ' For a new record m_lKeyID is 0, and the other three parameters come from the defaults
        ' set above or the object's initial values.
        CtlTabExt1.FormPageIndex = 10111
        CtlTabExt1.TabPara(0) = Me.m_lKeyID
        CtlTabExt1.TabPara(1) = oOutPreMain.OrderBillID
        CtlTabExt1.TabPara(2) = oOutPreMain.WareHouseNo
        CtlTabExt1.TabPara(3) = oOutPreMain.PreOutCustomerNo
        ' This is called last, after the object is loaded or reloaded, so the lock test reads
        ' stored data.
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' For an existing key the record is reloaded and the form is then copied over it. Fields that
    ''' SaveToObj does not set, such as the quantity, package count, weight and volume, are saved
    ''' with their stored values. A successful update sets VS_ObjStatus to ready, and a successful
    ''' insert calls PageAfterSaveInit with the new ID. Any failure only fills m_strErrorMsg.
    ''' </summary>
    Private Function DoSave() As Boolean

        If Me.m_lKeyID > 0 Then
            If (oOutPreMain.LoadFromDB(Me.m_lKeyID)) Then
                SaveToObj()
                If oOutPreMain.SaveToDB() Then
                    Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.sysObjStatusReady
                Else
                    Me.m_strErrorMsg = "objStatus=" & Convert.ToString(oOutPreMain.ObjStatus) & "Save Data Error!" & oOutPreMain.ErrorMessage
                End If
            Else
                Me.m_strErrorMsg = "Save Data But Load Error!" & oOutPreMain.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            SaveToObj()
            If oOutPreMain.SaveToDB() Then
                ' The new OutPreMainID is handed to the base page so that later requests treat the
                ' record as existing.
                Me.PageAfterSaveInit(oOutPreMain.OutPreMainID, "", 0)
            Else
                Me.m_strErrorMsg = "Save Data Error!" & oOutPreMain.ErrorMessage
            End If
        End If

    End Function

    ''' <summary>
    ''' Copies every shown field from the object into its control. It runs only on the first
    ''' request, because on postback the controls keep their posted values.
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
    ''' Copies the controls back into the object, the reverse of ShowFrObj. It does not copy
    ''' OutPreMainQuantity, OutPreMainPkgQty, OutPreMainWT or OutPreMainVol, so those keep whatever
    ''' the object already holds.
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
        oOutPreMain.OutPreMainFeeWT = nmOutPreMainFeeWT.Value
        oOutPreMain.OutPreMainPalletCount = nmOutPreMainPalletCount.Value
        oOutPreMain.OutPreMainCarType = ctOutPreMainCarType.Value
        oOutPreMain.OutPreMainCarNum = txtOutPreMainCarNum.Value
        oOutPreMain.OutPreMainDriverName = txtOutPreMainDriverName.Value
        oOutPreMain.OutPreMainDriverTel = txtOutPreMainDriverTel.Value
        oOutPreMain.PickingFlag = ctPickingFlag.Value
        oOutPreMain.PickingDate = dtPickingDate.Value
        oOutPreMain.PickingPerson = mtPickingPerson.Value
        oOutPreMain.OutFeePayType = ctOutFeePayType.Value
        oOutPreMain.OutFeeGrpNo = mtOutFeeGrpNo.Value
        ' WMSInnerType is set to 10 on every save, whatever the form shows.
        oOutPreMain.WMSInnerType = 10
        oOutPreMain.SelectBillStatus = ctSelectBillStatus.Value
    End Sub
    ''' <summary>
    ''' Locks the whole form once the record's OutMainID is positive. Both the first-request load
    ''' and the postback reload fill that field before this runs.
    ''' </summary>
    Private Sub PrvCheck()
        If oOutPreMain.OutMainID > 0 Then
            PageLockForm()
        End If
    End Sub
End Class
