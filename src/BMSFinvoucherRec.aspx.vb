Imports AWSysBase.SysConst
Imports AWWebSvrCtl.siswebbase
''' <summary>
''' Code-behind for a voucher entry page of type receipt. ShowFrObj copies a FinVoucher into the
''' controls, SaveToObj copies them back, and DoSave or DoOK persists the voucher and then redirects
''' the browser to the same page for the voucher's ID.
''' </summary>
Public Class BMSFinvoucherRec
    Inherits AWWebSvrCtl.SysPageBase
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ISFMSFlag As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents ISWMSFlag As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents ISTMSFlag As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents txtVoucherCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctVoucherType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtSubVoucherCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctVoucherStatus As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtVoucherObjNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtVoucherBankNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctVCdtDbtType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtVInitFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctVInitCurrType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmUSDExchangRate As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctVoucherFinType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmVPayFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctVoucherBizType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmPrePayAmount1 As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmVOverFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmVPayMakeAmount1 As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents txtVPayMakeCreditAmount1 As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmVBankFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctVBankFeeCurrType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtVoucherDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents ctBalanceType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtSessionNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctVTaxRate As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtVoucherNote As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtVOverCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt
    Protected WithEvents BtnOK As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' A new FinVoucher is created on every request. It is only loaded from the database in the
    ''' first-visit branch of Page_Load and inside DoSave, so nothing in it survives between
    ''' postbacks.
    ''' </summary>
    Public oVoucher As New Fennoza.AWFinMain.FinVoucher
    Public MatchIndex As Integer
    ''' <summary>
    ''' The key of the voucher being edited. Zero or less means a new voucher. It is carried across
    ''' postbacks through ViewState("VS_IDKey").
    ''' </summary>
    Public lMainKey As Integer
    ''' <summary>
    ''' Holds a comma-separated list of tab IDs to hide, built fresh on each request. For example,
    ''' if the FMS and TMS flags are 0 and the WMS flag is 1, the list is "490,488".
    ''' </summary>
    Dim strTabInvisible As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The service must be attached before LoadFromDB or any other data call on the voucher.
        oVoucher.SetService(G_objService)

        Dim oPageStatus As SysObjStatusConstants = SysObjStatusConstants.objStatusNew

        If Not IsPostBack Then
            ' On the first visit, the key comes from the MainKey query-string value, which
            ' SB_MyVal processes before CInt converts it.
            lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
            If Len(lMainKey) > 0 Then
                ViewState("VS_IDKey") = lMainKey
            Else
                ViewState("VS_IDKey") = ""
            End If

            ' With a positive key, the stored voucher is loaded and shown. Otherwise the form is
            ' filled with defaults for a new voucher.
            If lMainKey > 0 Then
                If oVoucher.LoadFromDB(lMainKey) Then
                    oPageStatus = SysObjStatusConstants.objStatusActive
                    ViewState("VS_ObjStatus") = oPageStatus
                    Call ShowFrObj()
                Else
                    ' On a load failure, the message is kept for the page and also written
                    ' straight into the response, and the controls stay unfilled.
                    m_strErrorMsg = "Load Data Error!" + oVoucher.ErrorMessage
                    Response.Write(oVoucher.ErrorMessage)
                End If
            Else
                ' New receipts start dated now, with the current user and department taken from
                ' the shared session parameters and an exchange rate of 1.
                oVoucher.MakingDate = Now
                oVoucher.MakingPersonNo = G_objService.LG_GetParaStr(Tatium.SysInterface.Const.GSysSharedMemoryVarID.strCurrentUserNo)
                oVoucher.DepartmentNo = G_objService.LG_GetParaStr(Tatium.SysInterface.Const.GSysSharedMemoryVarID.strCurrentDepartmentNo)
                oVoucher.VoucherDate = Now
                oVoucher.USDExchangRate = 1
                oVoucher.VoucherType = Fennoza.AWFinMain.FinVoucher.VoucherTypeConst.vt_Receipt

                Call ShowFrObj()
            End If
        Else
            ' On a postback, only the key is restored from ViewState; the voucher itself is not
            ' reloaded here.
            lMainKey = G_GetFormIDKeyInt(ViewState("VS_IDKey"))

        End If
        ' On a postback, oVoucher was not loaded, so these flag checks read a freshly constructed
        ' FinVoucher's values.
        If oVoucher.ISFMSFlag = 0 Then
            strTabInvisible &= IIf(strTabInvisible = "", "490", ",490")
        End If
        If oVoucher.ISWMSFlag = 0 Then
            strTabInvisible &= IIf(strTabInvisible = "", "491", ",491")
        End If
        If oVoucher.ISTMSFlag = 0 Then
            strTabInvisible &= IIf(strTabInvisible = "", "488", ",488")
        End If
        CtlTabExt1.FormPageIndex = 5003
        CtlTabExt1.TabInvisible = strTabInvisible
        ' This line runs on every request, including postbacks, after ShowFrObj has filled the
        ' control, so the value it sets here replaces the loaded one.
        ctVCdtDbtType.Value = 1
        ' The tab control gets the voucher key and an extra SQL condition that limits its rows to
        ' accounts whose FeeObjectNo matches the voucher object.
        CtlTabExt1.TabPara(0) = lMainKey
        ' Single quotes are doubled so the value stays inside the SQL string literal. For example,
        ' A'B becomes 'A''B'.
        CtlTabExt1.TabPara(1) = " And SvcAccount.FeeObjectNo='" & Replace(CStr(oVoucher.VoucherObjNo), "'", "''") & "'"
        ' The onchange hook calls the page script GetExchRate whenever the initial currency
        ' changes.
        ctVInitCurrType.AttEvents = "onchange|GetExchRate()"
        ' The Save button's caption and tooltip are read from field captions by numeric ID on
        ' every request.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Sub BtnOK_ServerClick(sender As Object, e As EventArgs) Handles BtnOK.ServerClick
        DoOK()
    End Sub

    ''' <summary>
    ''' DoOK marks the saved voucher as finished through SetVoucherFinish and does nothing for an
    ''' unsaved voucher. It reports success or failure the same way, with a script alert followed by
    ''' a reload of this page for the voucher.
    ''' </summary>
    Public Function DoOK() As Boolean
        If lMainKey > 0 Then
            oVoucher.SetService(Me.G_objService)
            If oVoucher.SetVoucherFinish(lMainKey) Then
                ' GetLeftPart(UriPartial.Path) removes the current query string, so the reload URL
                ' carries only the new MainKey.
                Response.Write("<script>alert('Save Successfully!');window.location.href='" + Request.Url.GetLeftPart(UriPartial.Path).ToString + "?MainKey=" & oVoucher.VoucherID & "';</script>")
            Else
                Response.Write("<script>alert('Save Data Error! " + oVoucher.ErrorMessage + "');window.location.href='" + Request.Url.GetLeftPart(UriPartial.Path).ToString + "?MainKey=" & oVoucher.VoucherID & "';</script>")
            End If
        End If
    End Function

    ''' <summary>
    ''' For an existing voucher, DoSave reloads the stored record first and then overlays the form
    ''' values, so properties the form does not cover keep their stored values. For a new voucher,
    ''' it starts from cleared data. Either way, a missing voucher code is filled with flow number
    ''' 14.
    ''' </summary>
    Private Function DoSave() As Boolean

        If lMainKey > 0 Then
            oVoucher.SetService(Me.G_objService)
            oVoucher.ObjStatus = SysObjStatusConstants.objStatusActive
            If oVoucher.LoadFromDB(lMainKey) Then
                ' SaveToObj must run after LoadFromDB; in the other order, the reload would
                ' discard the user's edits.
                SaveToObj()

                If Not txtVoucherCode.Value.Length > 0 Then
                    ' The generated code is written back to the text box as well as to the object,
                    ' because SaveToObj has already copied the empty box.
                    txtVoucherCode.Value = G_objService.FL_GenerateFlowNo(14, "")
                    oVoucher.VoucherCode = txtVoucherCode.Value
                End If
                If oVoucher.SaveToDB Then
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" + Request.Url.GetLeftPart(UriPartial.Path).ToString + "?MainKey=" & oVoucher.VoucherID & "';</script>")
                Else
                    ' On a failed save, the message is kept for the page and no redirect is
                    ' written, so the user stays on the posted form.
                    m_strErrorMsg = "Save Data Error!" + oVoucher.ErrorMessage
                End If

            End If
        Else
            oVoucher.SetService(Me.G_objService)
            ' ClearData(False) and status 0 reset the object before the form values are copied in,
            ' so SaveToDB treats it as a new record.
            oVoucher.ClearData(False)
            oVoucher.ObjStatus = 0
            SaveToObj()
            If Not oVoucher.VoucherCode.Length > 0 Then
                oVoucher.VoucherCode = G_objService.FL_GenerateFlowNo(14, "")
            End If
            If Not oVoucher.SaveToDB Then
                m_strErrorMsg = "Save Data Error!" + oVoucher.ErrorMessage
            Else
                ' After an insert, VoucherID holds the newly stored ID, and the reload opens the
                ' new record in edit mode.
                Response.Write("<script>alert('Save Successfully!');window.location.href='" + Request.Url.GetLeftPart(UriPartial.Path).ToString + "?MainKey=" & oVoucher.VoucherID & "';</script>")
            End If
        End If

    End Function

    ''' <summary>
    ''' ShowFrObj writes every voucher property to its control. A flag is checked only when its
    ''' value is exactly 1; any other value leaves the box unchecked.
    ''' </summary>
    Private Sub ShowFrObj()
        ISFMSFlag.Checked = IIf(oVoucher.ISFMSFlag = 1, True, False)
        ISWMSFlag.Checked = IIf(oVoucher.ISWMSFlag = 1, True, False)
        ISTMSFlag.Checked = IIf(oVoucher.ISTMSFlag = 1, True, False)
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
        mtVoucherBankNo.Value = oVoucher.VoucherBankNo
        txtVoucherNote.Value = oVoucher.VoucherNote
        mtDepartmentNo.Value = oVoucher.DepartmentNo
        ctVoucherBizType.Value = oVoucher.VoucherBizType
        ctVoucherFinType.Value = oVoucher.VoucherFinType
        ctVCdtDbtType.Value = oVoucher.VCdtDbtType
        mtSessionNo.Value = oVoucher.SectionNo
        nmVBankFeeAmount.Value = oVoucher.VBankFeeAmount
        ctBalanceType.Value = oVoucher.VBalanceType
        ctVBankFeeCurrType.Value = oVoucher.VBankFeeCurrType
        txtVOverCode.Value = oVoucher.VOverCode
    End Sub

    ''' <summary>
    ''' SaveToObj reverses ShowFrObj, turning checked boxes into 1 and unchecked ones into 0, and
    ''' copying each control value to its property.
    ''' </summary>
    Private Sub SaveToObj()
        oVoucher.ISFMSFlag = IIf(ISFMSFlag.Checked, 1, 0)
        oVoucher.ISWMSFlag = IIf(ISWMSFlag.Checked, 1, 0)
        oVoucher.ISTMSFlag = IIf(ISTMSFlag.Checked, 1, 0)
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
        oVoucher.DepartmentNo = mtDepartmentNo.Value
        oVoucher.VoucherBizType = ctVoucherBizType.Value
        oVoucher.VoucherFinType = ctVoucherFinType.Value
        oVoucher.VCdtDbtType = ctVCdtDbtType.Value
        ' This check has to follow the rate assignment above it. When the initial currency type is
        ' 0, any entered rate is replaced, so a rate of 7.1 typed with currency type 0 is stored
        ' as 1.
        If oVoucher.VInitCurrType = 0 Then
            oVoucher.USDExchangRate = 1
        End If
        oVoucher.SectionNo = mtSessionNo.Value
        oVoucher.VBankFeeAmount = nmVBankFeeAmount.Value
        oVoucher.VBalanceType = ctBalanceType.Value
        oVoucher.VBankFeeCurrType = ctVBankFeeCurrType.Value
        oVoucher.VOverCode = txtVOverCode.Value
    End Sub

    Private Sub PrvCheck()
    End Sub

End Class
