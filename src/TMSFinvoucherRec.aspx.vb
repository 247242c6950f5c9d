Imports System.IO
Imports Fennoza.AWFinMain
Imports AWSysBase
''' <summary>
''' Web page for creating and editing one finance voucher. The page copies data between its form
''' controls and a FinVoucher object that loads from and saves to the database.
''' </summary>
Public Class TMSFinvoucherRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Shared by every handler in the request. Page_Load loads it, and DoSave and DoOK reuse it, so
    ''' each postback works on the stored voucher rather than on state kept between requests.
    ''' </summary>
    Public oVoucher As New FinVoucher
    ''' <summary>
    ''' Key of the voucher being edited, read from the MainKey query value. A value above zero
    ''' selects edit mode; anything else is treated as a new voucher.
    ''' </summary>
    Public lMainKey As Integer
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oVoucher.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        If Page.IsPostBack = False Then
            ' Controls are filled only on the first GET. On postback they keep the posted values,
            ' so SaveToObj reads what the user typed.
            If lMainKey > 0 Then
                If oVoucher.LoadFromDB(lMainKey) Then

                    ShowFrObj()
                    ' Shows made-amount minus made-credit-amount, e.g. 500 - 300 gives 200.
                    nmDifference.Value = oVoucher.VPayMakeAmount - oVoucher.VPayMakeCreditAmount
                    ' 1900-01-01 is treated as the empty date. Once a real voucher date is stored,
                    ' the date field is locked against change.
                    If Me.dtVoucherDate.Value <> CDate("1900-01-01") Then
                        Me.dtVoucherDate.Locked = True
                    End If


                Else
                    m_strErrorMsg = "Load Data Error!" & oVoucher.ErrorMessage
                End If
            Else
                ' Defaults for a new voucher: maker and department come from login parameters 101
                ' and 100, the rate is 1 and the type is 1.
                oVoucher.MakingDate = Now()
                oVoucher.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oVoucher.DepartmentNo = G_objService.LG_GetParaStr(100)
                oVoucher.USDExchangRate = 1
                oVoucher.VoucherType = 1

                ShowFrObj()
            End If
        Else
            If lMainKey > 0 Then
                ' Reloaded on postback so the VoucherID, VoucherObjNo and flag checks below see
                ' stored values. The controls are not refilled, so posted input is kept.
                oVoucher.LoadFromDB(lMainKey)
            End If
        End If

        ctVInitCurrType.AttEvents = "onchange|GetExchRate()"
        CtlTabExt1.FormPageIndex = 70200
        CtlTabExt1.TabPara(0) = oVoucher.VoucherID
        ' Restricts the tab grid to accounts of this voucher's fee object, excluding inner fee
        ' type 2. Single quotes are doubled to keep the SQL literal intact, e.g. O'Neil becomes
        ' O''Neil.
        CtlTabExt1.TabPara(1) = CtlTabExt1.TabPara(1) + " And SvcAccount.FeeObjectNo='" & Replace(oVoucher.VoucherObjNo, "'", "''") & "' And SvcAccount.InnerFeetype <> 2"
        CtlTabExt1.Locked = False

        Dim strsqlUse As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        ' Only the first row of the recordset is checked in both group tests below.
        Dim rsSysSet1 As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strsqlUse, False)
        If Not rsSysSet1.EOF Then
            ' Members of user group 39 may change the department, which is otherwise locked.
            If G_objService.SB_MyVal(rsSysSet1.Fields("UserGroupNo").Value) = 39 Then
                mtDepartmentNo.Locked = False
            End If
        End If

        Call PrvCheck()

        If Not rsSysSet1.EOF Then
            ' User group 38 gets a fully read-only form. This runs after the department unlock, so
            ' it locks that field as well.
            If G_objService.SB_MyVal(rsSysSet1.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If

        m_lInputChkIdx = 5020
        ' Runs last, so a voucher that is closed (VOverFlag) or confirmed (VConfirmFlag) stays
        ' read-only whatever the group checks above allowed.
        If oVoucher.VOverFlag = 1 Or oVoucher.VConfirmFlag = 1 Then
            Me.PageLockForm()
        End If
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Sub BtnOK_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.ServerClick
        DoOK()
    End Sub

    Function DoOK() As Boolean
        If lMainKey > 0 Then
            oVoucher.SetService(G_objService)
            If oVoucher.SetVoucherFinish(lMainKey) Then
                ' Redirects to the same path with MainKey. The page then reloads the voucher by
                ' GET, and a browser refresh does not repost.
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(System.UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            Else
                ' The error text is encoded so quotes or line breaks in it cannot end the script
                ' string early.
                Response.Write("<script>alert('Save Data Error! " & System.Web.HttpUtility.JavaScriptStringEncode(oVoucher.ErrorMessage) & "');window.location.href='" & Request.Url.GetLeftPart(System.UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            End If
        End If
    End Function

    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            oVoucher.SetService(G_objService)
            ' Edit path: reload the stored voucher, then overlay the form values. Fields that
            ' SaveToObj does not set keep their database values.
            oVoucher.ObjStatus = SysConst.SysObjStatusConstants.SysObjStatus_Load
            If oVoucher.LoadFromDB(lMainKey) Then
                SaveToObj()
                If oVoucher.SaveToDB Then
                    ' Credit and debit totals are recomputed from the saved voucher. On failure
                    ' the error is logged and shown, and V2 generation and the redirect are
                    ' skipped, although SaveToDB has already stored the voucher.
                    If Not oVoucher.SetVoucherCreditDebitAmount(lMainKey) Then G_objService.Sys_WriteDebug("错误提示：", oVoucher.ErrorMessage) : m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage : Exit Function

                    ' V2保存
                    Dim oTsMain As New Fennoza.AWFinMain.FinTsVoucherMain
                    oTsMain.SetService(G_objService)
                    ' The V2 voucher is built only after the totals above have been set.
                    oTsMain.MakeVoucher(lMainKey)
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(System.UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")

                Else
                    m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & oVoucher.ErrorMessage
            End If
        Else
            oVoucher.SetService(G_objService)
            ' New path: clear any state, mark the object as an addition, then copy the form.
            oVoucher.ClearData(False)
            oVoucher.ObjStatus = SysConst.SysObjStatusConstants.SysObjStatus_Add
            SaveToObj()
            ' Assigned after SaveToObj, so the generated flow number replaces any code typed into
            ' the form.
            oVoucher.VoucherCode = oVoucher.FlowNo(0)
            If Not oVoucher.SaveToDB Then
                m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage
            Else
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(System.UriPartial.Path).ToString & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            End If
        End If
    End Function

    ''' <summary>
    ''' Must run after LoadFromDB or after the defaults are set, because it copies every displayed
    ''' field from oVoucher into its control.
    ''' </summary>
    Private Sub ShowFrObj()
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
        mtSessionNo.Value = oVoucher.SectionNo
        nmVBankFeeAmount.Value = oVoucher.VBankFeeAmount
        ctBalanceType.Value = oVoucher.VBalanceType
        ctVBankFeeCurrType.Value = oVoucher.VBankFeeCurrType
        nmTaxpayment.Value = oVoucher.Taxpayment

        ctVConfirmFlag.Value = oVoucher.VConfirmFlag
        mtVConfirmPersonNo.Value = oVoucher.VConfirmPersonNo
        dtVConfirmDate.Value = oVoucher.VConfirmDate

    End Sub
    ''' <summary>
    ''' Copies only editable fields. Close, confirm, made amounts and over-fee values are never
    ''' written back, so they keep whatever LoadFromDB or ClearData gave them.
    ''' </summary>
    Private Sub SaveToObj()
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
        oVoucher.VPayFeeAmount = nmVPayFeeAmount.Value '报销总金额，提交后自动统计一借 
        oVoucher.USDExchangRate = nmUSDExchangRate.Value
        oVoucher.VoucherBankNo = mtVoucherBankNo.Value
        oVoucher.VoucherNote = txtVoucherNote.Value
        oVoucher.VPayType = ctVPayType.Value
        oVoucher.VOverCode = txtVOverCode.Value

        oVoucher.DepartmentNo = mtDepartmentNo.Value
        oVoucher.VoucherBizType = ctVoucherBizType.Value
        oVoucher.VoucherFinType = ctVoucherFinType.Value
        oVoucher.VCdtDbtType = ctVCdtDbtType.Value ''外账非外账 批准后进入资金计划列表  C RMB  D USD
        oVoucher.ExchLostAmount = nmExchLostAmount.Value
        ' When the original currency type is 0, the rate is forced to 1, e.g. a typed 7.1 is saved
        ' as 1.
        If oVoucher.VInitCurrType = 0 Then
            oVoucher.USDExchangRate = 1
        End If

        oVoucher.PrePayAmount = nmPrePayAmount.Value  '预付款金额
        oVoucher.SectionNo = mtSessionNo.Value
        oVoucher.VBankFeeAmount = nmVBankFeeAmount.Value
        oVoucher.VBalanceType = ctBalanceType.Value
        oVoucher.VBankFeeCurrType = ctVBankFeeCurrType.Value
        oVoucher.Taxpayment = nmTaxpayment.Value
    End Sub

    Private Sub PrvCheck()

    End Sub

End Class
