' A form page for creating or editing one agreement supplement record, which belongs to the
' agreement number passed in the query string. On first load, a positive MainKey loads the stored
' record into the controls. Otherwise a new record is prepared with a generated code, the
' agreement number, the current time and a login parameter, and then shown. On save, an existing
' record is reloaded before the form values are copied onto it and written back; a new record is
' written and its ID is handed to PageAfterSaveInit. ShowFrObj and SaveToObj map the same five
' fields in opposite directions, so a field added to one must be added to the other to round-trip.
Imports AWCRMBase
Imports AWSysBase.SysConst

Public Class CRMAgreementSupRec
    Inherits AWWebSvrCtl.SysPageBase
    Private oCRMAgreementSup As CRMAgreementSup = New CRMAgreementSup()
    Private strCRMAgreementNo As String = ""
    Private lCRMAgreementSupID As Integer = 0

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oCRMAgreementSup.SetService(G_objService)
        Me.strCRMAgreementNo = G_objService.SB_MyTrim(Request("CRMAgreementNo"))
        ' A key that is not positive, including a missing one if SB_MyVal yields zero, sends the
        ' page down the new-record branch below.
        Me.lCRMAgreementSupID = CInt(G_objService.SB_MyVal(Request("MainKey")))

        If Me.IsPostBack = False Then
            If Me.lCRMAgreementSupID > 0 Then
                If oCRMAgreementSup.LoadFromDB(Me.lCRMAgreementSupID) = True Then
                    Call Me.ShowFrObj()
                Else
                    Me.m_strErrorMsg = "Load Data Error!" + oCRMAgreementSup.ErrorMessage
                    Response.Write(oCRMAgreementSup.ErrorMessage)
                End If
            Else
                Dim strTemp As String
                Dim intlen As Integer
                intlen = Len(strCRMAgreementNo)
                ' The filter picks existing codes that start with the agreement number and are
                ' exactly three characters longer. For number "A123" (length 4) it matches codes
                ' of length 7 such as "A123-01", which is the number, a dash and a two-digit
                ' suffix.
                strTemp = G_objService.SB_GetNextIndex("CRMAgreementSup", "CRMAgreementSupCode", "substring(CRMAgreementSupCode,1," & intlen & ")='" & strCRMAgreementNo.Replace("'", "''") & "'and len(CRMAgreementSupCode)=" & intlen + 3, "01")
                Dim strCRMAgreementSupCode As String = ""
                ' A result longer than four characters is taken as a complete code. A short one is
                ' treated as a suffix: "02" becomes "A123-02".
                If strTemp.Length > 4 Then
                    strCRMAgreementSupCode = strTemp
                Else
                    strCRMAgreementSupCode = Me.strCRMAgreementNo + "-" + strTemp
                End If
                oCRMAgreementSup.CRMAgreementSupCode = strCRMAgreementSupCode
                oCRMAgreementSup.CRMAgreementNo = Me.strCRMAgreementNo
                oCRMAgreementSup.MakingDate = Now()
                oCRMAgreementSup.MakingPersonNo = G_objService.LG_GetParaStr(101)

                Me.ShowFrObj()
            End If
        Else
        End If
        ' Runs on every request, postbacks included, so the check index and button caption and
        ' tooltip are always set before the permission check.
        Me.m_lInputChkIdx = 7004
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        Me.PrvCheck()
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' The page object starts fresh on each request. Reloading the stored record before
        ' SaveToObj keeps the properties the form does not edit at their database values.
        Me.lCRMAgreementSupID = CInt(G_objService.SB_MyVal(Request("MainKey")))
        If Me.lCRMAgreementSupID > 0 Then
            If oCRMAgreementSup.LoadFromDB(Me.lCRMAgreementSupID) = True Then
                Me.SaveToObj()
                If oCRMAgreementSup.SaveToDB() Then
                    ' Records in view state that the object is now in its loaded state after a
                    ' successful update.
                    Me.ViewState("VS_ObjStatus") = SysObjStatusConstants.SysObjStatus_Loaded
                Else
                    Me.m_strErrorMsg = "objStatus=" & Convert.ToString(CType(oCRMAgreementSup.ObjStatus, Integer)) & "Save Data Error!" + oCRMAgreementSup.ErrorMessage
                End If
            Else
                Me.m_strErrorMsg = "Save Data But Load Error!" + oCRMAgreementSup.ErrorMessage & "Key=" & Me.lCRMAgreementSupID
            End If
        Else
            ' strCRMAgreementNo was already filled by Page_Load, which runs before this click
            ' handler.
            oCRMAgreementSup.CRMAgreementNo = Me.strCRMAgreementNo
            Me.SaveToObj()
            If oCRMAgreementSup.SaveToDB Then
                ' Only the new record's ID is passed on after the first successful save.
                Me.PageAfterSaveInit(CStr(oCRMAgreementSup.AgreementSupID), "", 0)
            Else
                Me.m_strErrorMsg = "Save Data Error!" + oCRMAgreementSup.ErrorMessage
            End If
        End If
    End Sub
    Private Sub ShowFrObj()
        Me.txtCRMAgreementSupCode.Value = oCRMAgreementSup.CRMAgreementSupCode
        Me.txtCRMAgreementContent.Value = oCRMAgreementSup.CRMAgreementContent
        Me.mtCRMAgreementOpNo.Value = oCRMAgreementSup.CRMAgreementOpNo
        Me.mtMakingPersonNo.Value = oCRMAgreementSup.MakingPersonNo
        Me.dtMakingDate.Value = oCRMAgreementSup.MakingDate
    End Sub
    Private Sub SaveToObj()
        oCRMAgreementSup.CRMAgreementSupCode = Me.txtCRMAgreementSupCode.Value
        oCRMAgreementSup.CRMAgreementContent = Me.txtCRMAgreementContent.Value
        oCRMAgreementSup.CRMAgreementOpNo = Me.mtCRMAgreementOpNo.Value
        oCRMAgreementSup.MakingPersonNo = Me.mtMakingPersonNo.Value
        oCRMAgreementSup.MakingDate = Me.dtMakingDate.Value
    End Sub
    Private Sub PrvCheck()
        'CRM权限控制
        Me.PageChkPrvObject(0, oCRMAgreementSup)
    End Sub
End Class
