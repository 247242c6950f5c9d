' Loads, shows and saves one CRM contact record through a web form, using the shared oCRMContact
' object to carry data between the form controls and the database. Page_Load reads the base key,
' project-object key and record key from the request. When a project-object key is given, the base
' key is looked up from that project object. On the first request, ShowFrObj copies a loaded
' record, or a blank object for a new one, into the controls. Saving copies the controls back with
' SaveToObj, checks the mobile number for duplicates, then either updates the loaded record or
' creates a new key.
Imports AWSysBase.DBTREEClass

Public Class CRMContactRec
    Inherits AWWebSvrCtl.SysPageBase


    ''' <summary>
    ''' A new object is created on every request, so each handler must load or fill it after
    ''' Page_Load has called SetService.
    ''' </summary>
    Dim oCRMContact As New AWCRMBase.CRMContact
    Dim strCRMBaseNo As String
    Dim strCRMProObjectNo As String
    Dim strCRMContactNo As String

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oCRMContact.SetService(G_objService)

        strCRMBaseNo = G_objService.SB_MyTrim(Request("CRMBaseNo"))
        strCRMProObjectNo = G_objService.SB_MyTrim(Request("CRMProObjectNo"))
        strCRMContactNo = G_objService.SB_MyTrim(Request("MainKey"))
        ' A base key passed directly is kept only when no project-object key is given, because the
        ' lookup below overwrites it.
        If strCRMBaseNo.Length > 0 Then oCRMContact.CRMBaseNo = strCRMBaseNo
        If strCRMProObjectNo.Length > 0 Then
            oCRMContact.CRMProObjectNo = strCRMProObjectNo


            Dim strSql As String = ""
            Dim tbBase As DataTable = Nothing
            ' Quotes are doubled so that a key containing an apostrophe stays inside the SQL
            ' string literal.
            strSql = "Select CRMBaseNo From CRMProObject Where CRMProObjectNo='" & Replace(strCRMProObjectNo, "'", "''") & "'"
            tbBase = G_objService.DB_ExecSelectSQLTable(strSql, False)
            If tbBase.Rows.Count > 0 Then
                oCRMContact.CRMBaseNo = CStr(tbBase.Rows(0)("CRMBaseNo"))
            Else
                ' Exit Sub here skips the record load, the button caption setup and PrvCheck.
                m_strErrorMsg = "当前为新增页面不允许新增数据"
                Exit Sub
            End If
        End If
        ' Controls are filled only on the first request. On postback they keep the user's input,
        ' and the object stays empty until the save handler loads it.
        If IsPostBack = False Then
            If strCRMContactNo.Length > 0 Then
                If oCRMContact.LoadFromDB(strCRMContactNo) = True Then
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oCRMContact.ErrorMessage
                    Response.Write(oCRMContact.ErrorMessage)
                End If
            Else
                '新增
                Call ShowFrObj()
            End If
        Else

        End If
        Me.m_lInputChkIdx = 7001
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        ' Runs on every request, including postbacks, and passes the object to the base page's
        ' PageChkPrvObject with 0.
        Call PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim bolOK As Boolean
        bolOK = True
        Dim strSql As String
        Dim strsql1 As String
        ' Finds other contacts in the same base with the same mobile number, leaving out the
        ' current record. For a new record the key is empty, so no row is left out by key.
        strSql = "Select CRMContactNo From CRMContact Where CRMContactNo<>'" & Replace(strCRMContactNo, "'", "''") & "' and  CRMBaseNo='" & Replace(mtCRMBaseNo.Value, "'", "''") & "' And Mobile='" & Replace(txtMobile.Value, "'", "''") & "'"
        strsql1 = "select CRMcontactNo from CRMConTact where CRMProObjectNo<>'" & Replace(strCRMContactNo, "'", "''") & "' and Mobile='" & Replace(txtMobile.Value, "'", "''") & "' and  CRMProObjectNo='" & Replace(mtCRMProObjectNo.Value, "'", "''") & "'"
        If strCRMContactNo.Length > 0 Then
            If oCRMContact.LoadFromDB(strCRMContactNo) = True Then
                ' The duplicate check runs only when the mobile number changed, so re-saving a
                ' record whose number is unchanged skips it.
                If oCRMContact.Mobile <> txtMobile.Value Then
                    If G_objService.DB_ExecSelectSQLTable(strSql, False).Rows.Count > 0 Then
                        ' A duplicate in the base is accepted when the request had no
                        ' project-object key. Otherwise a match from strsql1 clears the base key
                        ' field when a project object is set, and no match stops the save with an
                        ' error.
                        If strCRMProObjectNo <> "" Then
                            If G_objService.DB_ExecSelectSQLTable(strsql1, False).Rows.Count > 0 Then
                                If mtCRMProObjectNo.Value <> "" Then
                                    mtCRMBaseNo.Value = ""

                                End If
                            Else
                                m_strErrorMsg = "该手机用户已存在!"
                                Exit Sub
                            End If


                        End If
                    End If

                End If

                Call SaveToObj()
                If oCRMContact.SaveToDB = True Then
                    ' After a successful update the view-state status is reset to normal.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.DB_OBJSTATUS_NORMAL
                Else
                    m_strErrorMsg = "objStatus=" & CStr(oCRMContact.ObjStatus) & "Save Data Error!" & oCRMContact.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oCRMContact.ErrorMessage & "Key=" & strCRMContactNo
            End If
        Else
            ' For a new record, a duplicate in the base with no project object stops the save.
            ' With a project object, a duplicate there too stops it; otherwise the base key is
            ' cleared and the contact is saved with an empty base key.
            If G_objService.DB_ExecSelectSQLTable(strSql, False).Rows.Count > 0 Then
                If mtCRMProObjectNo.Value <> "" Then
                    If G_objService.DB_ExecSelectSQLTable(strsql1, False).Rows.Count > 0 Then
                        m_strErrorMsg = "该手机用户已存在!"
                        Exit Sub
                    Else
                        mtCRMBaseNo.Value = ""
                    End If
                Else
                    m_strErrorMsg = "该手机用户已存在!"
                    Exit Sub
                End If
            Else
            End If

            Call SaveToObj()
            ' The key is made after SaveToObj, because SaveToObj overwrites CRMContactNo with the
            ' form field, which is empty for a new record.
            oCRMContact.CRMContactNo = oCRMContact.makeCRMContactNo()
            oCRMContact.ValidFlag = 1
            If oCRMContact.SaveToDB = True Then
                Call PageAfterSaveInit(oCRMContact.CRMContactNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oCRMContact.ErrorMessage

            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors SaveToObj field for field, so adding a field means editing both. A postal code
    ''' stored as 0 shows as "0".
    ''' </summary>
    Private Sub ShowFrObj()
        txtCRMContactNo.Value = oCRMContact.CRMContactNo
        txtContactsNameC.Value = oCRMContact.ContactsNameC
        txtContactsNameE.Value = oCRMContact.ContactsNameE
        txtTel.Value = oCRMContact.Tel
        txtMobile.Value = oCRMContact.Mobile
        txtEmail.Value = oCRMContact.Email
        mtDepartmentNo.Value = oCRMContact.DepartmentNo
        txtPosition.Value = oCRMContact.Position
        ctSex.Value = oCRMContact.Sex
        dtBrithday.Value = oCRMContact.Brithday
        ctBusinessType.Value = oCRMContact.BusinessType
        txtPostalCode.Value = CStr(oCRMContact.PostalCode)
        txtFamilyAddress.Value = oCRMContact.FamilyAddress
        txtSalesContactsNote.Value = oCRMContact.SalesContactsNote
        mtCRMBaseNo.Value = oCRMContact.CRMBaseNo
        mtCRMProObjectNo.Value = oCRMContact.CRMProObjectNo

    End Sub

    Private Sub SaveToObj()

        oCRMContact.CRMContactNo = txtCRMContactNo.Value
        oCRMContact.ContactsNameC = txtContactsNameC.Value
        oCRMContact.ContactsNameE = txtContactsNameE.Value
        oCRMContact.Tel = txtTel.Value
        oCRMContact.Mobile = txtMobile.Value
        oCRMContact.Email = txtEmail.Value
        oCRMContact.DepartmentNo = mtDepartmentNo.Value
        oCRMContact.Position = txtPosition.Value
        oCRMContact.Sex = ctSex.Value
        oCRMContact.Brithday = dtBrithday.Value
        oCRMContact.BusinessType = ctBusinessType.Value
        ' An empty postal code is stored as 0. The field is a number, so "012345" is stored as 12345.
        oCRMContact.PostalCode = G_objService.SB_MyVal(txtPostalCode.Value)
        oCRMContact.FamilyAddress = txtFamilyAddress.Value
        oCRMContact.SalesContactsNote = txtSalesContactsNote.Value
        oCRMContact.CRMBaseNo = mtCRMBaseNo.Value
        oCRMContact.CRMProObjectNo = mtCRMProObjectNo.Value

    End Sub

    Private Sub PrvCheck()
        Me.PageChkPrvObject(0, oCRMContact)
    End Sub

End Class
