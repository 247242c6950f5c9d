Option Explicit On
Imports System.Web.UI



''' <summary>
''' Serves one fee record on an order, either an existing one (MainKey &gt; 0) or a new one. It
''' loads the record into the form only on the first request, writes the form back on save, and
''' locks the form according to the record's status and the current user.
''' </summary>
Public Class TMSFeeRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Fee entity whose Obj_Acc (account) and Obj_Fee (order fee) parts are cast and read or
    ''' written throughout. It needs SetService before LoadFromDB or SaveToDBNew.
    ''' </summary>
    Public oFinFee As New Fennoza.AWFinMain.FinFee 'Account 费用类
    ''' <summary>
    ''' Loaded from lOrdetBillID on every request. The new-fee defaults take its customer, quantity
    ''' and order-bill department.
    ''' </summary>
    Public oOBill As New AWFMSMain.SvcCBWholeBill '单品类
    ''' <summary>
    ''' Loaded with the current user's employee number only when a new fee is being prepared.
    ''' </summary>
    Public omte As New Tatium.AWSysPrevlige.MTEmployee '员工
    ''' <summary>
    ''' Taken from the MainKey request value in Page_Load. A positive value means edit that fee;
    ''' anything else means create one. DoSave does not re-read it, so it relies on Page_Load
    ''' running first in the same request.
    ''' </summary>
    Public lMainKey As Integer
    ''' <summary>
    ''' Starts as the OrdetBillID request value. It is replaced by the loaded account's OrderBillID
    ''' on first load, or in DoSave by the carrier bill's order.
    ''' </summary>
    Public lOrdetBillID As Integer
    Public dtETD As Date
    Public Title As String = "订单费用页面"
    Private lCreditDebitType As Integer
    Private lAccountType As Integer '科目类型
    ''' <summary>
    ''' Page_Load overwrites the -1 on every request. Only a positive value changes the title and
    ''' makes DoSave look up the order through the carrier bill.
    ''' </summary>
    Private lMyTrkCarBillID As Integer = -1 '记录运单页面传过来的
    Private lMyAccFeeCategoryType As Integer = 0


#Region " Web 窗体设计器生成的代码 "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' InitializeComponent has an empty body, so page initialisation here does nothing further.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '    CODEGEN: Web 窗体设计器所必需的
        InitializeComponent()

        '在此处放置用户代码以初始化页面
    End Sub

#End Region

    ''' <summary>
    ''' Request values are read on every request, postbacks included. Form population happens only
    ''' on the first request, while the lock and unlock rules below run every time, in a fixed
    ''' order.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lCreditDebitType = CInt(G_objService.SB_MyVal(Request("CreditDebitType")))
        lAccountType = CInt(G_objService.SB_MyVal(Request("AccountType")))
        lOrdetBillID = CInt(G_objService.SB_MyVal(Request("OrdetBillID")))
        lMyTrkCarBillID = CInt(G_objService.SB_MyVal(Request("CarBillID")))
        lMyAccFeeCategoryType = CInt(G_objService.SB_MyVal(Request("AccFeeCategoryType")))

        Dim strSQL As String
        Dim rd As ADODB.Recordset
        'CreditDebitType 0为收入,1为支出

        If lCreditDebitType = 0 Then '收入,客户+供应商,支出，只供应商
            Dim strSql2 As String = ""
            strSql2 = "Select"
            strSql2 += vbCrLf & vbTab & "TrkCarBill.TruckCarrierNo"
            strSql2 += vbCrLf & "From "
            strSql2 += vbCrLf & vbTab & "TrkCarBill left join TrkTransBill on TrkCarBill.TrkCarBillID=TrkTransBill.TrkCarBillID"
            strSql2 += vbCrLf & "where "
            strSql2 += vbCrLf & vbTab & "TrkTransBill.OrderBillID=" & lOrdetBillID
            ' Grouping gives one row per distinct carrier number, so the IN list has no repeats.
            strSql2 += vbCrLf & "Group By "
            strSql2 += vbCrLf & vbTab & "TrkCarBill.TruckCarrierNo"
            Dim rd2 As DataTable = Nothing
            rd2 = G_objService.DB_ExecSelectSQLTable(strSql2, False)
            Dim strSql3 As String = ""
            ' When no carrier bill is linked, AttSQL is left as it was and the picker gets no
            ' carrier filter from this page.
            If rd2.Rows.Count > 0 Then
                For i As Integer = 0 To rd2.Rows.Count - 1
                    ' Builds a quoted list with apostrophes doubled. For example, carriers C01 and
                    ' O'K give 'C01','O''K'.
                    If i = 0 Then
                        strSql3 = "'" & Replace(G_objService.SB_MyTrim(rd2.Rows(i).Item("TruckCarrierNo")), "'", "''") & "'"
                    Else
                        strSql3 += ",'" & Replace(G_objService.SB_MyTrim(rd2.Rows(i).Item("TruckCarrierNo")), "'", "''") & "'"
                    End If
                Next
                mtFeeObjectNo.AttSQL = " And ObjectNo in (" & strSql3 & ")"
            End If

        End If

        ' A positive CarBillID means the page was opened for a carrier bill rather than the order.
        If lMyTrkCarBillID > 0 Then
            Me.Title = "运单费用页面"
        End If


        ' Each object gets the service before loading. The order bill is loaded even on postbacks,
        ' though only the new-fee branch reads it.
        oFinFee.SetService(G_objService)
        oOBill.SetService(G_objService)
        omte.SetService(G_objService)
        oOBill.LoadFromDB(lOrdetBillID)
        If IsPostBack = False Then
            If lMainKey > 0 Then

                Dim bLoaded As Boolean = oFinFee.LoadFromDB(lMainKey)
                If bLoaded = True Then
                    ' From here on, the order id comes from the stored fee, so the carrier-bill
                    ' filter set later uses the fee's own order.
                    lOrdetBillID = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).OrderBillID
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oFinFee.ErrorMessage
                    ' The raw error text is written to the response and the form is left unfilled.
                    Response.Write(oFinFee.ErrorMessage)
                End If

                ' The check applies only when someone other than the current user made the fee,
                ' and the maker is not "System" or "SYSTEM". The query then looks for any employee
                ' in the current user's group whose Position contains 经理. If none exists, the form
                ' is locked.
                If bLoaded AndAlso G_objService.LG_GetParaStr(101) <> DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).MakingPersonNo And DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).MakingPersonNo <> "System" And DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).MakingPersonNo <> "SYSTEM" Then
                    Dim strSQL_1 As String = ""
                    Dim rd_1 As DataTable = Nothing
                    strSQL_1 = ""
                    strSQL_1 += vbCrLf & "select MTEmployee.EmployeeNo from MTEmployee,SysSetUserGroup "
                    strSQL_1 += vbCrLf & "where MTEmployee.EmployeeNo =SysSetUserGroup.EmployeeNo and Position like '%经理%' "
                    strSQL_1 += vbCrLf & "and UserGroupNo =(select UserGroupNo from SysSetUserGroup where EmployeeNo='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "')"
                    rd_1 = G_objService.DB_ExecSelectSQLTable(strSQL_1, False)
                    If rd_1.Rows.Count <= 0 Then
                        PageLockForm()
                    End If
                End If
            Else
                ' New fee: fill defaults before ShowFrObj so the form opens prefilled.
                ' MakingPersonNo and DepartmentNo come from the same session parameters used in
                ' the user-group queries.
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).ExternalAuthority = 1
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).MakingDate = Now
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).MakingPersonNo = G_objService.LG_GetParaStr(101)
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).DepartmentNo = G_objService.LG_GetParaStr(100)
                omte.LoadFromDB(G_objService.LG_GetParaStr(101))
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).SectionNo = G_objService.LG_GetParaStr(111) '公司代码默认当前员工公司
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).CreditDebitType = lCreditDebitType
                ' The cost branch defaults to the department of the order bill, not the user's
                ' department.
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).CostBranchNo = DirectCast(oOBill.Obj_OrderBill, AWSvcMain.SvcOrderBill).DepartmentNo
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).AccountType = lAccountType
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).ExchangeRate = 1
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).DepartmentNo = G_objService.LG_GetParaStr(100)
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).TaxRateType = 1090

                '2015年3月16日，区分收入金额和支出金额所用的重量不同
                If lCreditDebitType = 1 Then
                    DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FeeObjectNo = DirectCast(oOBill.Obj_Customer, AWFMSMainBase.SvcOrderCustomer).SubCustomerNo
                    DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).Unit = CDec(CType(oOBill.Obj_Quantity, AWFMSMainBase.SvcOrderQuantity).WeightCount)
                    Dim strSQLWT As String = ""
                    Dim rdWT As DataTable = Nothing
                    ' SUM without GROUP BY always returns exactly one row, so the branch below
                    ' runs whenever the query succeeds. For example, an order WeightCount of 1200
                    ' and summed CargoItemBadWT of 50 give Unit = 1150.
                    strSQLWT = "Select  SUM(CargoItemBadWT) As CargoItemBadWT  From TrkCargoItem where OrderBillID= " & lOrdetBillID
                    rdWT = G_objService.DB_ExecSelectSQLTable(strSQLWT, False)
                    If rdWT.Rows.Count > 0 Then
                        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).Unit = CType(oOBill.Obj_Quantity, AWFMSMainBase.SvcOrderQuantity).WeightCount - G_objService.SB_MyVal(rdWT.Rows(0).Item("CargoItemBadWT"))
                    End If
                Else
                    DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FeeObjectNo = DirectCast(oOBill.Obj_Customer, AWFMSMainBase.SvcOrderCustomer).FixCarrierNo
                End If
                ' The section picker is limited to entries with Innertype 2 whose DepartmentNo
                ' equals the chosen fee object. This filter is set only on the first load of a new
                ' fee.
                mtSectionNo.AttSQL = "And Innertype=2 And DepartmentNo='" & Replace(DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FeeObjectNo, "'", "''") & "'"

                ShowFrObj()
            End If
        Else
        End If

        ' On postbacks oFinFee has not been loaded in this method. This check and the ones below
        ' therefore read the freshly constructed object, not the stored fee.
        If DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).AccountType = 3 Then 'AccountType=3为实时成本,此时不能修改科目类型
            ctAccountType.Locked = True
        End If

        ' Any nonzero InnerFeeType locks the whole form.
        If DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).InnerFeeType <> 0 Then
            PageLockForm()
        End If

        m_lInputChkIdx = 5007
        ' The carrier-bill picker offers only bills whose transport bills belong to the current
        ' order.
        mtTrkCarBillID.AttSQL = "And TrkTransBill.OrderBillID=" & lOrdetBillID
        ' PrvCheck has an empty body.
        PrvCheck()
        dtETD = Now
        ' Client-side recalculation hooks. calculate, Calculation and GetExchRate are script
        ' functions expected on the page.
        nmUnitPrice.AttEvents = "onkeyup|calculate()"
        nmUnit.AttEvents = "onkeyup|calculate()"
        ctTaxRateType.AttEvents = "onchange|calculate()" '税率
        nmTotalFeeAmount.AttEvents = "onkeyup|Calculation()"
        ctCurrencyType.AttEvents = "onchange|GetExchRate()"
        mtDepartmentNo.SelPara = "DepartmentNo" : '责任中心
        mtFeeTypeNo.SelPara = "FeeTypeNo" : '费用类型2012年2月14日
        ' Apostrophes are doubled before the employee number is embedded in the SQL.
        strSQL = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        rd = G_objService.DB_ExecSelectSQL(strSQL, False)
        ' With no group row, neither unlock below applies.
        If Not rd.EOF Then
            If G_objService.SB_MyVal(rd("UserGroupNo").Value) = 29 Then
                mtDepartmentNo.Locked = False
            End If
            ' Group 1 unlocks the whole form. The status-flag check that follows can still lock it
            ' again, so it must stay after this step.
            If G_objService.SB_MyVal(rd("UserGroupNo").Value) = 1 Then
                PageUnLockForm()
            End If
        End If

        ' Any nonzero review, payment, print, finish, close or confirm flag locks the form. DoSave
        ' rejects a save on the same seven flags.
        If DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).CheckFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).PayFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).PrintFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).OverFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FinOverFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FinCloseFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).ConfirmFlag <> 0 Then
            PageLockForm()
        End If
    End Sub

    ''' <summary>
    ''' The Boolean result of DoSave is discarded here.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' Returns False after showing an alert when a guard rejects the save. Save errors are reported
    ''' with an alert, and success reinitialises the page through PageAfterSaveInit.
    ''' </summary>
    Private Function DoSave() As Boolean
        lOrdetBillID = CInt(G_objService.SB_MyVal(Request("OrdetBillID")))
        lMyTrkCarBillID = CInt(G_objService.SB_MyVal(Request("CarBillID")))
        ' A positive carrier bill id takes precedence, and the order id is read from that carrier
        ' bill.
        If lMyTrkCarBillID > 0 Then
            Me.Title = "运单费用页面"
            Dim strSql As String = "Select OrderBillID From TrkCarBill Where TrkCarBillID=" & lMyTrkCarBillID
            Dim rd As DataTable = G_objService.DB_ExecSelectSQLTable(strSql, False)
            If rd.Rows.Count > 0 Then
                lOrdetBillID = rd.Rows(0).Item("OrderBillID")
            End If
        End If

        ' The house bill of the target order is loaded so a fee is not added to a deleted bill.
        Dim oHBill As New AWFMSMain.SvcHBill
        oHBill.SetService(G_objService)
        '2016年11月24日 增加提示
        oHBill.LoadFromDB(lOrdetBillID)
        If oHBill.DeleteFlag = 1 Then
            Response.Write("<script>alert('该分单已被人删除，无法添加费用！');</script>")
            Return False
        End If

        If lMainKey > 0 Then
            oFinFee.SetService(G_objService)
            ' If the stored fee cannot be loaded, the method ends without any message.
            If oFinFee.LoadFromDB(lMainKey) = True Then
                ' Form values are applied first, then audit stamps. SaveToObj does not set
                ' LockFeeDate or the status flags, so the guards below still see the stored
                ' values.
                SaveToObj()
                DirectCast(oFinFee.Obj_Fee, AWFMSMainBase.SvcOrderFee).LatestDate = Now
                DirectCast(oFinFee.Obj_Fee, AWFMSMainBase.SvcOrderFee).LatestPersonNo = G_objService.LG_GetParaStr(101)
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).LatestDate = Now
                DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).LatestPersonNo = G_objService.LG_GetParaStr(101)
                ' Any LockFeeDate other than the string "1900-01-01" counts as locked and aborts
                ' the save.
                If DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).LockFeeDate <> "1900-01-01" Then
                    Response.Write("<script>alert('已锁费，无法修改！');</script>")
                    Return False
                End If
                If DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).CheckFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).PayFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).PrintFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).OverFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FinOverFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FinCloseFlag <> 0 Or DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).ConfirmFlag <> 0 Then
                    Response.Write("<script>alert('费用已审核、付款或关闭，无法修改！');</script>")
                    Return False
                End If
                If oFinFee.SaveToDBNew = False Then
                    m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
                    ' JavaScriptStringEncode escapes the message so it can sit inside the alert's
                    ' quoted string literal.
                    Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) & "')</script>")
                Else
                    PageAfterSaveInit(DirectCast(oFinFee.Obj_Fee, AWFMSMainBase.SvcOrderFee).OrderFeeID, "", 0)
                End If
            End If
        Else
            oFinFee.SetService(G_objService)
            ' ClearData runs before SaveToObj so no earlier state leaks into the new record. The
            ' status 0 matches the new-object code listed in PrvCheck's comments.
            oFinFee.ClearData()
            oFinFee.ObjStatus = 0
            SaveToObj()
            DirectCast(oFinFee.Obj_Fee, AWFMSMainBase.SvcOrderFee).OrderBillID = lOrdetBillID
            ' This overrides the TrkCarBillID that SaveToObj took from mtTrkCarBillID, so it must
            ' come after SaveToObj.
            DirectCast(oFinFee.Obj_Fee, AWFMSMainBase.SvcOrderFee).TrkCarBillID = lMyTrkCarBillID
            DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).OrderBillID = lOrdetBillID
            DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).InnerType = 100
            If oFinFee.SaveToDBNew = False Then
                m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
                Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) & "')</script>")
            Else
                PageAfterSaveInit(DirectCast(oFinFee.Obj_Fee, AWFMSMainBase.SvcOrderFee).OrderFeeID, "", 0)
            End If
        End If

    End Function
    ''' <summary>
    ''' Copies account and fee fields into the form controls; SaveToObj is the reverse mapping.
    ''' </summary>
    Private Sub ShowFrObj()
        mtFeeObjectNo.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FeeObjectNo
        dtFeeMakingDate.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).MakingDate
        mtSectionNo.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).SectionNo 'SectionNo 往来客商
        mtFeeTypeNo.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FeeTypeNo  ' 费用类型 FeeTypeNo 费用类型2012年2月14日

        ctAccountType.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).AccountType ' 科目类别
        mtFeeMakingPersonNo.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).MakingPersonNo '制单人
        ctCreditDebitType.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).CreditDebitType '类型
        ctTaxRateType.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).TaxRateType '税率
        nmUnitPrice.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).UnitPrice '单价
        nmUnit.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).Unit  '数量
        nmTotalFeeAmount.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).TotalFeeAmount '总金额
        ctCurrencyType.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).CurrencyType '币种
        nmExchangeRate.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).ExchangeRate '汇率
        ctInnerFeeType.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).InnerFeeType '收支类型
        txtOrderFeeNote.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).AccountNote '备注
        mtDepartmentNo.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).DepartmentNo
        mtCostcenter.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).Costcenter
        mtCostBranchNo.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).CostBranchNo
        ctExternalAuthority.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).ExternalAuthority
        ctAccountPayType.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).AccountPayType

        nmTotalTaxAmount.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).TotalTaxAmount '税额
        nmTaxAmount.Value = DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).TaxAmount '实际金额

        ' This overwrites the AccountNote written to the same control above, so the order fee's
        ' note is what the form shows.
        txtOrderFeeNote.Value = DirectCast(oFinFee.Obj_Fee, AWFMSMainBase.SvcOrderFee).OrderFeeNote
        mtTrkCarBillID.Value = CStr(DirectCast(oFinFee.Obj_Fee, AWFMSMainBase.SvcOrderFee).TrkCarBillID)
    End Sub
    ''' <summary>
    ''' MakingPersonNo and MakingDate are taken from the form, so the stored maker is whatever the
    ''' field holds at save time.
    ''' </summary>
    Private Sub SaveToObj()
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).SectionNo = mtSectionNo.Value 'SectionNo 往来客商
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FeeObjectNo = mtFeeObjectNo.Value
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).MakingDate = dtFeeMakingDate.Value
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).FeeTypeNo = mtFeeTypeNo.Value  ' 费用类型 FeeTypeNo 费用类型2012年2月14日

        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).AccountType = ctAccountType.Value '科目类型
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).MakingPersonNo = mtFeeMakingPersonNo.Value  '制单人
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).CreditDebitType = ctCreditDebitType.Value   '类型
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).TaxRateType = ctTaxRateType.Value   '税率
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).UnitPrice = nmUnitPrice.Value '单价

        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).Unit = nmUnit.Value ' 数量
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).TotalFeeAmount = nmTotalFeeAmount.Value '总金额
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).CurrencyType = ctCurrencyType.Value  ' 币种
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).ExchangeRate = nmExchangeRate.Value '汇率
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).InnerFeeType = ctInnerFeeType.Value  ' 收支类型/1
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).AccountNote = txtOrderFeeNote.Value   '备注
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).DepartmentNo = mtDepartmentNo.Value
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).Costcenter = mtCostcenter.Value
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).CostBranchNo = mtCostBranchNo.Value
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).ExternalAuthority = ctExternalAuthority.Value
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).AccountPayType = ctAccountPayType.Value

        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).TotalTaxAmount = nmTotalTaxAmount.Value '税额
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).TaxAmount = nmTaxAmount.Value '实际金额

        DirectCast(oFinFee.Obj_Fee, AWFMSMainBase.SvcOrderFee).OrderFeeNote = txtOrderFeeNote.Value ' 备注
        ' Both the order-fee note and the account note receive the same text.
        DirectCast(oFinFee.Obj_Acc, AWFMSMainBase.SvcAccount).AccountNote = txtOrderFeeNote.Value
        ' CInt throws InvalidCastException when the control's value is empty or not numeric, so
        ' this field must hold a number when saving.
        DirectCast(oFinFee.Obj_Fee, AWFMSMainBase.SvcOrderFee).TrkCarBillID = CInt(mtTrkCarBillID.Value)
    End Sub

    ''' <summary>
    ''' The body is empty. The comments list the object status codes, including 0, which DoSave
    ''' assigns to a new fee.
    ''' </summary>
    Private Sub PrvCheck()
        'SysObjStatusNewObj
        'SysObjStatusNewOne 0
        'SysObjStatusOrgOne 1
        'SysObjStatusMdfOne 2

    End Sub
End Class
