' A web page for entering a CRM agreement, either editing one by MainKey or starting a numbered
' sub-agreement from the agreement named by CRMAgreementNo. All data passes through the single
' oCRMAgreement object: Page_Load fills it and ShowFrObj copies it into the controls, while
' BtnSave_ServerClick copies the controls back with SaveToObj before SaveToDB. After each
' successful save, MakeCRMContact brings a contact row in line with the agreement's contact
' fields. The page object is rebuilt on every request, so on postback the agreement's values come
' from the posted controls or a fresh load, not from the earlier request.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWWebSvrCtl.CustomControls
Imports AWWebSvrCtl
Imports AWSvcMain
Imports System.Data
Imports System.Linq
Imports AWCRMBase
Imports AWFMSMain
Imports AWSysPDF
Imports AWFinMain
Imports AWSysBase


Public Class CRMAgreementRecBC
    Inherits SysPageBase
    ''' <summary>
    ''' Created anew with the page on each request; the save handler reloads it by MainKey before
    ''' overwriting it from the form.
    ''' </summary>
    Dim oCRMAgreement As New AWCRMBase.CRMAgreement
    Dim strCRMBaseNo As String
    Public strCRMProObjectNo As String
    Public strCRMAgreementNo As String
    Public strMyNewIndex As String = ""
    Public strMyAgreementIndex As String = ""
    Public strMyAgreementIndexNew As String = ""
    Public strMainKey As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oCRMAgreement.SetService(G_objService)
        strCRMBaseNo = G_objService.SB_MyTrim(Request("CRMBaseNo"))
        strCRMAgreementNo = G_objService.SB_MyTrim(Request("CRMAgreementNo"))
        strMainKey = G_objService.SB_MyTrim(Request("MainKey"))

        If strCRMBaseNo.Length > 0 Then
            oCRMAgreement.CRMBaseNo = strCRMBaseNo
        End If
        If Not IsNothing(strCRMBaseNo) Then
            If strCRMBaseNo.Length > 0 Then
                Dim strSQL As String = ""
                Dim oDT As DataTable = Nothing
                ' Single quotes are doubled so the customer number stays inside the SQL string
                ' literal.
                strSQL = "Select CRMBaseNo,UnifiedsocialCode From CRMBase Where CRMBaseNo='" & Replace(strCRMBaseNo, "'", "''") & "'"
                oDT = G_objService.DB_ExecSelectSQLTable(strSQL, False)

                ' When no customer row matches, UnifiedsocialCode keeps whatever the object
                ' already holds.
                If oDT.Rows.Count > 0 Then
                    oCRMAgreement.UnifiedsocialCode = Convert.ToString(oDT.Rows(0)("UnifiedsocialCode"))
                End If
            End If
        End If
        ' Records are loaded and defaults are set only on the first request; a postback works from
        ' the posted controls.
        If IsPostBack = False Then
            If strMainKey.Length > 0 Then
                ' On a failed load, the error is written straight into the response and the
                ' controls are left unfilled.
                If Not oCRMAgreement.LoadFromDB(strMainKey) Then
                    m_strErrorMsg = "Load Data Error!" & oCRMAgreement.ErrorMessage
                    Response.Write(oCRMAgreement.ErrorMessage)
                Else
                    ShowFrObj()
                    strMyAgreementIndex = oCRMAgreement.AgreementIndex
                    strMyAgreementIndexNew = oCRMAgreement.AgreementIndexNew
                    ' While editing, the agreement number is locked because it is the record's
                    ' key.
                    PageLockCtrl(txtCRMAgreementNo)
                End If
            Else
                ' The parent agreement is loaded without checking the result, and its number
                ' becomes the new record's original agreement number.
                oCRMAgreement.LoadFromDB(strCRMAgreementNo)
                oCRMAgreement.CRMOriginalAgreementNo = oCRMAgreement.CRMAgreementNo
                Dim intNum As Integer
                intNum = Len(strCRMAgreementNo)
                Dim strNo As String
                Dim strNewNo As String = ""
                ' Finds the next index among agreements whose number starts with the parent number
                ' and is exactly three characters longer (parent plus "-" plus two digits),
                ' starting from "01". For parent "A100", intNum is 4, so rows such as "A100-01" of
                ' length 7 are matched; intNum + 3 is added before the concatenation.
                strNo = G_objService.SB_GetNextIndex("CRMAgreement", "CRMAgreementNo", "substring(CRMAgreementNo,1," & intNum & ")='" & Replace(strCRMAgreementNo, "'", "''") & "'and len(CRMAgreementNo)=" & intNum + 3, "01")
                ' A result longer than four characters is taken as the full number; a shorter one
                ' is a suffix, so "02" gives "A100-02".
                If strNo.Length > 4 Then
                    strNewNo = strNo
                Else
                    strNewNo = strCRMAgreementNo & "-" & strNo
                End If
                oCRMAgreement.CRMAgreementNo = strNewNo
                ' Fixed starting values for a new sub-agreement; ShowFrObj puts both of them
                ' through CInt.
                oCRMAgreement.ContractStates = CStr(1)
                oCRMAgreement.AgreementCategory = CStr(2)

                oCRMAgreement.AgreementRange = 1
                ' Formatting and parsing again drops the sub-second part of the current time.
                oCRMAgreement.MakingDate = CDate(Format(Now(), "yyyy-MM-dd HH:mm:ss"))
                oCRMAgreement.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()

            End If
        End If
        Dim strInvisibleCode As String = ""
        ' Tab code 101 is passed as invisible whenever there is an original agreement number,
        ' taken from the object or from the posted control, since on postback only the control
        ' carries it. Further codes would be joined by commas.
        If oCRMAgreement.CRMOriginalAgreementNo <> "" OrElse txtCRMOriginalAgreementNo.Value <> "" Then
            strInvisibleCode = strInvisibleCode & IIf(strInvisibleCode = "", "101", ",101")

        End If

        Dim mySec As New AWSvcMain.MTSection
        mySec.SetService(G_objService)
        ' The sales affiliation is taken from the section's ClassNo whenever the section loads,
        ' onto the form as well, since the save reads it from there.
        If mySec.LoadFromDB(oCRMAgreement.SessionNo) = True Then
            oCRMAgreement.SalesAffiliatedNo = mySec.ClassNo
            mtSalesAffiliatedNo.Value = mySec.ClassNo
        End If
        ' The tab strip is keyed by page index 4003 and receives the record key as its first
        ' parameter.
        CtlTabExt1.FormPageIndex = 4003
        CtlTabExt1.TabPara(0) = strMainKey
        CtlTabExt1.TabInvisible = strInvisibleCode
        mtSessionNo.SelPara = "SectionNo"

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' The input check index is set before PrvCheck runs.
        m_lInputChkIdx = 7003
        PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        ' A date at or before 1900-01-01 counts as empty, so the range is checked only when both
        ' dates are set.
        If dtDeadlineEndDate.Value > CDate("1900-01-01") And dtDeadlineDate.Value > CDate("1900-01-01") Then
            ' ToFileTime gives 100-nanosecond ticks, so the variable holds ticks rather than
            ' seconds; only its sign is used.
            Dim lDiffSeconds As Long = dtDeadlineEndDate.Value.ToFileTime - dtDeadlineDate.Value.ToFileTime
            If lDiffSeconds < 0 Then
                ' The message says the end date may not be earlier than the start date.
                m_strErrorMsg = "协议截至日期不能小于协议开始日期"
                Exit Sub
            End If
        End If
        If strMainKey.Length > 0 Then

            ' Reloading first keeps the stored values of fields that SaveToObj does not copy,
            ' before the form fields overwrite the rest.
            If Not oCRMAgreement.LoadFromDB(strMainKey) Then

                m_strErrorMsg = "Save Data But Load Error!" & oCRMAgreement.ErrorMessage & "Key=" & strMainKey

            Else

                Dim strSQL As String = ""
                Dim oDT As DataTable = Nothing

                SaveToObj()
                If oCRMAgreement.SaveToDB() = True Then
                    MakeCRMContact()
                    ' After a successful save, the page's object status in view state is set back
                    ' to Normal.
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.Normal
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oCRMAgreement.ObjStatus) & "Save Data Error!" & oCRMAgreement.ErrorMessage
                End If

            End If
        Else
            ' A new record is refused when its number already exists. The message asks the user to
            ' check the agreement number.
            SaveToObj()
            Dim strSql As String = "select  * from  CRMAgreement where CRMAgreementNo='" & Replace(oCRMAgreement.CRMAgreementNo, "'", "''") & "'"
            Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(strSql, False)
            ' When the query returns no table, the duplicate check is skipped and the save goes
            ' ahead.
            If dt IsNot Nothing Then
                If dt.Rows.Count > 0 Then
                    m_strErrorMsg = "协议编号已存在，请检查"
                    Exit Sub
                End If
            End If


            If oCRMAgreement.SaveToDB() = True Then
                MakeCRMContact()
                ' After the save, the page is re-initialised with the new agreement number as its
                ' key.
                PageAfterSaveInit(oCRMAgreement.CRMAgreementNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oCRMAgreement.ErrorMessage
            End If

        End If
    End Sub
    ''' <summary>
    ''' Copies every displayed field from the object into its control. ContractStates and
    ''' AgreementCategory are held as strings and converted to integers for their dropdowns.
    ''' </summary>
    Private Sub ShowFrObj()
        ctAgreementNameType.Value = oCRMAgreement.AgreementNameType
        txtCRMAgreementNo.Value = oCRMAgreement.CRMAgreementNo
        txtCRMOriginalAgreementNo.Value = oCRMAgreement.CRMOriginalAgreementNo
        mtAgreementTitle.Value = oCRMAgreement.AgreementTitle
        ctCRMAgreementType.Value = oCRMAgreement.CRMAgreementType
        dtDeadlineDate.Value = oCRMAgreement.DeadlineDate
        dtDeadlineEndDate.Value = oCRMAgreement.DeadlineEndDate
        txtCRMAgreementName.Value = oCRMAgreement.CRMAgreementName
        mtCRMBaseNo.Value = oCRMAgreement.CRMBaseNo
        txtUnifiedsocialCode.Value = oCRMAgreement.UnifiedsocialCode
        mtCRMProObjectNo.Value = oCRMAgreement.CRMProObjectNo
        txtContactor.Value = oCRMAgreement.Contactor
        txtTel.Value = oCRMAgreement.Tel
        txtMail.Value = oCRMAgreement.Mail
        txtAddress.Value = oCRMAgreement.Address
        txtIntroductory.Value = oCRMAgreement.Introductory
        ctPaymentMethod.Value = oCRMAgreement.PaymentMethod
        ctRates.Value = oCRMAgreement.Rates
        txtAnticipatedProfit.Value = oCRMAgreement.AnticipatedProfit
        txtApecialRequirements.Value = oCRMAgreement.ApecialRequirements
        ctAgreementRange.Value = oCRMAgreement.AgreementRange
        mtSessionNo.Value = oCRMAgreement.SessionNo
        mtSalesAffiliatedNo.Value = oCRMAgreement.SalesAffiliatedNo
        mtMakingPersonNo.Value = oCRMAgreement.MakingPersonNo
        dtMakingDate.Value = oCRMAgreement.MakingDate
        mtLastpersonNo.Value = oCRMAgreement.LastpersonNo
        dtLastDate.Value = oCRMAgreement.LastDate
        txtAgreementIndexNew.Value = oCRMAgreement.AgreementIndexNew
        txtAgreementIndex.Value = oCRMAgreement.AgreementIndex
        mtCustomerPersonNo.Value = oCRMAgreement.CustomerPersonNo
        dtDelayDate.Value = oCRMAgreement.DelayDate
        txtCustomerContractNo.Value = oCRMAgreement.CustomerContractNo
        ctContractStates.Value = CInt(oCRMAgreement.ContractStates)
        mtCompanyNo.Value = oCRMAgreement.CompanyNo
        ctAgreementCategory.Value = CInt(oCRMAgreement.AgreementCategory)
        ctCRMContractTemplate.Value = oCRMAgreement.CRMContractTemplate
    End Sub
    ''' <summary>
    ''' ContractStates, AgreementCategory and DelayDate are not read back from the form, so they
    ''' keep whatever the object already holds; when editing, that is the freshly reloaded value.
    ''' </summary>
    Private Sub SaveToObj()
        oCRMAgreement.CRMAgreementNo = txtCRMAgreementNo.Value
        oCRMAgreement.CRMOriginalAgreementNo = txtCRMOriginalAgreementNo.Value
        oCRMAgreement.AgreementTitle = mtAgreementTitle.Value
        oCRMAgreement.CRMAgreementType = ctCRMAgreementType.Value
        oCRMAgreement.DeadlineDate = dtDeadlineDate.Value
        oCRMAgreement.DeadlineEndDate = dtDeadlineEndDate.Value
        oCRMAgreement.CRMAgreementName = txtCRMAgreementName.Value
        oCRMAgreement.CRMBaseNo = mtCRMBaseNo.Value
        oCRMAgreement.UnifiedsocialCode = txtUnifiedsocialCode.Value
        oCRMAgreement.CRMProObjectNo = mtCRMProObjectNo.Value
        oCRMAgreement.Contactor = txtContactor.Value
        oCRMAgreement.Tel = txtTel.Value
        oCRMAgreement.Mail = txtMail.Value
        oCRMAgreement.Address = txtAddress.Value
        oCRMAgreement.Introductory = txtIntroductory.Value
        oCRMAgreement.PaymentMethod = ctPaymentMethod.Value
        oCRMAgreement.Rates = ctRates.Value
        oCRMAgreement.AnticipatedProfit = txtAnticipatedProfit.Value
        oCRMAgreement.ApecialRequirements = txtApecialRequirements.Value
        oCRMAgreement.AgreementRange = ctAgreementRange.Value
        oCRMAgreement.SessionNo = mtSessionNo.Value
        oCRMAgreement.SalesAffiliatedNo = mtSalesAffiliatedNo.Value
        oCRMAgreement.MakingPersonNo = mtMakingPersonNo.Value
        oCRMAgreement.MakingDate = dtMakingDate.Value
        oCRMAgreement.LastpersonNo = mtLastpersonNo.Value
        oCRMAgreement.LastDate = dtLastDate.Value
        oCRMAgreement.AgreementIndexNew = txtAgreementIndexNew.Value
        oCRMAgreement.AgreementIndex = txtAgreementIndex.Value
        oCRMAgreement.CustomerPersonNo = mtCustomerPersonNo.Value
        oCRMAgreement.AgreementNameType = ctAgreementNameType.Value
        oCRMAgreement.CustomerContractNo = txtCustomerContractNo.Value
        oCRMAgreement.CompanyNo = mtCompanyNo.Value
        oCRMAgreement.CRMContractTemplate = ctCRMContractTemplate.Value
    End Sub
    Private Sub PrvCheck()
        ' 实现检查
        PageChkPrvObject(0, oCRMAgreement)
    End Sub

    ''' <summary>
    ''' Keeps one contact per customer and mobile number in step with the agreement's contact
    ''' fields. Nothing happens when no customer is chosen or no phone is given.
    ''' </summary>
    Private Sub MakeCRMContact()

        Dim strSql As String = ""
        Dim odt As DataTable = Nothing
        Dim oContact As New AWCRMBase.CRMContact
        oContact.SetService(G_objService)
        If mtCRMBaseNo.Value.Length > 0 And txtTel.Value.Length > 0 Then
            ' The contact is matched on customer and mobile.
            strSql = "Select CRMContactNo From CRMContact Where CRMBaseNo='" & Replace(mtCRMBaseNo.Value, "'", "''") & "' And Mobile='" & Replace(txtTel.Value, "'", "''") & "'"
            odt = G_objService.DB_ExecSelectSQLTable(strSql, False)
            ' When several contacts match, only the first one is updated; the mobile number is
            ' written back with the value it was matched on.
            If odt.Rows.Count > 0 Then
                G_objService.DB_ExecUpdateSQL("Update CRMContact Set Mobile='" & Replace(txtTel.Value, "'", "''") & "',ContactsNameC='" & Replace(txtContactor.Value, "'", "''") & "',Email='" & Replace(txtMail.Value, "'", "''") & "' Where CRMContactNo='" & odt.Rows(0)("CRMContactNo") & "'", False)
            Else
                ' A new contact gets a flow number from sequence 1402 and is marked valid.
                oContact.ClearData(False)
                oContact.ValidFlag = 1
                oContact.CRMContactNo = G_objService.FL_GenerateFlowNo(1402, "")
                oContact.Mobile = txtTel.Value
                oContact.ContactsNameC = txtContactor.Value
                oContact.Email = txtMail.Value
                oContact.CRMBaseNo = mtCRMBaseNo.Value
                oContact.SaveToDB()
            End If
        End If
    End Sub
End Class
