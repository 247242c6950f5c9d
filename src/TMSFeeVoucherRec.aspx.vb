' Edits a single finance voucher on a web page, either loading it by the MainKey request value or
' preparing a new one with defaults for the current user. Page_Load fills the shared oVoucher,
' ShowFrObj copies its fields into the form controls, and SaveToObj copies them back before DoSave
' writes to the database. Between requests the voucher key and load status are kept in ViewState
' under VS_IDKey and VS_ObjStatus, so each postback reloads the voucher by key before saving. A
' tab control below the form gets the key and a filter on the voucher's fee object number.
Imports AWSysBase
Imports AWWebSvrCtl
Imports Fennoza.AWFinMain

Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class TMSFeeVoucherRec
    Inherits SysPageBase

    ''' <summary>
    ''' A fresh instance is built for every request, so it holds data only after Page_Load or DoSave
    ''' loads or fills it; SetService must be called before any LoadFromDB or SaveToDB.
    ''' </summary>
    Public oVoucher As New FinVoucher

    Public lKey As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oVoucher.SetService(G_objService)

        Dim objStatus As SysConst.SysObjStatusConstants

        If Not IsPostBack Then
            ' On the first request the key comes only from the query or form value MainKey; later
            ' requests read it back from ViewState.
            lKey = G_objService.SB_MyVal(Request("MainKey"))

            If Len(lKey) > 0 Then
                ViewState("VS_IDKey") = lKey
            Else
                ViewState("VS_IDKey") = ""
            End If

            objStatus = SysConst.SysObjStatusConstants.ObjNew

            ' A key of 0 or less means a new voucher, so nothing is loaded from the database.
            If lKey > 0 Then
                If oVoucher.LoadFromDB(lKey) = True Then
                    objStatus = SysConst.SysObjStatusConstants.ObjLoadFromDB
                    ViewState("VS_ObjStatus") = objStatus

                    '作界面修改了
                    ShowFrObj()
                Else
                    ' The error is both kept in m_strErrorMsg and written straight into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oVoucher.ErrorMessage

                    Response.Write(oVoucher.ErrorMessage)
                End If
            Else
                '新增对象时的缺省值
                oVoucher.MakingDate = Now

                ' New vouchers default their maker and department to the logged-in user's
                ' parameters.
                oVoucher.MakingPersonNo = G_objService.LG_GetParaStr(SysConst.SysParaConstants.CurGUserNo)
                oVoucher.DepartmentNo = G_objService.LG_GetParaStr(SysConst.SysParaConstants.CurGUserDep)

                oVoucher.VoucherDate = Now

                ShowFrObj()

                ' This runs after ShowFrObj, so it replaces whatever voucher type ShowFrObj put on
                ' screen.
                ctVoucherType.Value = 4
            End If
        Else
            ' ShowFrObj is not called on postback, so the controls keep their posted values; the
            ' reload only rebuilds oVoucher, for example so its VoucherObjNo can feed the tab
            ' filter below.
            lKey = G_GetFormIDKeyInt(Me.ViewState("VS_IDKey"))
            If lKey > 0 Then
                oVoucher.LoadFromDB(lKey)
            End If
        End If
        Me.CtlTabExt1.FormPageIndex = SysConst.CtlTabExtFormPageIndex.CRM_Account_RecDetail
        Me.CtlTabExt1.TabPara(0) = lKey
        ' Single quotes are doubled so the value stays inside the SQL literal, e.g. AB'C becomes
        ' AB''C.
        Me.CtlTabExt1.TabPara(1) = " And SvcAccount.FeeObjectNo='" & Replace(Me.oVoucher.VoucherObjNo, "'", "''") & "'"

        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub


#Region "按钮处理事件"
    '保存功能
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Function DoSave() As Boolean
        ' The stored status picks between inserting a new voucher and updating the loaded one.
        Dim objStatus As SysConst.SysObjStatusConstants = G_GetFormObjStatus(Me.ViewState("VS_ObjStatus"))

        Dim strKey As String

        oVoucher.SetService(G_objService)

        Select Case objStatus
            Case SysConst.SysObjStatusConstants.ObjNew
                '存界面上的数据到对象
                SaveToObj()

                '按用户标准，自动产生编号
                If Not txtVoucherCode.Value.Length > 0 Then
                    ' The flow number is generated only when the user left the code blank;
                    ' SaveToObj already copied the blank, so the object must be updated as well.
                    txtVoucherCode.Value = G_objService.FL_GenerateFlowNo(SysConst.SysFlowNoConstants.VoucherCode, "")
                    oVoucher.VoucherCode = txtVoucherCode.Value
                End If


                If oVoucher.SaveToDB() = True Then
                    ' Switching the status and storing the new VoucherID makes the next save take
                    ' the update path and lets postbacks reload this voucher.
                    Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.ObjLoadFromDB
                    Me.ViewState("VS_IDKey") = oVoucher.VoucherID

                    PageAfterSaveInit(oVoucher.VoucherID, "", 0)


                Else

                    m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage
                End If

            Case SysConst.SysObjStatusConstants.ObjLoadFromDB
                strKey = G_GetFormIDKeyStr(Me.ViewState("VS_IDKey"))

                ' The voucher is reloaded first and then overwritten with the form values, so
                ' fields the form does not set keep their database values.
                If oVoucher.LoadFromDB(strKey) = True Then

                    SaveToObj()

                    '按用户标准，自动产生编号
                    If Not oVoucher.VoucherCode.Length > 0 Then
                        ' As in the new-voucher path, the text box is refreshed with this
                        ' number.
                        oVoucher.VoucherCode = G_objService.FL_GenerateFlowNo(SysConst.SysFlowNoConstants.VoucherCode, "")
                        txtVoucherCode.Value = oVoucher.VoucherCode
                    End If


                    If oVoucher.SaveToDB() = True Then
                        Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.ObjLoadFromDB

                    Else

                        m_strErrorMsg = "objStatus=" & Convert.ToString(oVoucher.ObjStatus) & "Save Data Error!" & oVoucher.ErrorMessage
                    End If
                Else
                    m_strErrorMsg = "Save Data But Load Error!" & oVoucher.ErrorMessage & "Key=" & strKey
                End If
        End Select
    End Function

    Private Function DoLog() As Boolean
        ' Redirect with only a URL ends the current response, so nothing after it runs.
        Response.Redirect("SvcAcountLog.aspx")
    End Function


#End Region

    Private Sub ShowFrObj()
        Me.txtVoucherCode.Value = oVoucher.VoucherCode
        Me.ctVInitCurrType.Value = oVoucher.VInitCurrType
        Me.ctVoucherStatus.Value = oVoucher.VoucherStatus
        Me.txtVInitFeeAmount.Value = oVoucher.VInitFeeAmount

        Me.nmVBankFeeAmount.Value = oVoucher.VBankFeeAmount

        Me.ctVoucherType.Value = oVoucher.VoucherType
        Me.txtSubVoucherCode.Value = oVoucher.SubVoucherCode
        Me.dtMakingDate.Value = oVoucher.MakingDate
        Me.mtVoucherObjNo.Value = oVoucher.VoucherObjNo

        Me.dtVoucherDate.Value = oVoucher.VoucherDate
        Me.mtMakingPersonNo.Value = oVoucher.MakingPersonNo
        Me.nmVPayFeeAmount.Value = oVoucher.VPayFeeAmount

        Me.nmUSDExchangRate.Value = oVoucher.USDExchangRate
        Me.ctVCdtDbtType.Value = oVoucher.VCdtDbtType

        Me.nmVOverFeeAmount.Value = oVoucher.VOverFeeAmount

        Me.nmVPayMakeAmount.Value = oVoucher.VPayMakeAmount
        Me.mtVoucherBankNo.Value = oVoucher.VoucherBankNo
        Me.txtVoucherNote.Value = oVoucher.VoucherNote
        Me.ctVPayType.Value = oVoucher.VPayType
        Me.txtVOverCode.Value = oVoucher.VOverCode
        Me.ctVOverFlag.Value = oVoucher.VOverFlag
        Me.dtVOverDate.Value = oVoucher.VOverDate
        Me.mtVOverPersonNo.Value = oVoucher.VOverPersonNo
        Me.mtDepartmentNo.Value = oVoucher.DepartmentNo

        Me.txtVPayMakeCreditAmount.Value = oVoucher.VPayMakeCreditAmount
        Me.ctVoucherBizType.Value = oVoucher.VoucherBizType

        Me.ctVoucherFinType.Value = oVoucher.VoucherFinType
    End Sub

    ''' <summary>
    ''' VOverFeeAmount, VPayMakeAmount and VPayMakeCreditAmount are shown by ShowFrObj but not
    ''' copied here, so on save they keep the object's current values.
    ''' </summary>
    Private Sub SaveToObj()
        oVoucher.VoucherCode = Me.txtVoucherCode.Value
        oVoucher.VInitCurrType = Me.ctVInitCurrType.Value
        oVoucher.VoucherStatus = Me.ctVoucherStatus.Value
        oVoucher.VInitFeeAmount = Me.txtVInitFeeAmount.Value

        oVoucher.VBankFeeAmount = Me.nmVBankFeeAmount.Value

        oVoucher.VoucherType = Me.ctVoucherType.Value
        oVoucher.SubVoucherCode = Me.txtSubVoucherCode.Value
        oVoucher.MakingDate = Me.dtMakingDate.Value
        oVoucher.VoucherObjNo = Me.mtVoucherObjNo.Value

        oVoucher.VoucherDate = Me.dtVoucherDate.Value
        oVoucher.MakingPersonNo = Me.mtMakingPersonNo.Value
        oVoucher.VPayFeeAmount = Me.nmVPayFeeAmount.Value

        oVoucher.USDExchangRate = Me.nmUSDExchangRate.Value

        oVoucher.VoucherBankNo = Me.mtVoucherBankNo.Value
        oVoucher.VoucherNote = Me.txtVoucherNote.Value
        oVoucher.VPayType = Me.ctVPayType.Value
        oVoucher.VOverCode = Me.txtVOverCode.Value
        oVoucher.VOverFlag = Me.ctVOverFlag.Value
        oVoucher.VOverDate = Me.dtVOverDate.Value
        oVoucher.VOverPersonNo = Me.mtVOverPersonNo.Value
        oVoucher.DepartmentNo = Me.mtDepartmentNo.Value

        oVoucher.VoucherBizType = Me.ctVoucherBizType.Value

        oVoucher.VoucherFinType = Me.ctVoucherFinType.Value

        oVoucher.VCdtDbtType = Me.ctVCdtDbtType.Value


        ' The check reads VCurrType, which this method does not set; when it is USD, any rate
        ' typed in is replaced by 1.0.
        If oVoucher.VCurrType = SysConst.SysBaseCurrConstants.CurrUSD Then
            oVoucher.USDExchangRate = 1.0
        Else

        End If
    End Sub

    ''' <summary>
    ''' Returns the ExchRate of the newest TsExchRate row for the currency, or 0 when none matches;
    ''' strAttSQL is added to the WHERE clause as given, so it must begin with a connector such as "
    ''' And".
    ''' </summary>
    Private Function GetDefTsExchRateSub(ByVal lCurrType As Integer, _
                                         ByVal strAttSQL As String) As Decimal

        Dim rtn As New Decimal

        Dim rsData As ADODB.Recordset

        ' Top 1 together with Order By ExchDate Desc picks the most recent rate.
        rsData = G_objService.DB_ExecSelectSQL("Select Top 1 ExchRate From TsExchRate Where CurrTo=" & lCurrType & strAttSQL & " Order By ExchDate Desc", False)

        With rsData
            If Not .EOF Then
                rtn = G_objService.SB_MyVal(.Fields("ExchRate").Value)
            Else
                rtn = 0
            End If
        End With

        Return rtn
    End Function
    Public Function EditSaveVoucherFee() As Boolean
        Dim boolRtn As Boolean
        Dim intProcResult As Integer
        Dim blTranOK As Boolean = False '用来跟踪是否事务成功完成
        Dim optType As Integer = -1
        ' Each helper gets the shared service before use, as oVoucher does in Page_Load and
        ' DoSave.
        Dim oEditGrid As New FunEditGrid

        oEditGrid.SetService(G_objService)

        Dim oFinVoucherFee As New FinVoucherFee

        oFinVoucherFee.SetService(G_objService)

        Dim strMsg As String

    End Function
End Class
