Imports Fennoza.AWFinMain
Imports AWWebSvrCtl
Imports AWSysBase
Imports System.Web
Imports AWFMSMainBase


''' <summary>
''' Web page for viewing and editing one finance voucher, chosen by the MainKey query value.
''' Page_Load loads the voucher into oVoucher and fills the form through ShowFrObj on the first
''' request; a new voucher instead gets defaults. On postback it only reloads the record, so the
''' button handlers and the detail tab see current data. DoSave copies the form into oVoucher
''' through SaveToObj and writes it, and DoOK marks a stored voucher finished. Both report by
''' writing a script that alerts and reopens the page with MainKey. Later steps in Page_Load lock
''' controls by the user's group and by the voucher's finished or confirmed flags.
''' </summary>
Public Class FMSFinvoucherRec
    Inherits SysPageBase

    ''' <summary>
    ''' Shared by every handler in a request: Page_Load fills it, and DoSave and DoOK act on it.
    ''' </summary>
    Public oVoucher As New Fennoza.AWFinMain.FinVoucher
    ''' <summary>
    ''' A value above zero selects an existing voucher; any other value makes the page treat the
    ''' voucher as new.
    ''' </summary>
    Public lMainKey As Integer

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '载入服务器
        oVoucher.SetService(G_objService)
        '从地址栏获得相应的MainKey
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        '界面设置*************************************
        '对于主要控件的 后台代码控制  在此设置
        '************************************************
        If Not (IsPostBack) Then
            ' Only the first request fills the controls; on postback the posted control values are
            ' kept.
            If lMainKey > 0 Then
                If oVoucher.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                    '差额 = 本币实付 -本币实收
                    nmDifference.Value = oVoucher.VPayMakeAmount - oVoucher.VPayMakeCreditAmount
                    ' Once the voucher holds a real date instead of the default, the date control
                    ' stays locked.
                    If dtVoucherDate.Value <> CDate("1900-01-01") Then
                        dtVoucherDate.Locked = True
                    End If
                Else
                    ' The form is left empty and the message carries the loader's error text.
                    m_strErrorMsg = "Load Data Error!" & oVoucher.ErrorMessage

                End If
                '新单命令
            Else
                ' Defaults for a new voucher come from the login parameters, so maker and
                ' department start as the current user's.
                oVoucher.MakingDate = Now
                oVoucher.MakingPersonNo = G_objService.LG_GetParaStr(LoginPara.UserNo)
                oVoucher.DepartmentNo = G_objService.LG_GetParaStr(LoginPara.BelongDepNo)
                'UsdExchangRate默认为1
                oVoucher.USDExchangRate = 1
                '往来账基业务类型
                oVoucher.VoucherType = 1
                '显示
                ShowFrObj()
            End If
        Else
            If lMainKey > 0 Then
                ' The result is ignored; the reload just gives the tab setup below a VoucherID and
                ' the flag check its flags.
                oVoucher.LoadFromDB(lMainKey)
            End If
        End If

        '利润、代缴费币种
        ctVInitCurrType.AttEvents = "onchange|GetExchRate()"

        ' The detail tab gets the voucher ID and a filter on the voucher's fee object, with single
        ' quotes doubled so a name holding a quote stays inside the SQL literal.
        Me.CtlTabExt1.FormPageIndex = 70200
        '传给明细的单号
        Me.CtlTabExt1.TabPara(0) = oVoucher.VoucherID
        ' The clause is added to whatever TabPara(1) already holds rather than replacing it.
        Me.CtlTabExt1.TabPara(1) = Me.CtlTabExt1.TabPara(1) & " And SvcAccount.FeeObjectNo='" & Replace(oVoucher.VoucherObjNo, "'", "''") & "' And SvcAccount.InnerFeetype <> 2"

        '明细数据源锁定
        Me.CtlTabExt1.Locked = False


        '权限：根据操作员类型 判断是否能修改
        Dim strSQL As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(LoginPara.UserNo), "'", "''") & "' "
        ' Only the first matching group row is used; a user with no row skips both group checks.
        Dim rs As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)
        If rs.EOF = False Then
            '用户组为 财务主管 释放 归属部门的修改锁定
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 39 Then
                mtDepartmentNo.Locked = False
            End If
        End If
        ' Runs after the group-39 unlock and before the group-38 lock and the status lock, so its
        ' effects sit between those steps.
        PrvCheck()
        If rs.EOF = False Then
            '用户组为 财务人员 没有完结清账权限
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If

        '检测是否完结升级不正确导致  数据不正常的情况
        m_lInputChkIdx = 5020
        '检查完结状态 
        If oVoucher.VOverFlag = 1 Or oVoucher.VConfirmFlag = 1 Then
            ' Runs last, so a finished or confirmed voucher stays locked even after the department
            ' unlock above.
            PageLockForm()
        End If


    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    Private Sub BtnOK_ServerClick(sender As Object, e As System.EventArgs) Handles BtnOK.ServerClick
        DoOK()
    End Sub

    Public Function DoOK() As Boolean
        If lMainKey > 0 Then
            oVoucher.SetService(G_objService)

            ' Only stored vouchers can be finished; with no key this method does nothing. The
            ' error text is JavaScript-encoded so quotes in it don't break the alert script.
            If oVoucher.SetVoucherFinish(lMainKey) Then
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            Else
                Response.Write("<script>alert('Save Data Error! " & HttpUtility.JavaScriptStringEncode(oVoucher.ErrorMessage) & "');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            End If
        Else

        End If

    End Function

    Private Function DoSave() As Boolean

        ' Stays False on every path because no branch sets it to True; success is shown only by
        ' the written script.
        DoSave = False
        If lMainKey > 0 Then
            oVoucher.SetService(G_objService)
            '装载到类.  
            oVoucher.ObjStatus = SysConst.SysObjStatusConstants.OBJ_LOADING
            If oVoucher.LoadFromDB(lMainKey) Then
                SaveToObj()
                If oVoucher.SaveToDB() Then
                    '更新  发生额.
                    If Not oVoucher.SetVoucherCreditDebitAmount(lMainKey) Then
                        G_objService.Sys_WriteDebug("错误提示：", oVoucher.ErrorMessage)
                        m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage
                        Exit Function
                    End If

                    '预提帐目 贷记类科目贷记 费用帐目自动调整
                    Dim oFinTsVoucherMain As New Fennoza.AWFinMain.FinTsVoucherMain
                    oFinTsVoucherMain.SetService(G_objService)
                    ' Its result isn't checked; success is reported either way.
                    oFinTsVoucherMain.MakeVoucher(lMainKey)
                    ' Reopens the page with MainKey so the next GET shows the stored data instead
                    ' of the posted form.
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")

                Else
                    '未保存成功
                    m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & oVoucher.ErrorMessage
            End If
        Else
            '对于主表 载入
            oVoucher.SetService(G_objService)
            ' A new voucher starts from cleared data, so nothing from a prior load carries over.
            oVoucher.ClearData(False)
            oVoucher.ObjStatus = SysConst.SysObjStatusConstants.OBJ_NEW

            SaveToObj()
            ' Set after SaveToObj, so a typed code is replaced by the generated one.
            oVoucher.VoucherCode = oVoucher.FlowNo(0)

            If oVoucher.SaveToDB() = False Then

                m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage

                Exit Function
            Else

                ' A new voucher skips the amount update and MakeVoucher; the redirect carries the
                ' saved VoucherID, so the reloaded page takes the existing-record path when that
                ' ID is above zero.
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")

            End If
        End If

    End Function

    '显示
    Private Sub ShowFrObj()

        ' One-way copy of every shown field. The finished and confirmed fields are display-only,
        ' since SaveToObj never writes them back.
        txtVoucherCode.Value = oVoucher.VoucherCode
        ctVInitCurrType.Value = oVoucher.VInitCurrType
        ctVoucherStatus.Value = oVoucher.VoucherStatus
        txtVInitFeeAmount.Value = oVoucher.VInitFeeAmount
        nmVBankFeeAmount.Value = oVoucher.VBankFeeAmount
        ctVoucherType.Value = oVoucher.VoucherType
        txtSubVoucherCode.Value = oVoucher.SubVoucherCode
        dtMakingDate.Value = oVoucher.MakingDate
        mtVoucherObjNo.Value = oVoucher.VoucherObjNo
        dtVoucherDate.Value = oVoucher.VoucherDate
        mtMakingPersonNo.Value = oVoucher.MakingPersonNo
        nmVPayFeeAmount.Value = oVoucher.VPayFeeAmount
        nmUSDExchangRate.Value = oVoucher.USDExchangRate
        ctVCdtDbtType.Value = oVoucher.VCdtDbtType
        nmVOverFeeAmount.Value = oVoucher.VOverFeeAmount
        nmVPayMakeAmount.Value = oVoucher.VPayMakeAmount
        mtVoucherBankNo.Value = oVoucher.VoucherBankNo
        txtVoucherNote.Value = oVoucher.VoucherNote
        ctVPayType.Value = oVoucher.VPayType
        txtVOverCode.Value = oVoucher.VOverCode
        ctVOverFlag.Value = oVoucher.VOverFlag
        dtVOverDate.Value = oVoucher.VOverDate
        mtVOverPersonNo.Value = oVoucher.VOverPersonNo
        mtDepartmentNo.Value = oVoucher.DepartmentNo

        nmVPayMakeCreditAmount.Value = oVoucher.VPayMakeCreditAmount
        ctVoucherBizType.Value = oVoucher.VoucherBizType
        ctVoucherFinType.Value = oVoucher.VoucherFinType
        ctVCdtDbtType.Value = oVoucher.VCdtDbtType
        nmExchLostAmount.Value = oVoucher.ExchLostAmount

        nmPrePayAmount.Value = oVoucher.PrePayAmount
        ' The control named mtSessionNo is bound to SectionNo, both here and in SaveToObj.
        mtSessionNo.Value = oVoucher.SectionNo
        nmVBankFeeAmount.Value = oVoucher.VBankFeeAmount
        ctBalanceType.Value = oVoucher.VBalanceType

        ctVBankFeeCurrType.Value = oVoucher.VBankFeeCurrType
        nmTaxpayment.Value = oVoucher.Taxpayment

        ctVConfirmFlag.Value = oVoucher.VConfirmFlag
        mtVConfirmPersonNo.Value = oVoucher.VConfirmPersonNo
        dtVConfirmDate.Value = oVoucher.VConfirmDate
    End Sub

    '保存
    Private Sub SaveToObj()

        ' The only place form values reach oVoucher. Both save paths call it before SaveToDB, and
        ' a field missing here is never saved from the form.
        oVoucher.VoucherCode = txtVoucherCode.Value
        oVoucher.VInitCurrType = ctVInitCurrType.Value
        oVoucher.VoucherStatus = ctVoucherStatus.Value
        oVoucher.VInitFeeAmount = txtVInitFeeAmount.Value
        oVoucher.VBankFeeAmount = nmVBankFeeAmount.Value
        oVoucher.VoucherType = ctVoucherType.Value
        oVoucher.SubVoucherCode = txtSubVoucherCode.Value
        oVoucher.MakingDate = dtMakingDate.Value
        oVoucher.VoucherObjNo = mtVoucherObjNo.Value
        oVoucher.VoucherDate = dtVoucherDate.Value
        oVoucher.MakingPersonNo = mtMakingPersonNo.Value
        oVoucher.VPayFeeAmount = nmVPayFeeAmount.Value
        oVoucher.USDExchangRate = nmUSDExchangRate.Value
        oVoucher.VoucherBankNo = mtVoucherBankNo.Value
        oVoucher.VoucherNote = txtVoucherNote.Value
        oVoucher.VPayType = ctVPayType.Value
        oVoucher.VOverCode = txtVOverCode.Value
        oVoucher.DepartmentNo = mtDepartmentNo.Value
        oVoucher.VoucherBizType = ctVoucherBizType.Value
        oVoucher.VoucherFinType = ctVoucherFinType.Value
        oVoucher.VCdtDbtType = ctVCdtDbtType.Value
        oVoucher.ExchLostAmount = nmExchLostAmount.Value

        ' Placed after the rate is copied so it overrides it: currency type 0 with 7.1 entered is
        ' saved with rate 1.
        If oVoucher.VInitCurrType = 0 Then
            oVoucher.USDExchangRate = 1
        End If


        oVoucher.PrePayAmount = nmPrePayAmount.Value
        oVoucher.SectionNo = mtSessionNo.Value
        oVoucher.VBankFeeAmount = nmVBankFeeAmount.Value
        oVoucher.VBalanceType = ctBalanceType.Value
        oVoucher.VBankFeeCurrType = ctVBankFeeCurrType.Value
        oVoucher.Taxpayment = nmTaxpayment.Value
    End Sub
    Private Sub PrvCheck()

    End Sub

End Class
