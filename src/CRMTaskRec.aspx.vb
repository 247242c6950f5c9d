' Edits a single CRM task record through an AWCRMBase.CRMTask business object that is rebuilt on
' every request. On the first request, Page_Load either loads the task named by MainKey and stamps
' its last-change fields, or stamps the making fields for a new task, then ShowFrObj copies the
' object into the form controls. On save, the handler reloads the stored task when a key exists,
' copies the controls back with SaveToObj, and calls SaveToDB. The privilege check runs at the end
' of every load.
Imports AWSysMonthGrp.MonthGrp
Public Class CRMTaskRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new instance is created per request, so any state carried between requests lives in the
    ''' form controls. That is why the save path reloads the task before overwriting it.
    ''' </summary>
    Dim oCRMTask As New AWCRMBase.CRMTask
    Dim strCRMProObjectNo As String
    Dim strCRMTaskNo As String


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        oCRMTask.SetService(G_objService)

        ' This is applied on postbacks too, but SaveToObj later replaces CRMProObjectNo with the
        ' mtCRMProObjectNo control value.
        strCRMProObjectNo = G_objService.SB_MyTrim(Request("CRMProObjectNo"))
        If strCRMProObjectNo.Length > 0 Then
            oCRMTask.CRMProObjectNo = strCRMProObjectNo
        End If

        ' This is read on every request because BtnSave_ServerClick runs after Page_Load and uses
        ' it to choose between update and insert.
        strCRMTaskNo = G_objService.SB_MyTrim(Request("MainKey"))
        If Not IsPostBack Then
            If strCRMTaskNo.Length > 0 Then
                If oCRMTask.LoadFromDB(strCRMTaskNo) Then
                    ' These stamps only change the in-memory object. They reach the database only
                    ' when the shown controls are posted back and copied in by SaveToObj.
                    oCRMTask.LastDate = Now
                    oCRMTask.LastpersonNo = G_objService.LG_GetParaStr(101)
                    ShowFrObj()
                Else
                    ' A failed load keeps the message for the page and also writes the raw object
                    ' error straight into the response.
                    m_strErrorMsg = "Load Data Error!" & oCRMTask.ErrorMessage
                    Response.Write(oCRMTask.ErrorMessage)
                End If
            Else
                oCRMTask.Makingdate = Now
                oCRMTask.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()
            End If

        Else

        End If

        ' Captions are looked up by numeric caption id on every request, including postbacks.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        ' This runs after any load above, so PageChkPrvObject receives the object in its loaded or
        ' stamped state.
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' With a key, the stored record is loaded first so properties absent from the form keep
        ' their database values. SaveToObj then overwrites the mapped ones.
        If strCRMTaskNo.Length > 0 Then
            If oCRMTask.LoadFromDB(strCRMTaskNo) Then
                SaveToObj()
                If oCRMTask.SaveToDB() Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.CST_Sys_ObjStatus_View
                Else
                    m_strErrorMsg = "objStatus=" & CStr(oCRMTask.ObjStatus) & "Save Data Error!" & oCRMTask.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oCRMTask.ErrorMessage & "Key=" & strCRMTaskNo
            End If
        Else
            ' Without a key, the fresh object is filled only from the controls, including the
            ' making stamps shown on the first load.
            SaveToObj()
            If oCRMTask.SaveToDB() Then
                ' The key assigned by the save is passed on so the page can switch to the saved
                ' record.
                PageAfterSaveInit(oCRMTask.CRMTaskNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oCRMTask.ErrorMessage
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each property maps to one control, and SaveToObj mirrors this mapping, so a new field must
    ''' be added to both.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.txtCRMTaskNo.Value = oCRMTask.CRMTaskNo
        Me.mtTaskFunctionaryNo.Value = oCRMTask.TaskFunctionaryNo
        Me.txtTaskContent.Value = oCRMTask.TaskContent
        Me.ctTaskCondition.Value = oCRMTask.TaskCondition
        Me.dtTaskBeginDate.Value = oCRMTask.TaskBeginDate
        Me.dtTaskoverDate.Value = oCRMTask.TaskoverDate
        Me.mtMakingPersonNo.Value = oCRMTask.MakingPersonNo
        Me.dtMakingdate.Value = oCRMTask.Makingdate
        Me.mtLastpersonNo.Value = oCRMTask.LastpersonNo
        Me.dtLastDate.Value = oCRMTask.LastDate
        Me.txtCRMTaskNameC.Value = oCRMTask.CRMTaskNameC
        Me.txtRemberCode.Value = oCRMTask.RemberCode
        Me.txtCRMTaskNameE.value = oCRMTask.CRMTaskNameE
        Me.mtCRMProObjectNo.Value = oCRMTask.CRMProObjectNo
    End Sub
    Private Sub SaveToObj()
        oCRMTask.CRMTaskNo = Me.txtCRMTaskNo.Value
        oCRMTask.TaskFunctionaryNo = Me.mtTaskFunctionaryNo.Value
        oCRMTask.TaskContent = Me.txtTaskContent.Value
        oCRMTask.TaskCondition = Me.ctTaskCondition.Value
        oCRMTask.TaskBeginDate = Me.dtTaskBeginDate.Value
        oCRMTask.TaskoverDate = Me.dtTaskoverDate.Value
        oCRMTask.MakingPersonNo = Me.mtMakingPersonNo.Value
        oCRMTask.Makingdate = Me.dtMakingdate.Value
        oCRMTask.LastpersonNo = Me.mtLastpersonNo.Value
        oCRMTask.LastDate = Me.dtLastDate.Value
        oCRMTask.CRMTaskNameC = Me.txtCRMTaskNameC.Value
        oCRMTask.RemberCode = Me.txtRemberCode.Value
        oCRMTask.CRMTaskNameE = Me.txtCRMTaskNameE.value
        oCRMTask.CRMProObjectNo = Me.mtCRMProObjectNo.Value
    End Sub
    Private Sub PrvCheck()
        PageChkPrvObject(0, oCRMTask)
    End Sub
End Class
