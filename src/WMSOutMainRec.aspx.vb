' Builds an edit page for one warehouse outbound order held in a WMSOutMain object. On a first
' request it either loads the stored order named by m_lKeyID and copies it into the controls
' through ShowFrObj, or fills defaults for a new order. On postback it reloads the stored order,
' and a save click runs DoSave, which copies the controls back through SaveToObj before writing.
' Picker filters, captions, tab parameters and the privilege check in PrvCheck are reapplied on
' every request, after the object has been loaded.
Imports AWSysBase.SysConst
Imports Newtonsoft.Json
Imports System.Web
Imports AWWebSvrCtl.CustomControls
Imports Tatium.AWWMSMain
Imports System.Data.SqlClient
Public Class WMSOutMainRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oOutMain As New WMSOutMain
    Public oWMSOutPreItem As New WMSOutPreItem
    ''' <summary>
    ''' Parsed from the MainKey query value. A positive value only locks the customer picker further
    ''' down.
    ''' </summary>
    Public lOutMainID As Integer

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        oWMSOutPreItem.SetService(G_objService)
        oOutMain.SetService(G_objService)

        lOutMainID = G_objService.SB_MyVal(Request("MainKey"))

        If Not IsPostBack Then
            If m_lKeyID > 0 Then
                If oOutMain.LoadFromDB(m_lKeyID) Then

                    ' Limits the contact picker to contacts whose ObjectNo equals the stored
                    ' customer number. Single quotes are doubled so the value stays inside the
                    ' quoted literal, e.g. AB'C becomes ObjectNo='AB''C'.
                    mtCustomerContactor.AttSQL = " And ObjectNo='" & Replace(oOutMain.OutCustomerNo, "'", "''") & "'"
                    mtVenderContactor.AttSQL = " And ObjectNo='" & Replace(oOutMain.BuyerNo, "'", "''") & "'"

                    ShowFrObj()

                Else
                    ' Keeps the load error for the page and also writes the object's message
                    ' straight into the response.
                    m_strErrorMsg = "Load Data Error!" & oOutMain.ErrorMessage
                    Response.Write(oOutMain.ErrorMessage)
                End If
            Else
                ' A new order gets its order number, owner, department, warehouse and dates here,
                ' before anything is saved. OutMainType comes from the OrderType query value.
                oOutMain.OutMainOrder = G_objService.FL_GenerateFlowNo(6001, "")
                oOutMain.MakingPersonNo = G_objService.LG_GetParaStr(101) '' 制单人编号
                oOutMain.DepartmentNo = G_objService.LG_GetParaStr(100) '' 组织代号=部门
                oOutMain.OutPersonNo = G_objService.LG_GetParaStr(101) '' 出库人=制单
                oOutMain.OutMainDate = Now()
                oOutMain.MakingDate = Now()
                oOutMain.WareHouseNo = G_objService.LG_GetParaStr(110)
                oOutMain.OutMainType = G_objService.SB_MyVal(Request("OrderType"))
                ShowFrObj()
            End If

        Else
            If m_lKeyID > 0 Then
                ' Reload on postback so oOutMain carries the stored values, such as OrderBillID
                ' and ConfirmFlag, that the tab setup and PrvCheck read. The controls keep their
                ' posted values because ShowFrObj is not called.
                oOutMain.LoadFromDB(m_lKeyID)
            End If
        End If
        ' Button caption and tooltip are looked up by caption ID on every request, so they also
        ' survive postbacks.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        mtPreOutCustomerNo.SelPara = "PreOutCustomerNo"
        mtCustomerContactor.SelPara = "CustomerContactor"
        mtPreBuyerNo.SelPara = "PreBuyerNo"
        mtBuyAgentNo.SelPara = "BuyAgentNo"
        ' The buyer picker is filtered by the current buy agent value. On a first load this is the
        ' value ShowFrObj just set, and on postback it is the posted value. When it is empty, no
        ' filter is set here.
        If mtBuyAgentNo.Value <> "" Then
            mtPreBuyerNo.AttSQL = " And ObjectNo='" & Replace(mtBuyAgentNo.Value, "'", "''") & "'"
        End If

        If lOutMainID > 0 Then
            ''父单是只读
            mtPreOutCustomerNo.Locked = True
        End If
        ' For a new order both tab parameters come from an unsaved object, so the key passed is 0.
        CtlTabExt1.FormPageIndex = 10120
        CtlTabExt1.TabPara(0) = m_lKeyID
        CtlTabExt1.TabPara(1) = oOutMain.OrderBillID

        '2022.6.17 增加权限控制
        PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' Existing orders are reloaded, overwritten from the controls and then saved in place. New
    ''' orders are built only from the controls, and after saving the page is reinitialised with the
    ''' new OutMainID. Failures leave their text in m_strErrorMsg.
    ''' </summary>
    Private Function DoSave() As Boolean


        If m_lKeyID > 0 Then
            ' Loading first means fields that SaveToObj does not write keep their stored values
            ' instead of object defaults.
            If oOutMain.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oOutMain.SaveToDB Then
                    ' Marks the object status in ViewState only on the update path. The insert
                    ' path hands off to PageAfterSaveInit instead.
                    ViewState("VS_ObjStatus") = CType(2, SysObjStatusConstants)
                Else
                    m_strErrorMsg = "objStatus=" & oOutMain.ObjStatus & "Save Data Error!" & oOutMain.ErrorMessage

                End If
            Else
                ' Includes the key so a failed reload can be matched to its record.
                m_strErrorMsg = "Save Data But Load Error!" & oOutMain.ErrorMessage & "Key=" & m_lKeyID

            End If
        Else
            SaveToObj()
            If oOutMain.SaveToDB Then

                ' OutMainID is read after SaveToDB, so it is the ID assigned by the insert.
                PageAfterSaveInit(oOutMain.OutMainID, "", 0)

            Else
                m_strErrorMsg = "Save Data Error!" & oOutMain.ErrorMessage

            End If
        End If

    End Function

    ''' <summary>
    ''' Copies every order field into its control, including quantity, package count, weight and
    ''' volume. SaveToObj never writes those four back, so on this page they are display-only.
    ''' </summary>
    Private Sub ShowFrObj()
        txtOutMainFlowNo.Value = oOutMain.OutMainFlowNo
        txtOutMainCode.Value = oOutMain.OutMainCode
        dtOutMainDate.Value = oOutMain.OutMainDate
        txtOutMainTime.Value = oOutMain.OutMainTime
        nmOutMainQuantity.Value = oOutMain.OutMainQuantity
        ctOutMainStatus.Value = oOutMain.OutMainStatus
        txtOutMainNote.Value = oOutMain.OutMainNote
        mtOutPrePersonNo.Value = oOutMain.OutPersonNo
        mtDeparmentNo.Value = oOutMain.DepartmentNo
        mtPreBuyerNo.Value = oOutMain.BuyerNo
        mtPreOutCustomerNo.Value = oOutMain.OutCustomerNo
        mtOutWareHouseNo.Value = oOutMain.WareHouseNo
        ctOutMainType.Value = oOutMain.OutMainType
        nmOutMainPkgQty.Value = oOutMain.OutMainPkgQty
        nmOutMainWT.Value = oOutMain.OutMainWT
        nmOutMainVol.Value = oOutMain.OutMainVol
        mtMakingPersonNo.Value = oOutMain.MakingPersonNo
        dtMakingDate.Value = oOutMain.MakingDate
        txtOutPreContractCode.Value = oOutMain.OutContractCode
        txtPreSendAddr.Value = oOutMain.SendAddr
        mtVenderContactor.Value = oOutMain.VenderContactor
        txtVenderTel.Value = oOutMain.VenderTel
        txtVenderFax.Value = oOutMain.VenderFax
        txtVenderEmail.Value = oOutMain.VenderEmail
        mtCustomerContactor.Value = oOutMain.CustomerContactor
        txtCustomerTel.Value = oOutMain.CustomerTel
        txtCustomerFax.Value = oOutMain.CustomerFax
        txtCustomerEmail.Value = oOutMain.CustomerEmail
        mtBuyAgentNo.Value = oOutMain.BuyAgentNo
        mtBuyAgentContactor.Value = oOutMain.BuyAgentContactor
        txtBuyAgentTel.Value = oOutMain.BuyAgentTel
        txtBuyAgentFax.Value = oOutMain.BuyAgentFax
        txtBuyAgentEmail.Value = oOutMain.BuyAgentEmail
        txtPreBuyerName.Value = oOutMain.BuyerName
        txtVenderContactorName.Value = oOutMain.VenderContactorName
        txtBuyAgentName.Value = oOutMain.BuyAgentName
        txtBuyAgentContactorName.Value = oOutMain.BuyAgentContactorName
        txtTruckCompanyName.Value = oOutMain.TruckCompanyName
        txtCustomerCode.Value = oOutMain.CustomerCode
        txtTransportCode.Value = oOutMain.TransportCode
        txtOutMainOrder.Value = oOutMain.OutMainOrder
        txtOutPreBarCode.Value = oOutMain.OutBarCode
        txtInvoiceCode.Value = oOutMain.InvoiceCode
        '' 复核
        ctPreCommitFlag.Value = oOutMain.CommitFlag
        dtPreCommitDate.Value = oOutMain.CommitDate
        mtPreCommitPersonNo.Value = oOutMain.CommitPersonNo
        '' 确认
        ctPreConfirmFlag.Value = oOutMain.ConfirmFlag
        dtPreConfirmDate.Value = oOutMain.ConfirmDate
        mtPreConfirmPersonNo.Value = oOutMain.ConfirmPersonNo

        nmOutMainFeeWT.Value = oOutMain.OutMainFeeWT
        nmOutMainPalletCount.Value = oOutMain.OutMainPalletCount
        '' 车辆信息
        ctOutPreMainCarType.Value = oOutMain.OutMainCarType
        txtOutMainCarNum.Value = oOutMain.OutMainCarNum
        txtOutMainDriverName.Value = oOutMain.OutMainDriveName
        txtOutMainDriverTel.Value = oOutMain.OutMainDriveTel

        '' 费用信息
        ctOutFeePayType.Value = oOutMain.OutFeePayType
        mtOutFeeGrpNo.Value = oOutMain.OutFeeGrpNo
        '' 内部订单类型
        ctWMSInnerType.Value = oOutMain.WMSInnerType
    End Sub
    ''' <summary>
    ''' Reverse of ShowFrObj for the editable fields. Control values are assigned directly to the
    ''' object's typed properties, so date and numeric controls must hold values those properties
    ''' accept.
    ''' </summary>
    Private Sub SaveToObj()
        oOutMain.OutMainFlowNo = txtOutMainFlowNo.Value
        oOutMain.OutMainCode = txtOutMainCode.Value
        oOutMain.OutMainDate = dtOutMainDate.Value
        oOutMain.OutMainTime = txtOutMainTime.Value
        oOutMain.OutMainStatus = ctOutMainStatus.Value
        oOutMain.OutMainNote = txtOutMainNote.Value
        oOutMain.OutPersonNo = mtOutPrePersonNo.Value
        oOutMain.DepartmentNo = mtDeparmentNo.Value
        oOutMain.BuyerNo = mtPreBuyerNo.Value
        oOutMain.OutCustomerNo = mtPreOutCustomerNo.Value
        oOutMain.WareHouseNo = mtOutWareHouseNo.Value
        oOutMain.OutMainType = ctOutMainType.Value
        oOutMain.MakingPersonNo = mtMakingPersonNo.Value
        oOutMain.MakingDate = dtMakingDate.Value
        oOutMain.OutContractCode = txtOutPreContractCode.Value
        oOutMain.SendAddr = txtPreSendAddr.Value
        oOutMain.VenderContactor = mtVenderContactor.Value
        oOutMain.VenderTel = txtVenderTel.Value
        oOutMain.VenderFax = txtVenderFax.Value
        oOutMain.VenderEmail = txtVenderEmail.Value
        oOutMain.CustomerContactor = mtCustomerContactor.Value
        oOutMain.CustomerTel = txtCustomerTel.Value
        oOutMain.CustomerFax = txtCustomerFax.Value
        oOutMain.CustomerEmail = txtCustomerEmail.Value
        oOutMain.BuyAgentNo = mtBuyAgentNo.Value
        oOutMain.BuyAgentContactor = mtBuyAgentContactor.Value
        oOutMain.BuyAgentTel = txtBuyAgentTel.Value
        oOutMain.BuyAgentFax = txtBuyAgentFax.Value
        oOutMain.BuyAgentEmail = txtBuyAgentEmail.Value
        oOutMain.BuyerName = txtPreBuyerName.Value
        oOutMain.VenderContactorName = txtVenderContactorName.Value
        oOutMain.BuyAgentName = txtBuyAgentName.Value
        oOutMain.BuyAgentContactorName = txtBuyAgentContactorName.Value
        oOutMain.TruckCompanyName = txtTruckCompanyName.Value
        oOutMain.CustomerCode = txtCustomerCode.Value
        oOutMain.TransportCode = txtTransportCode.Value
        oOutMain.OutMainOrder = txtOutMainOrder.Value
        oOutMain.OutBarCode = txtOutPreBarCode.Value
        oOutMain.InvoiceCode = txtInvoiceCode.Value
        '' 复核
        oOutMain.CommitFlag = ctPreCommitFlag.Value
        oOutMain.CommitDate = dtPreCommitDate.Value
        oOutMain.CommitPersonNo = mtPreCommitPersonNo.Value
        '' 确认
        oOutMain.ConfirmFlag = ctPreConfirmFlag.Value
        oOutMain.ConfirmDate = dtPreConfirmDate.Value
        oOutMain.ConfirmPersonNo = mtPreConfirmPersonNo.Value

        oOutMain.OutMainFeeWT = nmOutMainFeeWT.Value
        oOutMain.OutMainPalletCount = nmOutMainPalletCount.Value
        oOutMain.OutMainCarType = ctOutPreMainCarType.Value
        oOutMain.OutMainCarNum = txtOutMainCarNum.Value
        oOutMain.OutMainDriveName = txtOutMainDriverName.Value
        oOutMain.OutMainDriveTel = txtOutMainDriverTel.Value

        oOutMain.OutFeePayType = ctOutFeePayType.Value
        oOutMain.OutFeeGrpNo = mtOutFeeGrpNo.Value

        '' 内部订单类型
        oOutMain.WMSInnerType = ctWMSInnerType.Value

    End Sub

    ''' <summary>
    ''' Both privilege checks use the same ID. After that, a stored order whose ConfirmFlag is 1 has
    ''' the whole form locked. Because Page_Load calls this last, the lock applies after all
    ''' controls have been set up.
    ''' </summary>
    Private Sub PrvCheck()

        PageChkPrvObject(7500012, oOutMain)

        PageChkPrvForm(7500012)

        '2022.6.17 增加权限控制
        If oOutMain.OutMainID > 0 And oOutMain.ConfirmFlag = 1 Then
            ''已经提交后的不能编辑
            PageLockForm()

        End If
    End Sub
End Class
