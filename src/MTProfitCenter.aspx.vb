' Edits a profit center record. MainKey selects the record, and ShowFrObj and SaveToObj move ten
' fields between oMT and the form controls. On the first load of a new record it fills in defaults
' before showing the form: making date and person, department, valid flag and a generated profit
' center number. DoSave updates by reloading the record and overlaying the form values, or inserts
' and then calls PageAfterSaveInit with the saved number. Rights checks run after the load on
' every request.
Imports AWSysBase.SysConst
Imports AWWebSvrCtl.CustomControls
Partial Class MTProfitCenter
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Created fresh on each request; it is filled by LoadFromDB, by the new-record defaults or by
    ''' SaveToObj.
    ''' </summary>
    Public oMT As New AWSvcMain.MTProfitCenter
    Public lMaintainType As AWSysBase.SysConst.MaintainTypeConstants
    Public lOPType As Integer

    '用户代码区
    '***
    Private Sub InitializeComponent()

    End Sub
    '窗体加载
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        oMT.SetService(G_objService)
        Dim strKey As String = G_objService.SB_MyTrim(Request("MainKey"))
        lMaintainType = G_objService.SB_MyVal(Request("MTType"))
        ' Parsed from the OPType query value in the same way as MTType.
        lOPType = G_objService.SB_MyVal(Request("OPType"))
        If Page.IsPostBack = False Then

            If strKey.Length > 0 Then

                If oMT.LoadFromDB(strKey) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If

            Else

                ' Defaults are set only on the first load; on postback they come back from the
                ' controls where ShowFrObj placed them.
                oMT.MakingDate = Now
                ' The maker and department are taken from the service's login parameters for the
                ' current user.
                oMT.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ' The number is built by SB_GetNextIndex. It receives the two maintain field names
                ' for the profit center type (positions 0 and 1), an empty string and "001". The
                ' text box is not locked for a new record, so the user can change the number
                ' before saving.
                oMT.ProfitCenterNo = G_objService.SB_GetNextIndex(G_objService.MT_GetMaintainFieldName(AWSysBase.SysConst.MaintainTypeConstants.MTProfitCenter, 0), G_objService.MT_GetMaintainFieldName(AWSysBase.SysConst.MaintainTypeConstants.MTProfitCenter, 1), "", "001")
                oMT.DepartmentNo = G_objService.LG_GetParaStr(100)
                oMT.ValidFlag = 1
                ShowFrObj()
            End If

        Else

        End If
        If strKey.Length > 0 Then
            ' For an existing record the number is its key, so it is locked.
            txtSectionNo.Locked = True
        End If

        ' Set on every load, including postbacks, before the rights check runs.
        m_lInputChkIdx = 50019
        PrvCheck()
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' With a key, the record is reloaded so the update applies to the stored row, then the form
    ''' values are laid over it. Without a key, the object is built only from the form, and after a
    ''' successful insert the page is reinitialised with the saved number.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strKey As String = G_objService.SB_MyTrim(Request("MainKey"))

        If strKey.Length > 0 Then
            If oMT.LoadFromDB(strKey) = True Then
                SaveToObj()

                If oMT.SaveToDB() = True Then

                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                ' The requested key is appended so a failed reload can be traced.
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & System.Convert.ToString(strKey)
            End If

        Else
            SaveToObj()
            If oMT.SaveToDB() = True Then
                ' This passes the number as posted from the form, which may be the generated
                ' default or a value the user typed.
                MyBase.PageAfterSaveInit(oMT.ProfitCenterNo, "&MTType=" & lMaintainType.ToString("D"), 1)
            Else
                m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
            End If
        End If
    End Function

    ''' <summary>
    ''' Ten fields are mirrored here and in SaveToObj, including the making person and date. The
    ''' defaults shown on first load therefore reach the database on insert.
    ''' </summary>
    Private Sub ShowFrObj()
        txtSectionNo.Value = oMT.ProfitCenterNo
        ctValidFlag.Value = oMT.ValidFlag
        txtSectionNameC.Value = oMT.ProfitCenterNameC
        txtSectionNameE.Value = oMT.ProfitCenterNameE
        txtRemberCode.Value = oMT.RemberCode
        txtNote.Value = oMT.Note
        txtStandarCode.Value = oMT.StandarCode
        mtDepartMentNo.Value = oMT.DepartmentNo
        mtMakingPersonNo.Value = oMT.MakingPersonNo
        dtMakingDate.Value = oMT.MakingDate

    End Sub

    Private Sub SaveToObj()
        oMT.ProfitCenterNo = txtSectionNo.Value
        oMT.ValidFlag = ctValidFlag.Value
        oMT.RemberCode = txtRemberCode.Value
        oMT.ProfitCenterNameE = txtSectionNameE.Value
        oMT.ProfitCenterNameC = txtSectionNameC.Value
        oMT.Note = txtNote.Value
        oMT.StandarCode = txtStandarCode.Value
        oMT.DepartmentNo = mtDepartMentNo.Value
        oMT.MakingPersonNo = mtMakingPersonNo.Value
        ' The making date is read back from its control, so an update stores whatever date the
        ' form posted.
        oMT.MakingDate = dtMakingDate.Value
    End Sub

    Private Sub PrvCheck()
        '检查对象权限
        PageChkPrvObject(1419, oMT)
        '检查本窗体权限,允许维护
        PageChkPrvForm(1419)
    End Sub

End Class
