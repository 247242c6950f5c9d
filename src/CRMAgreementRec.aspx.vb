' Code-behind for an agreement record form. Page_Load reads base, project-object and agreement
' keys from the request and fills the shared oCRMAgreement object with base details looked up in
' the database. On a first request it either loads an existing agreement or sets defaults for a
' new one, and ShowFrObj then copies the object into the controls. On save, BtnSave_ServerClick
' checks the deadline dates, copies the controls back through SaveToObj and writes the agreement,
' generating a number and rejecting duplicates when the record is new. After each successful save,
' MakeCRMContact records the form's contact details against the customer base.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWSvcMain
Public Class CRMAgreementRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Created with each page instance, so every request, postbacks included, starts from a fresh
    ''' object that Page_Load and the save handler fill again.
    ''' </summary>
    Private oCRMAgreement As New AWCRMBase.CRMAgreement
    Private strCRMBaseNo As String
    Public strCRMProObjectNo, strCRMAgreementNo As String
    Public strMyNewIndex As String = ""
    ''' <summary>
    ''' These two public index fields are filled only when an existing agreement loads on a first
    ''' request; on postbacks and for new agreements they stay empty.
    ''' </summary>
    Public strMyAgreementIndex As String = ""
    Public strMyAgreementIndexNew As String = ""
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oCRMAgreement.SetService(G_objService)
        strCRMBaseNo = G_objService.SB_MyTrim(Request.Item("CRMBaseNo"))
        strCRMProObjectNo = G_objService.SB_MyTrim(Request.Item("CRMProObjectNo"))
        strCRMAgreementNo = G_objService.SB_MyTrim(Request.Item("MainKey"))
        Dim strSQL As String = ""
        Dim oData As DataTable = Nothing
        ' A base number from the request is applied first; a project object given below replaces
        ' it with that object's own base.
        If strCRMBaseNo.Length > 0 Then
            oCRMAgreement.CRMBaseNo = strCRMBaseNo
        End If
        If strCRMProObjectNo.Length > 0 Then

            oCRMAgreement.CRMProObjectNo = strCRMProObjectNo
            strSQL = ""
            oData = Nothing
            ' Single quotes are doubled so the value stays inside the SQL literal, e.g. ab'c
            ' becomes ab''c. The join fetches the owning base's number and unified social code.
            strSQL = "Select CRMProObject.CRMBaseNo,UnifiedsocialCode " & _
                     "From CRMProObject Inner Join CRMBase On CRMProObject.CRMBaseNo = CRMBase.CRMBaseNo Where CRMProObjectNo='" & Replace(strCRMProObjectNo, "'", "''") & "'"
            oData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If oData.Rows.Count > 0 Then
                oCRMAgreement.CRMBaseNo = oData.Rows(0).Item("CRMBaseNo")
                oCRMAgreement.UnifiedsocialCode = Convert.ToString(oData.Rows(0).Item("UnifiedsocialCode"))
            End If

        End If

        ' This runs after the project-object lookup. When both keys are given, the social code
        ' comes from the request's base row, while CRMBaseNo stays the one read from the project
        ' object.
        If strCRMBaseNo.Length > 0 Then
            strSQL = ""
            oData = Nothing
            strSQL = "Select CRMBaseNo,UnifiedsocialCode From CRMBase Where CRMBaseNo='" & Replace(strCRMBaseNo, "'", "''") & "'"
            oData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If oData.Rows.Count > 0 Then
                oCRMAgreement.UnifiedsocialCode = Convert.ToString(oData.Rows(0).Item("UnifiedsocialCode"))
            End If
        End If


        ' Controls are filled from the object only on the first request; postbacks leave them
        ' alone so the save handler can read what was submitted.
        If Not IsPostBack Then
            If strCRMAgreementNo.Length > 0 Then
                If oCRMAgreement.LoadFromDB(strCRMAgreementNo) = True Then
                    ShowFrObj()
                    strMyAgreementIndex = oCRMAgreement.AgreementIndex
                    strMyAgreementIndexNew = oCRMAgreement.AgreementIndexNew
                    ' The number box is handed to PageLockCtrl because that number is the key the
                    ' save handler reloads the record by.
                    PageLockCtrl(txtCRMAgreementNo)
                Else
                    ' On a failed load the error text is both kept in m_strErrorMsg and written
                    ' straight into the response.
                    m_strErrorMsg = "Load Data Error!" & oCRMAgreement.ErrorMessage
                    Response.Write(oCRMAgreement.ErrorMessage)
                End If
            Else
                ' Defaults for a new agreement are category and range 1, the current time
                ' formatted as text for the making date, and the making person taken from a
                ' service parameter.
                oCRMAgreement.AgreementCategory = 1
                oCRMAgreement.AgreementRange = 1
                oCRMAgreement.MakingDate = Format(Now(), "yyyy-MM-dd HH:mm:ss")
                oCRMAgreement.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()
            End If
        Else

        End If

        Dim oMTSection As New AWSvcMain.MTSection
        oMTSection.SetService(G_objService)
        ' This runs after ShowFrObj, so the section's ClassNo goes onto mtSalesAffiliatedNo too,
        ' from which the save reads it.
        If oMTSection.LoadFromDB(oCRMAgreement.SessionNo) Then
            oCRMAgreement.SalesAffiliatedNo = oMTSection.ClassNo
            mtSalesAffiliatedNo.Value = oMTSection.ClassNo

        End If
        CtlTabExt1.FormPageIndex = 4003
        CtlTabExt1.set_TabPara(0, strCRMAgreementNo)
        mtSessionNo.SelPara = "SectionNo"
        ' The button caption and tooltip come from caption records rather than fixed text; the
        ' check index and PrvCheck run on every request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        m_lInputChkIdx = 7003
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Dim strSQL As String
        Dim oData As DataTable
        ' The order check runs only when both dates are past the floor value. An end date earlier
        ' than the start gives a negative file-time difference, sets the error and stops before
        ' anything is saved; equal dates pass.
        If dtDeadlineEndDate.Value > "1900-01-01" And dtDeadlineDate.Value > "1900-01-01" Then
            If dtDeadlineEndDate.Value.ToFileTime - dtDeadlineDate.Value.ToFileTime < 0 Then
                m_strErrorMsg = "协议截至日期不能小于协议开始日期"
                Exit Sub
            End If
        End If
        If strCRMAgreementNo.Length > 0 Then
            ' The stored record is reloaded before SaveToObj overlays the form values, so object
            ' fields not mapped to a control keep their database values.
            If oCRMAgreement.LoadFromDB(strCRMAgreementNo) = True Then
                strSQL = ""
                oData = Nothing
                SaveToObj()
                If oCRMAgreement.SaveToDB() = True Then
                    MakeCRMContact()
                    ' After a successful update the view state marks the object as an old record.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.gc_iOld
                Else
                    m_strErrorMsg = "objStatus=" & oCRMAgreement.ObjStatus & "Save Data Error!" & oCRMAgreement.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oCRMAgreement.ErrorMessage & "Key=" & strCRMAgreementNo
            End If
        Else
            SaveToObj()
            ' For a new agreement, the number typed into txtCRMAgreementNo is replaced by one
            ' built from the name type and agreement type selections.
            oCRMAgreement.CRMAgreementNo = oCRMAgreement.makeQuotedPriceCode(ctAgreementNameType.Value, ctCRMAgreementType.Value)

            ' The generated number is looked up first; if any row already has it, the save stops
            ' with an error message about the duplicate number.
            strSQL = "select  * from  CRMAgreement where CRMAgreementNo='" & Replace(oCRMAgreement.CRMAgreementNo, "'", "''") & "'"
            oData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If oData IsNot Nothing Then
                If oData.Rows.Count > 0 Then
                    m_strErrorMsg = "协议编号已存在，请检查"
                    Exit Sub
                End If

            End If


            If oCRMAgreement.SaveToDB() = True Then
                MakeCRMContact()
                ' Only new agreements go through PageAfterSaveInit, with the generated number as
                ' the key.
                PageAfterSaveInit(oCRMAgreement.CRMAgreementNo, "", 0)
            Else


                m_strErrorMsg = "Save Data Error!" & oCRMAgreement.ErrorMessage
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies each mapped field from oCRMAgreement into its control. SaveToObj copies them back the
    ''' other way, so a field added to one should be added to the other.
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
        ctContractStates.Value = oCRMAgreement.ContractStates
        mtCompanyNo.Value = oCRMAgreement.CompanyNo
        ctAgreementCategory.Value = oCRMAgreement.AgreementCategory
        ctCRMContractTemplate.Value = oCRMAgreement.CRMContractTemplate
    End Sub
    ''' <summary>
    ''' Reads the controls into oCRMAgreement without checking them; the caller decides whether the
    ''' stored record was reloaded first.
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
        oCRMAgreement.DelayDate = dtDelayDate.Value
        oCRMAgreement.AgreementNameType = ctAgreementNameType.Value
        oCRMAgreement.CustomerContractNo = txtCustomerContractNo.Value
        oCRMAgreement.ContractStates = ctContractStates.Value
        oCRMAgreement.CompanyNo = mtCompanyNo.Value
        oCRMAgreement.AgreementCategory = ctAgreementCategory.Value
        oCRMAgreement.CRMContractTemplate = ctCRMContractTemplate.Value
    End Sub
    ''' <summary>
    ''' Hands the agreement object to PageChkPrvObject with index 0; Page_Load calls this last,
    ''' after the object has been filled.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(0, oCRMAgreement)
    End Sub
    ''' <summary>
    ''' Creates or updates a contact under the agreement's base, matched on base number plus mobile
    ''' equal to txtTel. Without a base number or a phone nothing is written.
    ''' </summary>
    Private Sub MakeCRMContact()
        Dim strSQL As String
        Dim oData As DataTable

        Dim oCRMContact As New AWCRMBase.CRMContact
        oCRMContact.SetService(G_objService)
        ' Reads the controls directly rather than oCRMAgreement, which holds the same values once
        ' SaveToObj has run.
        If mtCRMBaseNo.Value.Length > 0 And txtTel.Value.Length > 0 Then
            strSQL = "Select CRMContactNo From CRMContact Where CRMBaseNo='" & Replace(mtCRMBaseNo.Value, "'", "''") & "' And Mobile='" & Replace(txtTel.Value, "'", "''") & "'"
            oData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            ' When several contacts match, only the first row is updated. Mobile is rewritten with
            ' the same value it was matched on, so in effect only the name and email change.
            If oData.Rows.Count > 0 Then
                G_objService.DB_ExecUpdateSQL("Update CRMContact Set " &
                                               "Mobile='" & Replace(txtTel.Value, "'", "''") & "'," &
                                               "ContactsNameC='" & Replace(txtContactor.Value, "'", "''") & "'," &
                                               "Email='" & Replace(txtMail.Value, "'", "''") & "' " &
                                               "Where CRMContactNo='" & oData.Rows(0).Item("CRMContactNo") & "'", False)
                Exit Sub
            End If
            ' With no match, a fresh contact is cleared, marked valid with flag 1 and given a
            ' number from the service's flow-number generator before the form's values are copied
            ' in.
            oCRMContact.ClearData(False)
            oCRMContact.ValidFlag = 1
            oCRMContact.CRMContactNo = G_objService.FL_GenerateFlowNo(1402, "")

            oCRMContact.Mobile = txtTel.Value
            oCRMContact.ContactsNameC = txtContactor.Value
            oCRMContact.Email = txtMail.Value
            oCRMContact.CRMBaseNo = mtCRMBaseNo.Value
            oCRMContact.SaveToDB()

        End If
    End Sub
End Class
