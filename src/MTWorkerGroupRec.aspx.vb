' Edit page for one worker group record. On first load it either fills the form from the record
' named by the MainKey request value or, with no key, seeds a new record with valid and
' not-deleted flags, the current section and person, the current time and the next group number.
' Saving copies the form fields back into the object and writes it; when a key exists the record
' is reloaded first, so the form values overlay the stored data. Every request, postbacks
' included, binds the service, sets the tab and button captions and runs the permission check.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWSysBase
Imports AWWebSvrCtl
Imports Tatium.AWWMSMain
Public Class MTWorkerGroupRec
    Inherits SysPageBase
    ''' <summary>
    ''' Read again from the request on every load, so a postback stays in the same mode (edit or
    ''' new) as the first visit.
    ''' </summary>
    Public strKey As String '定义当前对象的关键字
    ''' <summary>
    ''' The page is rebuilt on each request, so this object keeps nothing between postbacks; the
    ''' save handler must reload it or fill it from the form.
    ''' </summary>
    Public oMTWorkerGroup As New Tatium.AWWMSMain.MTWorkerGroup  '定义工种分组对象

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求该调用。
        InitializeComponent()
    End Sub

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must come before LoadFromDB or SaveToDB, which work through this service.
        oMTWorkerGroup.SetService(G_objService)
        ' Trimmed, so a key made only of spaces counts as empty and opens a new record.
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        If Not IsPostBack Then
            '第一次进入页面或查询页面
            If strKey.Length > 0 Then
                '给定关键字
                If oMTWorkerGroup.LoadFromDB(strKey) Then
                    ShowFrObj()
                Else
                    ' The load error is both kept for the page and written straight into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oMTWorkerGroup.ErrorMessage : Response.Write(oMTWorkerGroup.ErrorMessage)
                End If
            Else
                '新增页面
                oMTWorkerGroup.ValidFlag = SysConst.SysValidFlagConstants.N7S_VALID : oMTWorkerGroup.DeleteFlag = SysConst.SysDeleteFlagConstants.N7S_NOT_DELETE
                oMTWorkerGroup.SectionNo = G_objService.LG_GetParaStr(SysConst.SysParaConstants.LG_CURRENT_SECTIONNO) : oMTWorkerGroup.MakingDate = Now()
                oMTWorkerGroup.MakingPersonNo = G_objService.LG_GetParaStr(SysConst.SysParaConstants.LG_CURRENT_PERSONNO)
                ' The number is taken when the form opens, not at save time; SaveToObj later reads
                ' it back from txtWorkerGroupNo.
                oMTWorkerGroup.WorkerGroupNo = G_objService.SB_GetNextIndex("MTWorkerGroup", "WorkerGroupNo", "", "0001")
                Me.ShowFrObj()
            End If
        Else

        End If
        '设置公有数据信息条
        CtlTabExt1.FormPageIndex = SysFormIndexConstants.MT_WORKER_GROUP
        CtlTabExt1.TabPara(0) = m_strKeyNo

        '设置按钮控制
        Me.BtnSave.Value = G_objService.DB_GetFieldCaption(SysFieldName.SB_SAVE)
        Me.BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(SysFieldName.SF_BTN_SAVE_TITLE)
        '审核按钮与录入按钮在一起
        m_lInputChkIdx = SysChkPointConst.LG_MT_WORKERGROUP_INSERT
        Call PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' 保存数据
        If strKey.Length > 0 Then
            '数据库中已经有历史数据
            If oMTWorkerGroup.LoadFromDB(strKey) Then
                SaveToObj()
                If oMTWorkerGroup.SaveToDB Then
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.N7S_OBJ_READY
                Else
                    ' The object status is cast to its integer value so the message shows the raw
                    ' state number.
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oMTWorkerGroup.ObjStatus)) & "Save Data Error!" & oMTWorkerGroup.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMTWorkerGroup.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            '无历史数据，新增
            SaveToObj()
            If oMTWorkerGroup.SaveToDB() Then
                ' Only a new insert reaches this call, which passes it the group number that was
                ' just saved.
                Call PageAfterSaveInit(oMTWorkerGroup.WorkerGroupNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oMTWorkerGroup.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of SaveToObj; a field added to one must be added to the other, or it is shown but not
    ''' saved, or saved blank.
    ''' </summary>
    Private Sub ShowFrObj()
        txtWorkerGroupNo.Value = oMTWorkerGroup.WorkerGroupNo
        txtWorkerGroupNameC.Value = oMTWorkerGroup.WorkerGroupNameC
        txtRemberCode.Value = oMTWorkerGroup.RemberCode
        txtWorkerGroupNameE.Value = oMTWorkerGroup.WorkerGroupNameE
        ctValidFlag.Value = oMTWorkerGroup.ValidFlag
        ctDeleteFlag.Value = oMTWorkerGroup.DeleteFlag
        txtNote.Value = oMTWorkerGroup.Note
        ctSubLevel.Value = oMTWorkerGroup.SubLevel
        mtFatherNo.Value = oMTWorkerGroup.FatherNo
        txtStandarCode.Value = oMTWorkerGroup.StandarCode

        mtDepartmentNo.Value = oMTWorkerGroup.DepartmentNo
        mtSectionNo.Value = oMTWorkerGroup.SectionNo
        dtMakingDate.Value = oMTWorkerGroup.MakingDate
        mtMakingPersonNo.Value = oMTWorkerGroup.MakingPersonNo
        mtClassNo.Value = oMTWorkerGroup.ClassNo
    End Sub
    Private Sub SaveToObj()
        oMTWorkerGroup.WorkerGroupNo = txtWorkerGroupNo.Value
        oMTWorkerGroup.WorkerGroupNameC = txtWorkerGroupNameC.Value
        oMTWorkerGroup.RemberCode = txtRemberCode.Value
        oMTWorkerGroup.WorkerGroupNameE = txtWorkerGroupNameE.Value
        oMTWorkerGroup.ValidFlag = ctValidFlag.Value
        oMTWorkerGroup.DeleteFlag = ctDeleteFlag.Value
        oMTWorkerGroup.Note = txtNote.Value
        oMTWorkerGroup.SubLevel = ctSubLevel.Value
        oMTWorkerGroup.FatherNo = mtFatherNo.Value
        oMTWorkerGroup.StandarCode = txtStandarCode.Value

        oMTWorkerGroup.DepartmentNo = mtDepartmentNo.Value
        oMTWorkerGroup.SectionNo = mtSectionNo.Value
        ' The creation time set by Now() on first load comes back from this control, so it keeps
        ' the opening time unless the user edits it.
        oMTWorkerGroup.MakingDate = dtMakingDate.Value
        oMTWorkerGroup.MakingPersonNo = mtMakingPersonNo.Value
        oMTWorkerGroup.ClassNo = mtClassNo.Value
    End Sub

    ''' <summary>
    ''' Runs on every load, so the form and object permissions are checked again on each postback.
    ''' </summary>
    Private Sub PrvCheck()
        '由于输入，审核与用同一Button,因此不检查输入权限
        Call PageChkPrvObject(SysOprConstants.OPR_NONE, oMTWorkerGroup)
        Call PageChkPrvForm(SysOprConstants.OPR_NONE)
    End Sub

End Class
