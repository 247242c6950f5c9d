' Edits one out-sale record held in oWMSOPOutSale. On first load it either reads the record for
' m_lKeyID and copies its fields into the form controls through ShowFrObj, or fills defaults for a
' new record. Page_Load runs before the save click handler, so DoSave sees the controls already
' set up. DoSave copies the controls back through SaveToObj and writes them with SaveToDB,
' updating the record named by the MainKey request value or inserting a new one. Whenever m_lKeyID
' is positive, each request reloads the record before PrvCheck decides whether to lock the form.
Imports AWSysBase
Imports System.web.ui.Page

Partial Class WMSOutSaleRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new instance is built for each request, so every request must load it again before reading
    ''' stored values.
    ''' </summary>
    Public oWMSOPOutSale As New Tatium.AWWMSMain.WMSOPOutSale

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' The service must be set before any LoadFromDB or SaveToDB call on the object.
        oWMSOPOutSale.SetService(G_objService)
        ctOpType.Value = 5
        If Not IsPostBack Then
            ' A positive key means an existing record is being opened, and zero or less means a
            ' new one.
            If m_lKeyID > 0 Then
                '默认加载走
                Call oWMSOPOutSale.LoadFromDB(m_lKeyID)
                ' Appends a filter to the fee group lookup: the outbound difference group type,
                ' plus a customer that belongs under the source customer, is blank, or is the
                ' source customer itself; single quotes are doubled, so A'B becomes 'A''B' inside
                ' the literal.
                mtFeeGrpFromNo.AttSQL = " and FeeGroupType=" & SysConst.FeeGroupTypeConst.DiffFeeGroup_OUT & " And ( CustomerNo in (select CustomerNo from TsCustomer where CustomerANo='" & Replace(oWMSOPOutSale.CustomerFromNo, "'", "''") & "') or CustomerNo='' Or CustomerNo='" & Replace(oWMSOPOutSale.CustomerFromNo, "'", "''") & "')"

                ' Same filter as the source fee group, built from the destination customer.
                mtFeeGrpToNo.AttSQL = " and FeeGroupType=" & SysConst.FeeGroupTypeConst.DiffFeeGroup_OUT & " And ( CustomerNo in (select CustomerNo from TsCustomer where CustomerANo='" & Replace(oWMSOPOutSale.CustomerToNo, "'", "''") & "') or CustomerNo='' Or CustomerNo='" & Replace(oWMSOPOutSale.CustomerToNo, "'", "''") & "')"

                ShowFrObj()
                '数据过来进行锁定
                mtCustomerFromNo.Locked = True
                ' Customers and source warehouse are fixed once a stored record is shown.
                mtCustomerToNo.Locked = True
                mtWarehouseFromNo.Locked = True
            Else
                '新增，给默认值
                ctOutPayType.Value = SysConst.PayModeConst.PAY_PREPAID
                ' A new record starts prepaid on both sides and dated now, and takes the person,
                ' department and warehouse from the service's global parameters.
                ctInPayType.Value = SysConst.PayModeConst.PAY_PREPAID
                dtMakingDate.Value = Date.Now()
                dtOutSaleDate.Value = Date.Now()
                mtMakingPersonNo.Value = G_objService.LG_GetParaStr(SysConst.GlobeParaConst.GPC_PERSONID)
                mtDepartMentNo.Value = G_objService.LG_GetParaStr(SysConst.GlobeParaConst.GPC_DEPARTMENTID)
                mtWarehouseFromNo.Value = G_objService.LG_GetParaStr(SysConst.GlobeParaConst.GPC_WAREHOUSENO)
            End If
        Else
            ' The controls are not refilled here, so posted values stay in the form while the
            ' object holds the stored ones.
            If m_lKeyID > 0 Then
                Call oWMSOPOutSale.LoadFromDB(m_lKeyID)
            End If
        End If

        ' The caption and tooltip come from the service by caption number on every request.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' A new record defaults the flag to 1; a stored record keeps the value ShowFrObj shows.
        If Not IsPostBack AndAlso m_lKeyID <= 0 Then
            ctIsPayFlag.Value = 1
        End If

        ' Sets the selection parameter names of the two customer pickers on every request.
        mtCustomerFromNo.SelPara = "CustomerFromNo"
        mtCustomerToNo.SelPara = "CustomerToNo"

        ' Set on every request, postbacks included.
        m_lInputChkIdx = 45400

        CtlTabExt1.FormPageIndex = 10220            '关联制单页面编号
        ' On a postback the object is loaded again above, so these hold its stored values.
        CtlTabExt1.TabPara(0) = oWMSOPOutSale.OutPreMainID
        CtlTabExt1.TabPara(1) = m_lKeyID
        CtlTabExt1.TabPara(2) = oWMSOPOutSale.OutSaleStatus
        '权限检查
        Call PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Function DoSave() As Boolean
        Dim bRet As Boolean
        '命令
        Dim tmpStr As String
        ' MainKey decides the branch: a non-empty value updates that record, and an empty one
        ' inserts.
        tmpStr = G_objService.SB_MyTrim(Request("MainKey"))

        '检查输入
        If tmpStr.Length > 0 Then
            '修改
            If oWMSOPOutSale.LoadFromDB(CInt(tmpStr)) Then
                ' Loading first means fields that SaveToObj leaves alone, such as OutSaleCode,
                ' keep their stored values when saved.
                Call SaveToObj()
                oWMSOPOutSale.ObjStatus = CType(2, SysConst.SysObjStatusConstants)
                '保存
                If oWMSOPOutSale.SaveToDB() Then
                    ' The status is recorded in ViewState only when the update succeeds; on
                    ' failure the error text goes to m_strErrorMsg.
                    ViewState("VS_ObjStatus") = CType(2, SysConst.SysObjStatusConstants)
                Else
                    m_strErrorMsg = "Save Data Error!" & oWMSOPOutSale.ErrorMessage
                End If

            Else
                m_strErrorMsg = "Load Data Error!" & oWMSOPOutSale.ErrorMessage
            End If
        Else
            '新增数据
            ViewState("VS_ObjStatus") = CType(0, SysConst.SysObjStatusConstants)
            Call SaveToObj()
            oWMSOPOutSale.OPType = 5
            If oWMSOPOutSale.SaveToDB() Then
                ' Called only after a successful insert, with the id that SaveToDB produced.
                PageAfterSaveInit(oWMSOPOutSale.OutSaleID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oWMSOPOutSale.ErrorMessage
            End If
        End If
        Return bRet
    End Function

    '显示状态
    Private Sub ShowFrObj()
        ' Copies the object into the controls; it mirrors SaveToObj, except that OutSaleCode is
        ' shown here but never written back.
        txtOutSaleCode.Value = oWMSOPOutSale.OutSaleCode
        ctOrderType.Value = oWMSOPOutSale.OrderType
        dtMakingDate.Value = oWMSOPOutSale.MakingDate
        dtOutSaleDate.Value = oWMSOPOutSale.OutSaleDate
        mtDepartMentNo.Value = oWMSOPOutSale.DepartmentNo
        ctStoragePayMode.Value = oWMSOPOutSale.StoragePayType
        ctIsPayFlag.Value = oWMSOPOutSale.IsPayFlag
        mtCustomerFromNo.Value = oWMSOPOutSale.CustomerFromNo
        txtCustomerFromCode.Value = oWMSOPOutSale.CustomerFromCode
        mtMakingPersonNo.Value = oWMSOPOutSale.MakingPersonNo
        mtWarehouseFromNo.Value = oWMSOPOutSale.WareHouseFromNo
        mtFeeGrpFromNo.Value = oWMSOPOutSale.FeeGrpFromNo
        ctOutPayType.Value = oWMSOPOutSale.OutPayType
        mtCustomerToNo.Value = oWMSOPOutSale.CustomerToNo
        txtCustomerToCode.Value = oWMSOPOutSale.CustomerToCode
        ctIsInDateFlag.Value = oWMSOPOutSale.IsInDateFlag
        mtFeeGrpToNo.Value = oWMSOPOutSale.FeeGrpToNo
        ctInPayType.Value = oWMSOPOutSale.InPayType
        ctCheckFlag.Value = oWMSOPOutSale.CheckFlag
        dtCheckDate.Value = oWMSOPOutSale.CheckDate
        mtCheckPersonNo.Value = oWMSOPOutSale.CheckPersonNo

        ctOutSaleStatus.Value = oWMSOPOutSale.OutSaleStatus
        txtOutSaleNote.Value = oWMSOPOutSale.OutSaleNote
        txtOutSaleBarCode.Value = oWMSOPOutSale.OutSaleBarCode

    End Sub
    ''' <summary>
    ''' Copies every editable control into the object; OPType is not set here, so the insert path in
    ''' DoSave sets it.
    ''' </summary>
    Private Sub SaveToObj()
        oWMSOPOutSale.OrderType = ctOrderType.Value
        oWMSOPOutSale.MakingDate = dtMakingDate.Value
        oWMSOPOutSale.OutSaleDate = dtOutSaleDate.Value
        oWMSOPOutSale.DepartmentNo = mtDepartMentNo.Value
        oWMSOPOutSale.StoragePayType = ctStoragePayMode.Value
        oWMSOPOutSale.IsPayFlag = ctIsPayFlag.Value
        oWMSOPOutSale.CustomerFromNo = mtCustomerFromNo.Value
        oWMSOPOutSale.CustomerFromCode = txtCustomerFromCode.Value
        oWMSOPOutSale.MakingPersonNo = mtMakingPersonNo.Value
        oWMSOPOutSale.WareHouseFromNo = mtWarehouseFromNo.Value
        oWMSOPOutSale.FeeGrpFromNo = mtFeeGrpFromNo.Value
        oWMSOPOutSale.OutPayType = ctOutPayType.Value
        oWMSOPOutSale.CustomerToNo = mtCustomerToNo.Value
        oWMSOPOutSale.CustomerToCode = txtCustomerToCode.Value
        oWMSOPOutSale.IsInDateFlag = ctIsInDateFlag.Value
        oWMSOPOutSale.FeeGrpToNo = mtFeeGrpToNo.Value
        oWMSOPOutSale.InPayType = ctInPayType.Value
        oWMSOPOutSale.OutSaleStatus = ctOutSaleStatus.Value
        oWMSOPOutSale.CheckFlag = ctCheckFlag.Value
        oWMSOPOutSale.CheckDate = dtCheckDate.Value
        oWMSOPOutSale.CheckPersonNo = mtCheckPersonNo.Value
        oWMSOPOutSale.OutSaleNote = txtOutSaleNote.Value
        oWMSOPOutSale.OutSaleBarCode = txtOutSaleBarCode.Value
    End Sub

    Private Sub PrvCheck()
        ' The form is locked when the record is checked or linked to an out main record; Page_Load
        ' calls this last, after any reload.
        If oWMSOPOutSale.CheckFlag = 1 Or oWMSOPOutSale.OutMainID > 0 Then
            '已审核
            PageLockForm()
        End If
    End Sub

End Class
