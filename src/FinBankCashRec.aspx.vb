' Backs an edit page for one bank cash record held in finBank. Page_Load reads MainKey on every
' request. On the first request it either loads that record into the form through ShowFrObj or,
' when the key is not positive, fills defaults for a new record. It then locks controls based on
' the amounts, the effect flag and the user's group membership. The save button calls DoSave,
' which copies the form back through SaveToObj and then updates or inserts the record. It finishes
' by redirecting to this page with the saved record's key.
Imports AWWebSvrCtl
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Imports AWSysEDI
Imports AWSysBase

Public Class FinBankCashRec
    Inherits SysPageBase
    Public finBank As New Tatium.AWFinMain.FinBankCash
    ''' <summary>
    ''' Record key from the MainKey query value, converted by SB_MyVal; zero or less means a new
    ''' record.
    ''' </summary>
    Public lMainKey As Integer
#Region " Web 窗体设计器生成的代码 "
    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此处放置初始化页的用户代码
        InitializeComponent()
    End Sub

#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lMainKey = G_objService.SB_MyVal(Me.Request("MainKey"))
        finBank.SetService(Me.G_objService)

        ' Only the first request fills the form; on a postback the posted control values are left
        ' as they are.
        If Me.IsPostBack = False Then

            If lMainKey > 0 Then
                If finBank.LoadFromDB(lMainKey) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & finBank.ErrorMessage
                    Me.Response.Write(finBank.ErrorMessage)
                End If
            Else
                ' New record defaults: both person fields come from parameter 101, department from
                ' 100 and section from 111, and both dates are set to now.
                finBank.MakingDate = Now
                finBank.MakingPersonNo = Me.G_objService.LG_GetParaStr(101)
                finBank.LatestDate = Now
                finBank.LatestPersonNo = Me.G_objService.LG_GetParaStr(101)
                finBank.DepartmentNo = Me.G_objService.LG_GetParaStr(100)
                finBank.SectionNo = Me.G_objService.LG_GetParaStr(111)
                ShowFrObj()
            End If
        Else

        End If
        ' A non-zero over-fee amount or an effect flag of 1 makes the form read-only, except for
        ' the save button. Val turns blank text into 0, so an empty amount does not lock.
        If Val(finBank.OverFeeAmount) <> 0 Or finBank.EffectFlag = 1 Then
            PageLockForm()
            PageUnLockCtrl(Me.BtnSave)
        End If

        ' Once a bank amount exists, the object and bank fields stay fixed even when the rest of
        ' the form is editable.
        If Val(finBank.BankAmount) <> 0 Then
            mtCdtDbtObjectNo.Locked = True
            mtBankNo.Locked = True
        End If
        ' The current user must belong to group 001 or to a group whose number contains BMS.
        ' Otherwise the form is locked again, after any unlock above. Quotes in the employee
        ' number are doubled so they stay inside the SQL literal.
        Dim strSql As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' and (UserGroupNo='001' or  UserGroupNo like '%BMS%' )"
        Dim rsT As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strSql, False)

        If rsT.EOF() Then
            PageLockForm()
        End If
        rsT.Close()
        mtCdtDbtObjectNo.SelPara = "ObjectNo"
        Me.CtlTabExt1.FormPageIndex = 1000
        CtlTabExt1.TabPara(0) = Me.m_lKeyID
        PrvCheck()

    End Sub
    
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' On edit, the stored record is reloaded and then overwritten from the form. SaveToObj never
    ''' sets the maker fields, so they keep their stored values. If the load fails, nothing is saved
    ''' and a load error message is set.
    ''' </summary>
    Private Function DoSave() As Boolean
        ' The key is read again here: a positive key updates the stored record, and any other
        ' value inserts a new one.
        lMainKey = G_objService.SB_MyVal(Me.Request("MainKey"))
        If lMainKey > 0 Then
            finBank.SetService(Me.G_objService)
            finBank.ObjStatus = SysConst.SysObjStatusConstants.stEdit
            If finBank.LoadFromDB(lMainKey) = True Then

                SaveToObj()
                finBank.LatestDate = Now()
                finBank.LatestPersonNo = Me.G_objService.LG_GetParaStr(101)
                If finBank.SaveToDB = True Then
                    Dim bankDtl As New Tatium.AWFinMain.FinBank
                    bankDtl.SetService(Me.G_objService)
                 
                    ' Bank cash totals for this key are recalculated only after an update, through
                    ' a separate FinBank object; new records skip this step.
                    bankDtl.RecalculateBankCash(lMainKey)
                   
                    ' The alert is followed by a redirect to the same path with MainKey set, so
                    ' the page reopens the saved record and later saves take the edit branch.
                    Me.Response.Write("<script>alert('Save Successfully!');window.location.href='" & Me.Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & finBank.BankCashID & "';</script>")
                   
                Else
                    m_strErrorMsg = "Save Data Error!" & finBank.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Load Data Error!" & finBank.ErrorMessage
            End If
        Else
            finBank.SetService(Me.G_objService)
            ' The object is reset first, so the new record starts from cleared values before the
            ' form is copied in.
            finBank.ClearData(False)
            finBank.ObjStatus = SysConst.SysObjStatusConstants.stNew
            SaveToObj()
            finBank.LatestDate = Now()
            finBank.LatestPersonNo = Me.G_objService.LG_GetParaStr(101)
            ' This replaces the code copied from the form by SaveToObj with a new flow number, so
            ' a typed code is ignored for new records.
            finBank.BankCashCode = Me.G_objService.FL_GenerateFlowNo(1500, "")
            If finBank.SaveToDB = True Then

                Me.Response.Write("<script>alert('Save Successfully!');window.location.href='" & Me.Request.Url.GetLeftPart(UriPartial.Path).ToString & "?MainKey=" & finBank.BankCashID & "';</script>")
            Else
                m_strErrorMsg = "Save Data Error!" & finBank.ErrorMessage
            End If
        End If

    End Function
    ''' <summary>
    ''' Fills each form control from finBank; SaveToObj does the reverse except for the maker and
    ''' latest person and date fields, which are only shown here.
    ''' </summary>
    Private Sub ShowFrObj()
        mtCdtDbtObjectNo.Value = finBank.CdtDbtObjectNo
        txtCdtDbtObjectName.Value = finBank.CdtDbtObjectName
        txtBankCashCode.Value = finBank.BankCashCode
        mtMakingPersonNo.Value = finBank.MakingPersonNo
        dtMakingDate.Value = finBank.MakingDate
        mtBankNo.Value = finBank.BankNo
        mtLatestPersonNo.Value = finBank.LatestPersonNo
        dtLatestDate.Value = finBank.LatestDate
        ctBankType.Value = finBank.BankType
        ctFrmType.Value = finBank.FrmType
        mtDepartmentNo.Value = finBank.DepartmentNo
        mtSectionNo.Value = finBank.SectionNo
        ctCdtDbtType.Value = finBank.CdtDbtType
        dtBankDate.Value = finBank.BankDate
        ctSettledType.Value = finBank.SettledType
        txtBankNumber.Value = finBank.BankNumber
        ctBankCurrency.Value = finBank.BankCurrency
        nmBankAmount.Value = finBank.BankAmount
        nmOverFeeAmount.Value = finBank.OverFeeAmount
        txtSubVoucherCode.Value = finBank.SubVoucherCode
        txtBankRemark.Value = finBank.BankRemark
        txtAccountRemark.Value = finBank.AccountRemark
        dtBegindate.Value = finBank.Begindate
        ctEffectFlag.Value = finBank.EffectFlag


    End Sub
    ''' <summary>
    ''' Keep this list in step with ShowFrObj: a shown field not copied here keeps its stored value
    ''' on edit and its cleared value on insert.
    ''' </summary>
    Private Sub SaveToObj()
        finBank.CdtDbtObjectNo = mtCdtDbtObjectNo.Value
        finBank.CdtDbtObjectName = txtCdtDbtObjectName.Value
        finBank.BankCashCode = txtBankCashCode.Value
        finBank.BankNo = mtBankNo.Value
        finBank.BankType = ctBankType.Value
        finBank.FrmType = ctFrmType.Value
        finBank.DepartmentNo = mtDepartmentNo.Value
        finBank.SectionNo = mtSectionNo.Value
        finBank.CdtDbtType = ctCdtDbtType.Value
        finBank.BankDate = dtBankDate.Value
        finBank.SettledType = ctSettledType.Value
        finBank.BankNumber = txtBankNumber.Value
        finBank.BankCurrency = ctBankCurrency.Value
        finBank.BankAmount = nmBankAmount.Value
        finBank.OverFeeAmount = nmOverFeeAmount.Value
        finBank.SubVoucherCode = txtSubVoucherCode.Value
        finBank.BankRemark = txtBankRemark.Value
        finBank.AccountRemark = txtAccountRemark.Value
        finBank.Begindate = dtBegindate.Value
        finBank.EffectFlag = ctEffectFlag.Value

    End Sub
    Private Sub PrvCheck()

    End Sub

End Class
