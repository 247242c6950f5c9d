' Edits one warehouse inbound receipt held in a WMSInMain object. On the first request Page_Load
' either loads the receipt named by m_lKeyID or fills a new one with defaults from the user's
' parameters, and ShowFrObj copies the object's fields into the form controls. A save click runs
' DoSave, which reloads the stored record, lets SaveToObj overlay the control values, and writes
' the object back. If the receipt code changed, it also runs the item procedure with mode 3.
' PrvCheck runs at the end of every Page_Load to apply privilege checks and lock a confirmed
' receipt.
Imports AWSysBase.SysConst
Imports Tatium.AWSysScript
Partial Public Class WMSInMainRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A fresh object is created on each request. Its fields are filled only by LoadFromDB, by the
    ''' new-receipt defaults on a first request, or by SaveToObj, so on a postback it holds only
    ''' what the constructor sets until DoSave loads it.
    ''' </summary>
    Public oInMain As New Tatium.AWWMSMain.WMSInMain

    ''' <summary>
    ''' The -1 start value is overwritten in Page_Load. SaveToObj copies a bill ID only when it is
    ''' above zero.
    ''' </summary>
    Public lOBLID As Integer = -1
    Public lHBLID As Integer = -1
    ''' <summary>
    ''' This is per-request state. It is set only by SaveToObj and read by DoSave after a successful
    ''' save of an existing receipt.
    ''' </summary>
    Private bInMainCodeChanged As Boolean = False
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both IDs are read on every request, postbacks included, because SaveToObj copies them
        ' into OrderBillID and HBillID during a save.
        lOBLID = G_objService.SB_MyVal(Request.Item("OBLID"))
        lHBLID = G_objService.SB_MyVal(Request.Item("HBLID"))
        oInMain.SetService(G_objService)
        If IsPostBack = False Then
            ' A key above zero means an existing receipt is being opened. Zero or below starts a
            ' new one.
            If (m_lKeyID > 0) Then
                If (oInMain.LoadFromDB(m_lKeyID)) Then


                    ' The contact pickers are limited to rows whose ObjectNo matches the loaded
                    ' customer or vendor number. Single quotes are doubled, so a number AB'1
                    ' becomes 'AB''1' inside the SQL literal. The customer picker is locked once a
                    ' stored receipt is shown.
                    mtCustomerContactor.AttSQL = " And ObjectNo='" & Replace(oInMain.InCustomerNo, "'", "''") & "'"
                    mtInCustomerNo.Locked = True
                    mtVenderContactor.AttSQL = " And ObjectNo='" & Replace(oInMain.VenderNo, "'", "''") & "'"
                    ShowFrObj()
                Else
                    ' On a failed load, ShowFrObj is skipped, so the controls keep their markup
                    ' values. The error is kept in m_strErrorMsg and also written straight into
                    ' the response.
                    m_strErrorMsg = "Load Data Error!" & oInMain.ErrorMessage
                    Response.Write(oInMain.ErrorMessage)
                End If 'load from DB

            Else
                oInMain.SetService(G_objService)

                ' New-receipt defaults come from user parameters: department from 100, making and
                ' inbound person from 101, warehouse from 110. The making and inbound dates are
                ' both the current time.
                oInMain.DepartmentNo = G_objService.LG_GetParaStr(100) 'c.UserPara100

                oInMain.MakingDate = Now()
                oInMain.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oInMain.InPersonNo = G_objService.LG_GetParaStr(101)
                '入库日期
                oInMain.InMainDate = Now
                '入库仓库
                oInMain.WareHouseNo = G_objService.LG_GetParaStr(110) 'c.UserPara110
                ShowFrObj()
            End If  'keyid

        End If 'is post back
        ' The caption and tooltip are set on every request, postbacks included, so they do not
        ' depend on view state.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        '客户选择框
        mtInCustomerNo.SelPara = "InCustomerNo"
        '客户联系人
        mtCustomerContactor.SelPara = "CustomerContactor"
        mtVenderNo.SelPara = "VenderNo"
        mtBuyAgentNo.SelPara = "BuyAgentNo"

        m_lInputChkIdx = 45020

        ' On a postback, Page_Load runs before BtnSave_ServerClick, so the tab parameters read
        ' oInMain before DoSave has loaded it. The last parameter is always 5.
        CtlTabExt1.FormPageIndex = 10020
        CtlTabExt1.TabPara(0) = m_lKeyID
        CtlTabExt1.TabPara(1) = oInMain.OrderBillID
        CtlTabExt1.TabPara(2) = oInMain.WMSInnerType
        CtlTabExt1.TabPara(3) = 5
        PrvCheck()
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' For an existing key, the record is reloaded first so that fields with no control keep their
    ''' stored values, and only then are the form values laid over it. For a new key, the
    ''' constructed object plus form values is saved. On success the view-state status becomes
    ''' loaded-from-database and PageAfterSaveInit receives the new InMainID. On failure only
    ''' m_strErrorMsg is set.
    ''' </summary>
    Private Function DoSave() As Boolean

        If m_lKeyID > 0 Then
            If oInMain.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oInMain.SaveToDB(-1) Then
                    If bInMainCodeChanged Then
                        ' This runs only after the header save succeeds, passing mode 3 and the
                        ' receipt ID. The new-receipt branch below never checks
                        ' bInMainCodeChanged, even though SaveToObj may set it there.
                        G_objService.DB_ExecSelectSQL("exec AW_WMSInItem 3," & Me.oInMain.InMainID, False) 'del
                    End If
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.VS_OBJ_LOAD_FROM_DB
                    PageAfterSaveInit(oInMain.InMainID, "", 0)
                Else
                    ' The message carries the object's status as a number, so a failed save can be
                    ' told apart by its state.
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oInMain.ObjStatus)) & "Save Data Error!" & oInMain.ErrorMessage
                End If
            Else
                ' If the reload fails, SaveToObj is never called, so nothing from the form is
                ' applied or saved.
                m_strErrorMsg = "Save Data But Load Error!" & oInMain.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            SaveToObj()
            If oInMain.SaveToDB(-1) Then
                ViewState("VS_ObjStatus") = SysObjStatusConstants.VS_OBJ_LOAD_FROM_DB
                PageAfterSaveInit(oInMain.InMainID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oInMain.ErrorMessage
            End If
        End If 'keyid>0

    End Function

    ''' <summary>
    ''' Copies object to controls in one direction only. SaveToObj is the reverse path, and a field
    ''' added to the object must be added to both.
    ''' </summary>
    Private Sub ShowFrObj()
        ctInMainStatus.Value = oInMain.InMainStatus
        ctCommitFlag.Value = oInMain.CommitFlag
        dtCommitDate.Value = oInMain.CommitDate
        mtCommitPersonNo.Value = oInMain.CommitPersonNo

        ctConfirmFlag.Value = oInMain.ConfirmFlag
        dtConfirmDate.Value = oInMain.ConfirmDate
        mtConfirmPersonNo.Value = oInMain.ConfirmPersonNo
        txtOBLCode.Value = oInMain.OBLCode
        txtInContractCode.Value = oInMain.InContractCode
        dtStatusDate.Value = oInMain.StatusDate
        mtStatusPersonNo.Value = oInMain.StatusPersonNo
        ' The fee weight is converted to Double before it is handed to the numeric control.
        nmInMainFeeWT.Value = Convert.ToDouble(oInMain.InMainFeeWT)
        mtInFeeGrpNo.Value = oInMain.InFeeGrpNo
        dtFeeStartDate.Value = oInMain.FeeStartDate
        mtInCostGrpNo.Value = oInMain.InCostGrpNo
        ctInFeePayType.Value = oInMain.InFeePayType

        nmInMainPkgQty.Value = oInMain.InMainPkgQty
        txtInMainCode.Value = oInMain.InMainCode
        ctInMainType.Value = oInMain.InMainType
        dtInMainDate.Value = oInMain.InMainDate
        txtInMainTime.Value = oInMain.InMainTime
        nmInMainQty.Value = oInMain.InMainQty
        txtInMainNote.Value = oInMain.InMainNote
        dtMakingDate.Value = oInMain.MakingDate
        mtMakingPersonNo.Value = oInMain.MakingPersonNo
        mtInPersonNo.Value = oInMain.InPersonNo
        mtDepartmentNo.Value = oInMain.DepartmentNo
        txtInMainFlowNo.Value = oInMain.InMainFlowNo
        mtWareHouseNo.Value = oInMain.WareHouseNo
        mtVenderNo.Value = oInMain.VenderNo
        mtInCustomerNo.Value = oInMain.InCustomerNo
        mtVenderContactor.Value = oInMain.VenderContactor
        txtVenderTel.Value = oInMain.VenderTel
        txtVenderFax.Value = oInMain.VenderFax
        txtVenderEmail.Value = oInMain.VenderEmail
        mtCustomerContactor.Value = oInMain.CustomerContactor
        txtCustomerTel.Value = oInMain.CustomerTel
        txtCustomerFax.Value = oInMain.CustomerFax
        txtCustomerEmail.Value = oInMain.CustomerEmail
        ctInMainCarType.Value = oInMain.InMainCarType
        txtInMainCarNum.Value = oInMain.InMainCarNum
        nmInMainPalletCount.Value = oInMain.InMainPalletCount
        nmInMainWT.Value = oInMain.InMainWT
        nmInMainVol.Value = oInMain.InMainVol

        ' The outbound quantity is shown and saved like the other fields.
        nmInMainOutQty.Value = oInMain.InMainOutQty '出仓数量

        txtInMainDriverName.Value = oInMain.InMainDriverName
        txtInMainDriverTel.Value = oInMain.InMainDriverTel
        txtInMainPOCode.Value = oInMain.InMainPOCode
        mtBuyAgentNo.Value = oInMain.BuyAgentNo
        mtBuyAgentContactor.Value = oInMain.BuyAgentContactor
        txtBuyAgentTel.Value = oInMain.BuyAgentTel
        txtBuyAgentFax.Value = oInMain.BuyAgentFax
        txtBuyAgentEmail.Value = oInMain.BuyAgentEmail
        txtVenderName.Value = oInMain.VenderName
        txtVenderContactorName.Value = oInMain.VenderContactorName
        txtBuyAgentName.Value = oInMain.BuyAgentName
        txtBuyAgentContactorName.Value = oInMain.BuyAgentContactorName
        txtTruckCompanyName.Value = oInMain.TruckCompanyName
        txtCustomerCode.Value = oInMain.CustomerCode
        txtTransportCode.Value = oInMain.TransportCode

        txtInMainOrder.Value = oInMain.InMainOrder
        txtInBarCode.Value = oInMain.InBarCode
        txtInvoiceCode.Value = oInMain.InvoiceCode
        mtInFeeGrpNo.Value = oInMain.InFeeGrpNo
    End Sub

    ''' <summary>
    ''' This must run after LoadFromDB on an existing receipt. Otherwise the code comparison below
    ''' checks the form against an unloaded object.
    ''' </summary>
    Private Sub SaveToObj()
        If (oInMain.InMainCode <> (txtInMainCode.Value)) Then

            ' When the receipt code differs from the stored one, this is noted so the receipt's
            ' item rows are removed once the save succeeds. This runs before InMainCode is
            ' overwritten below, so the comparison sees the loaded code and not the form's.
            bInMainCodeChanged = True
        End If

        oInMain.InMainStatus = ctInMainStatus.Value
        oInMain.CommitFlag = ctCommitFlag.Value
        oInMain.CommitDate = dtCommitDate.Value
        oInMain.CommitPersonNo = mtCommitPersonNo.Value
        oInMain.ConfirmFlag = ctConfirmFlag.Value
        oInMain.ConfirmDate = dtConfirmDate.Value
        oInMain.ConfirmPersonNo = mtConfirmPersonNo.Value
        oInMain.OBLCode = txtOBLCode.Value
        oInMain.InContractCode = txtInContractCode.Value
        oInMain.StatusDate = dtStatusDate.Value
        oInMain.StatusPersonNo = mtStatusPersonNo.Value
        oInMain.InMainFeeWT = nmInMainFeeWT.Value
        oInMain.InFeeGrpNo = mtInFeeGrpNo.Value
        oInMain.FeeStartDate = dtFeeStartDate.Value
        oInMain.InCostGrpNo = mtInCostGrpNo.Value
        oInMain.InFeePayType = ctInFeePayType.Value
        ' The receipt code is overwritten only here, after the change check at the top of this
        ' method has already compared the old and new codes.
        oInMain.InMainCode = txtInMainCode.Value
        oInMain.InMainType = ctInMainType.Value
        oInMain.InMainDate = dtInMainDate.Value
        oInMain.InMainTime = txtInMainTime.Value
        oInMain.InMainQty = nmInMainQty.Value
        oInMain.InMainNote = txtInMainNote.Value
        oInMain.MakingDate = dtMakingDate.Value
        oInMain.MakingPersonNo = mtMakingPersonNo.Value
        oInMain.InPersonNo = mtInPersonNo.Value
        oInMain.DepartmentNo = mtDepartmentNo.Value
        oInMain.InMainFlowNo = txtInMainFlowNo.Value
        oInMain.WareHouseNo = mtWareHouseNo.Value
        oInMain.VenderNo = mtVenderNo.Value
        oInMain.InCustomerNo = mtInCustomerNo.Value
        oInMain.InMainPkgQty = nmInMainPkgQty.Value
        oInMain.VenderContactor = mtVenderContactor.Value
        oInMain.VenderTel = txtVenderTel.Value
        oInMain.VenderFax = txtVenderFax.Value
        oInMain.VenderEmail = txtVenderEmail.Value
        oInMain.CustomerContactor = mtCustomerContactor.Value
        oInMain.CustomerTel = txtCustomerTel.Value
        oInMain.CustomerFax = txtCustomerFax.Value
        oInMain.CustomerEmail = txtCustomerEmail.Value
        oInMain.InMainCarType = ctInMainCarType.Value
        oInMain.InMainCarNum = txtInMainCarNum.Value
        oInMain.InMainOutQty = nmInMainOutQty.Value '出仓数量
        oInMain.InMainDriverName = txtInMainDriverName.Value
        oInMain.InMainDriverTel = txtInMainDriverTel.Value
        oInMain.InMainPOCode = txtInMainPOCode.Value
        oInMain.BuyAgentNo = mtBuyAgentNo.Value
        oInMain.BuyAgentContactor = mtBuyAgentContactor.Value
        oInMain.BuyAgentTel = txtBuyAgentTel.Value
        oInMain.BuyAgentFax = txtBuyAgentFax.Value
        oInMain.BuyAgentEmail = txtBuyAgentEmail.Value
        oInMain.VenderName = txtVenderName.Value
        oInMain.VenderContactorName = txtVenderContactorName.Value
        oInMain.BuyAgentName = txtBuyAgentName.Value
        oInMain.BuyAgentContactorName = txtBuyAgentContactorName.Value
        oInMain.TruckCompanyName = txtTruckCompanyName.Value
        oInMain.CustomerCode = txtCustomerCode.Value
        oInMain.TransportCode = txtTransportCode.Value
        ' A receipt opened without the bill links keeps the bills it has.
        If lOBLID > 0 Then oInMain.OrderBillID = lOBLID
        If lHBLID > 0 Then oInMain.HBillID = lHBLID
        '入库单号
        oInMain.InMainOrder = txtInMainOrder.Value
        oInMain.InBarCode = txtInBarCode.Value
        oInMain.InvoiceCode = txtInvoiceCode.Value
        oInMain.InFeeGrpNo = mtInFeeGrpNo.Value

    End Sub


    ''' <summary>
    ''' Object and form privileges are checked under the same index 7500110, before the confirmation
    ''' lock is applied.
    ''' </summary>
    Private Sub PrvCheck()

        PageChkPrvObject(7500110, oInMain)
        PageChkPrvForm(7500110)
        '如果已经确认，不能修改          
        If oInMain.InMainID > 0 Then

            ' A ConfirmFlag of 1 locks the whole form. The customer picker is locked explicitly as
            ' well.
            If oInMain.ConfirmFlag = 1 Then
                PageLockForm()
                mtInCustomerNo.Locked = True
            End If
        End If

    End Sub

End Class
