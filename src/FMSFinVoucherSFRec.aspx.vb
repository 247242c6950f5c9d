Imports Newtonsoft.Json
Imports System.Web
Imports Fennoza.DataConvert
Imports Fennoza.AWFinMain


Public Class FMSFinVoucherSFRec
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtVoucherCode As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctVCdtDbtType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtVoucherDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents nmVPayMakeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents txtVPayMakeCreditAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents txtVoucherNote As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctVOverFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtVOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtVOverPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents ctVConfirmFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents dtVConfirmDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtVConfirmPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt
    Protected WithEvents BtnOK As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    ''' <summary>
    ''' Voucher shown and edited by this page. Every request fills it again: from the database when
    ''' MainKey is positive, otherwise from the new-voucher defaults in Page_Load or from the form
    ''' in DoSave.
    ''' </summary>
    Public oVoucher As New FinVoucher
    ''' <summary>
    ''' Record key taken from the MainKey query value. A value above zero means an existing voucher
    ''' is being edited, and zero or less means a new one.
    ''' </summary>
    Public lMainKey As Integer


    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oVoucher.SetService(G_objService)
        lMainKey = CInt(G_objService.SB_MyVal(Request("MainKey")))

        If Page.IsPostBack = False Then
            If lMainKey > 0 Then
                If oVoucher.LoadFromDB(lMainKey) Then
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oVoucher.ErrorMessage
                End If

                ' A voucher that is finished or confirmed is shown locked. DoSave checks the same
                ' two flags again before writing.
                If oVoucher.VOverFlag = 1 Or oVoucher.VConfirmFlag = 1 Then
                    Call PageLockForm()
                End If
            Else
                oVoucher.MakingDate = Now()
                oVoucher.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oVoucher.DepartmentNo = G_objService.LG_GetParaStr(100)
                oVoucher.USDExchangRate = 1
                Call ShowFrObj()
            End If
        Else
            ' Each postback reloads the stored voucher, without checking the result, so that
            ' VoucherID and DepartmentNo are set for the tab setup below and for DoSave.
            If lMainKey > 0 Then
                Call oVoucher.LoadFromDB(lMainKey)
            End If
        End If
        CtlTabExt1.FormPageIndex = 70201

        ' The tab control receives the voucher ID, which is 0 for a new voucher if the object
        ' starts that way.
        CtlTabExt1.TabPara(0) = CStr(oVoucher.VoucherID)
        ' TabPara(1) is either a single space, which adds no filter, or a SQL fragment that limits
        ' SvcAccount rows to the voucher's department. Single quotes are doubled, so O'Neil
        ' becomes 'O''Neil'.
        If oVoucher.DepartmentNo = "" Then
            CtlTabExt1.TabPara(1) = " "
        Else
            CtlTabExt1.TabPara(1) = " And SvcAccount.DepartmentNo=" & "'" & Replace(oVoucher.DepartmentNo, "'", "''") & "'  "
        End If
        CtlTabExt1.Locked = False
        Dim strSQL As String
        ' The current user's group is looked up, using the same parameter 101 value as the voucher
        ' maker.
        strSQL = " select UserGroupNo from SysSetUserGroup where EmployeeNo =" + "'" + Replace(G_objService.LG_GetParaStr(101), "'", "''") + "' "
        Dim rsTemp As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)
        If rsTemp.EOF = False Then
            ' Only the first matching row is checked. For group 39 this page unlocks the
            ' department field, and this is the only place it does so.
            If G_objService.SB_MyVal(rsTemp.Fields("UserGroupNo").Value) = 39 Then
                mtDepartmentNo.Locked = False
            End If
        End If

        Call PrvCheck()
    End Sub
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Call DoSave()

    End Sub
    Private Sub BtnOK_ServerClick(sender As Object, e As EventArgs) Handles BtnOK.ServerClick
        Call DoOK()

    End Sub
    Public Function DoOK() As Boolean
        If lMainKey > 0 Then
            oVoucher.SetService(G_objService)
            ' After either result the script redirects to the same page with MainKey. That reload
            ' is a fresh GET, so Page_Load shows the stored state and locks the form once the
            ' voucher is finished. The error text is JavaScript-encoded so it can sit inside the
            ' alert string.
            If oVoucher.SetVoucherFinish(lMainKey) Then
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            Else
                Response.Write("<script>alert('Save Data Error! " & HttpUtility.JavaScriptStringEncode(oVoucher.ErrorMessage) & "');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            End If
        End If
    End Function


    Private Function DoSave() As Boolean
        If lMainKey > 0 Then
            oVoucher.SetService(G_objService)
            oVoucher.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatus_Edit

            ' The voucher is reloaded before the form values are copied onto it. This makes the
            ' finished and confirmed check use the stored flags and not the values posted from the
            ' form.
            If oVoucher.LoadFromDB(lMainKey) Then
                If oVoucher.VOverFlag = 1 Or oVoucher.VConfirmFlag = 1 Then
                    m_strErrorMsg = "Save Data Error! The voucher is finished or confirmed."
                    Call ShowFrObj()
                    Call PageLockForm()
                    Return False
                End If
                Call SaveToObj()
                If oVoucher.SaveToDB() Then
                    ' This call runs only after SaveToDB has succeeded. If it fails, the error is
                    ' logged and shown, and there is no redirect.
                    If Not oVoucher.SetVoucherCreditDebitAmount(lMainKey) Then
                        G_objService.Sys_WriteDebug("错误提示：", oVoucher.ErrorMessage)
                        m_strErrorMsg = "Save Data Error!" & oVoucher.ErrorMessage
                        Exit Function
                    End If
                    ' Redirecting after a successful save means a browser refresh does not post
                    ' the save again.
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=" & oVoucher.VoucherID & "';</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" + oVoucher.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & oVoucher.ErrorMessage
            End If
        Else
            oVoucher.SetService(G_objService)
            ' The object is cleared and marked as Add before the form is copied, so no values from
            ' a previously loaded voucher carry over.
            oVoucher.ClearData(False)
            oVoucher.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatus_Add
            Call SaveToObj()
            ' The form has no rate or kind: a new voucher gets the rate Page_Load prepares and this page's kind.
            oVoucher.USDExchangRate = 1
            oVoucher.VoucherType = AWFMSMainBase.VoucherTypeDef.EnuSFInvoice
            ' The code comes from FlowNo(0) and is set after SaveToObj, which never reads
            ' txtVoucherCode, so a code typed into the form is ignored.
            oVoucher.VoucherCode = oVoucher.FlowNo(0)
            If oVoucher.SaveToDB() Then
                ' The redirect carries the new VoucherID, so the reloaded page opens the voucher
                ' in edit mode.
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=" & oVoucher.VoucherID & "';</script>")
            Else
                m_strErrorMsg = "Save Data Error!" + oVoucher.ErrorMessage
            End If
        End If


    End Function

    ''' <summary>
    ''' Copies the voucher onto the controls. The amounts and VOverDate are shown here, but
    ''' SaveToObj does not read them back.
    ''' </summary>
    Private Sub ShowFrObj()

        txtVoucherCode.Value = oVoucher.VoucherCode
        dtMakingDate.Value = oVoucher.MakingDate
        dtVoucherDate.Value = oVoucher.VoucherDate
        mtMakingPersonNo.Value = oVoucher.MakingPersonNo
        ctVCdtDbtType.Value = oVoucher.VCdtDbtType
        txtVoucherNote.Value = oVoucher.VoucherNote

        ctVOverFlag.Value = oVoucher.VOverFlag
        dtVOverDate.Value = oVoucher.VOverDate
        mtVOverPersonNo.Value = oVoucher.VOverPersonNo

        nmVPayMakeAmount.Value = oVoucher.VPayMakeAmount
        txtVPayMakeCreditAmount.Value = oVoucher.VPayMakeCreditAmount

        mtDepartmentNo.Value = oVoucher.DepartmentNo
        ctVCdtDbtType.Value = oVoucher.VCdtDbtType
        ctVConfirmFlag.Value = oVoucher.VConfirmFlag
        mtVConfirmPersonNo.Value = oVoucher.VConfirmPersonNo
        dtVConfirmDate.Value = oVoucher.VConfirmDate
    End Sub

    ''' <summary>
    ''' Copies the editable controls onto oVoucher. The code, the amounts and VOverDate stay as they
    ''' were loaded or cleared. The flags are taken from the form, which is why DoSave checks the
    ''' stored flags first.
    ''' </summary>
    Private Sub SaveToObj()

        oVoucher.MakingDate = dtMakingDate.Value
        oVoucher.VoucherDate = dtVoucherDate.Value
        oVoucher.MakingPersonNo = mtMakingPersonNo.Value
        oVoucher.VoucherNote = txtVoucherNote.Value

        oVoucher.VOverFlag = ctVOverFlag.Value
        oVoucher.VOverPersonNo = mtVOverPersonNo.Value

        oVoucher.DepartmentNo = mtDepartmentNo.Value
        oVoucher.VCdtDbtType = ctVCdtDbtType.Value
        oVoucher.VConfirmFlag = ctVConfirmFlag.Value
        oVoucher.VConfirmPersonNo = mtVConfirmPersonNo.Value
        oVoucher.VConfirmDate = dtVConfirmDate.Value
    End Sub
    Private Sub PrvCheck()


    End Sub
End Class
