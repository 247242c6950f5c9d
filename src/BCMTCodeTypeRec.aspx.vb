' Edits one code-type record through a web form, moving values between the page controls and the
' shared oBCMTCodeType object. On the first request Page_Load loads the record when the key is
' positive and shows it through ShowFrObj. With no positive key it shows a new object's values
' instead. On save, SaveToObj copies the controls back, in the reverse of ShowFrObj's mapping, and
' SaveToDB writes the record. An existing record is reloaded before its fields are overwritten,
' while a new record is marked valid and its new CodeTypeID goes to PageAfterSaveInit.
Imports AWSysBase.Basic
Imports AWSysBase
Imports AWTruckBase
Imports AWTruckBase.TkBasic
Imports AWWebSvrCtl
Imports Tatium.AWWMSMain

Public Class BCMTCodeTypeRec
    Inherits SysPageBase
    Public oBCMTCodeType As New BCMTCodeType
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The service is attached on every request, postbacks included, because the save handler
        ' calls LoadFromDB and SaveToDB on this same object.
        oBCMTCodeType.SetService(G_objService)
        ' Controls are filled only on the first request, so on postback they keep the posted
        ' values that SaveToObj reads.
        If IsPostBack = False Then
            If m_lKeyID > 0 Then
                If oBCMTCodeType.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oBCMTCodeType.ErrorMessage
                    Response.Write(oBCMTCodeType.ErrorMessage)
                End If
            Else
                ' Without a positive key the form starts from a freshly constructed object's
                ' values.
                ShowFrObj()
            End If
        Else
            'old stat
        End If
        CtlTabExt1.FormPageIndex = -1
        CtlTabExt1.TabPara(0) = CStr(m_lKeyID)
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        ' This is set just before PrvCheck runs, so the check sees this value.
        m_lInputChkIdx = 45872
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If (m_lKeyID > 0) Then
            ' Reloading first means fields the form does not map keep their stored values, and
            ' only the mapped ones are overwritten.
            If oBCMTCodeType.LoadFromDB(m_lKeyID) = True Then
                ' old Rec
                SaveToObj()
                If oBCMTCodeType.SaveToDB() = True Then
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.EditFromDB
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oBCMTCodeType.ObjStatus) & "Save Data Error!" & oBCMTCodeType.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oBCMTCodeType.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else

            SaveToObj()
            ' A new record is always saved as valid, whatever ctValidFlag held.
            oBCMTCodeType.ValidFlag = 1
            If oBCMTCodeType.SaveToDB() = True Then

                ' CodeTypeID is read only after SaveToDB succeeds and is passed on as the new key.
                PageAfterSaveInit(CStr(oBCMTCodeType.CodeTypeID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oBCMTCodeType.ErrorMessage
            End If
        End If

    End Sub
    Private Sub ShowFrObj()
        txtRemberCode.Value = oBCMTCodeType.RemberCode
        ctValidFlag.Value = CInt(oBCMTCodeType.ValidFlag)

        txtCodeNameC.Value = oBCMTCodeType.CodeNameC
        txtCodeNameE.Value = oBCMTCodeType.CodeNameE
        txtCodeVersion.Value = oBCMTCodeType.CodeVersion
        txtCodeIndex.Value = oBCMTCodeType.CodeIndex
        nmCodeCount.Value = oBCMTCodeType.CodeCount
        txtCodeBegin.Value = oBCMTCodeType.CodeBegin
        txtCodeDescribe.Value = oBCMTCodeType.CodeDescribe
        txtCodeNote.Value = oBCMTCodeType.CodeNote
        txtCodeValue.Value = oBCMTCodeType.CodeValue
        ctCodeType.Value = oBCMTCodeType.CodeType
        txtBelongIdx.Value = oBCMTCodeType.BelongIdx
        txtBelongVel.Value = oBCMTCodeType.BelongVal

    End Sub
    Private Sub SaveToObj()
        oBCMTCodeType.RemberCode = txtRemberCode.Value
        oBCMTCodeType.ValidFlag = CInt(ctValidFlag.Value)

        oBCMTCodeType.CodeNameC = txtCodeNameC.Value
        oBCMTCodeType.CodeNameE = txtCodeNameE.Value
        oBCMTCodeType.CodeVersion = txtCodeVersion.Value
        oBCMTCodeType.CodeIndex = txtCodeIndex.Value
        oBCMTCodeType.CodeCount = CInt(nmCodeCount.Value)
        oBCMTCodeType.CodeBegin = txtCodeBegin.Value
        oBCMTCodeType.CodeDescribe = txtCodeDescribe.Value
        oBCMTCodeType.CodeNote = txtCodeNote.Value
        oBCMTCodeType.CodeValue = txtCodeValue.Value
        oBCMTCodeType.CodeType = ctCodeType.Value
        oBCMTCodeType.BelongIdx = txtBelongIdx.Value
        oBCMTCodeType.BelongVal = txtBelongVel.Value
    End Sub


    Private Sub PrvCheck()
        ' This runs last in Page_Load, after the controls are filled.
        PageChkPrvObject(0, oBCMTCodeType)
    End Sub
End Class
