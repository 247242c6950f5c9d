' Edits one project record on a web form. On first load it reads the MainKey request value and
' either loads the stored record into the controls or fills defaults for a new one; on postback it
' only sets the ID. Saving checks the date range, copies control values into the shared business
' object and writes it, and a new record gets its ID echoed back to the page. Publishing goes
' through a separate service, and any nonzero status locks the form.
Imports AWSysBase.SysConst
Imports AWSvcMain

Partial Public Class FRMProject
    Inherits AWWebSvrCtl.SysPageBase


    ''' <summary>
    ''' Business object shared by load, save and display; it is created fresh on each request, so on
    ''' postback only ProjectID is set here and the other fields come from the controls.
    ''' </summary>
    Private oFRMProject As New AWSvcMain.FRMProject
    Public lMainKey As String
    ''' <summary>
    ''' 页面载入
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'D = 获取页面主键值,之后判断,D空,执行新增,D非空,加载主键对象,执行更新

        oFRMProject.SetService(G_objService)

        Dim strMainKey As String
        ' An empty trimmed key means a new record; a nonempty key must be numeric for the CInt
        ' calls below.
        strMainKey = G_objService.SB_MyTrim(Request("MainKey"))
        ' The status control is always read-only here; its value comes only from the loaded or
        ' default object.
        ctProjectStatus.Locked = True
        If Not IsPostBack Then
            If strMainKey.Length > 0 Then '--更新存盘
                If oFRMProject.LoadFromDB(CInt(strMainKey)) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oFRMProject.ErrorMessage
                    Response.Write(oFRMProject.ErrorMessage)
                    Exit Sub
                End If
            Else
                oFRMProject.MakePerson = G_objService.LG_GetParaStr(101) '设定预设值
                oFRMProject.MakeDate = Now
                ShowFrObj()
            End If
        Else '--回发
            If strMainKey.Length > 0 Then
                ' The record is not reloaded on postback; the ID is set so the tab parameter below
                ' carries it.
                oFRMProject.ProjectID = CInt(strMainKey)
            End If

        End If

        ''设定TAB页面参数.引发下一次的js生成
        m_lInputChkIdx = 100000003
        ''设定TAB页面参数.引发下一次的js生成
        CtlTabExt1.FormPageIndex = 8000003
        ' For a new record this passes the object's default ProjectID.
        CtlTabExt1.TabPara(0) = CStr(oFRMProject.ProjectID)

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008) '保存
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009) '保存

        PrvCheck()
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.ServerClick
        ' On a failed check the alert script has already been written, so the save is skipped.
        If CheckData() = False Then Exit Sub

        DoSave()

    End Sub
    ''' <summary>
    ''' 发布项目
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnPublish_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPublish.ServerClick
        Dim iProjectID As Integer

        ' Uses the base page's key ID rather than MainKey; anything below 1 is rejected with an
        ' alert.
        iProjectID = m_lKeyID
        If iProjectID < 1 Then Response.Write("<script >alert('KeyID错误,请选择正确的数据！');</script>") : Exit Sub

        Dim sv As New FRMMain.Service.FRMProjectService
        sv.SetService(G_objService)
        If sv.PublishProject(iProjectID) = True Then
            m_strErrorMsg = "发布成功！"
        Else
            m_strErrorMsg = sv.ErrorMessage
        End If


        ''回显iid到客户端
        PageAfterSaveInit(CStr(iProjectID), "", 0)
    End Sub
    Private Function CheckData() As Boolean
        ' Equal start and end dates pass; only an end before the start fails.
        If dtStartDate.Value > dtEndDate.Value Then
            Response.Write("<script>alert('结束时间不得早于开始时间！')</script>") : Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 执行保存工作
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim lKID As Integer

        ' SB_MyVal turns an empty key into 0, which selects the insert branch.
        lKID = CInt(G_objService.SB_MyVal(Request("MainKey")))
        ''执行保存工作
        If lKID > 0 Then
            ' The stored record is reloaded first, so fields not on the form keep their stored
            ' values when form values are laid over them.
            If oFRMProject.LoadFromDB(lKID) Then
                SaveToObj()
                If oFRMProject.SaveToDB() Then
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.SysObjStatusDisplay
                Else
                    m_strErrorMsg = "Save Data Error!" & oFRMProject.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oFRMProject.ErrorMessage & "Key=" & CStr(lKID)
            End If
        Else
            SaveToObj()
            If oFRMProject.SaveToDB() Then
                ViewState("VS_ObjStatus") = SysObjStatusConstants.SysObjStatusDisplay
                ' The new ID is kept in ViewState and sent to the client through
                ' PageAfterSaveInit.
                ViewState("VS_IDKey") = oFRMProject.ProjectID

                PageAfterSaveInit(CStr(oFRMProject.ProjectID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oFRMProject.ErrorMessage
            End If
        End If
    End Function
    ''' <summary>
    ''' 类对象载入Form对象
    ''' </summary>
    Private Sub ShowFrObj()
        txtProjectNo.Value = oFRMProject.ProjectNo
        txtProjectTitle.Value = oFRMProject.ProjectTitle
        dtStartDate.Value = oFRMProject.StartDate
        dtEndDate.Value = oFRMProject.EndDate
        ctProjectStatus.Value = oFRMProject.ProjectStatus
        txtProjectRemark.Value = oFRMProject.ProjectRemark
        mtMakePerson.Value = oFRMProject.MakePerson
        dtMakeDate.Value = oFRMProject.MakeDate
        dtQuoteExpirationTime.Value = CDate(oFRMProject.QuoteExpirationTime)


    End Sub
    ''' <summary>
    ''' Form对象属性保存到类对象
    ''' </summary>
    Private Sub SaveToObj()
        ' The number is taken from GetFlowNo on every save, for both inserts and updates;
        ' txtProjectNo is never read back.
        oFRMProject.ProjectNo = oFRMProject.GetFlowNo()
        oFRMProject.ProjectTitle = txtProjectTitle.Value
        oFRMProject.StartDate = dtStartDate.Value
        ' Stretches the chosen end day to 23:59:59.999, so the whole last day falls inside the
        ' range.
        oFRMProject.EndDate = dtEndDate.Value.AddHours(23).AddMinutes(59).AddSeconds(59).AddMilliseconds(999)
        oFRMProject.ProjectStatus = ctProjectStatus.Value
        oFRMProject.ProjectRemark = txtProjectRemark.Value
        oFRMProject.MakeDate = dtMakeDate.Value
        oFRMProject.MakePerson = mtMakePerson.Value
        oFRMProject.QuoteExpirationTime = CStr(dtQuoteExpirationTime.Value)

    End Sub
    Private Sub PrvCheck()
        ' Status 0 is the only editable state; any other value locks the form.
        If oFRMProject.ProjectStatus <> 0 Then
            PageLockForm()
        End If
    End Sub

End Class
