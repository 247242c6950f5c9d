' Edits one scheduled task detail record and either updates it or creates it. A positive m_lKeyID
' selects an update; otherwise a new record is added under the parent task given by MyID.
' Page_Load fills the controls from oSysTaskDetail through ShowFrObj. On save, DoSave copies the
' controls back through SaveToObj, then fills the fields for the chosen daily type before
' SaveToDB. SetService must be called on oSysTaskDetail before it loads or saves, and PrvCheck
' runs on every request.
Imports AWSysBase.SysConst.SysObjStatusConstants

Public Class SysTaskDetailRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oSysTaskDetail As New Tatium.AWSysPrevlige.SysTaskDetail
    Dim lTaskID As Integer
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置初始化页的用户代码
        'CODEGEN: Web 窗体设计器要求该调用。
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置初始化页的用户代码
        oSysTaskDetail.SetService(G_objService)
        ' MyID is the parent task key, read on every request. DoSave reads it again when it adds a
        ' record.
        lTaskID = G_objService.SB_MyVal(Request("MyID"))
        If Not IsPostBack Then


            '显示数据
            If m_lKeyID > 0 Then
                ' If the load fails, the object's error text goes into m_strErrorMsg and is also
                ' written straight to the response.
                If oSysTaskDetail.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()

                Else
                    m_strErrorMsg = "Load Data Error!" & oSysTaskDetail.ErrorMessage
                    Response.Write(oSysTaskDetail.ErrorMessage)
                End If
            Else
                oSysTaskDetail.SetService(G_objService)
                ' With no key, the controls show the property values of a fresh, unloaded object.
                ShowFrObj()
            End If

        Else

        End If

        ' The client-side change handler is attached again on every request, postbacks included.
        ctDailyType.AttEvents = "onchange|OnPPCCChange()"




        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()

    End Sub

    ''' <summary>
    ''' Editing reloads the stored record first, so properties with no control keep their stored
    ''' values.
    ''' </summary>
    Private Function DoSave() As Boolean
        If m_lKeyID > 0 Then

            If oSysTaskDetail.LoadFromDB(m_lKeyID) = True Then
                SaveToObj()
                '保存任务的基本信息

                If Me.ctDailyType.Value = 0 Then
                    Try
                        oSysTaskDetail.DailyTime = Strings.Format(CDate(txtTime.Value), "HH:mm:ss")
                    Catch

                        m_strErrorMsg = G_objService.DB_GetFieldCaption(50261902)
                        Return False
                    End Try
                ElseIf Me.ctDailyType.Value = 1 Then
                    oSysTaskDetail.TimeUnitType = Me.ctTimeUntilType.Value
                    oSysTaskDetail.Interval = Me.nmInterval.Value

                End If
                If oSysTaskDetail.SaveToDB() = True Then
                    ' After an update the view state marks the object as existing, and
                    ' PageAfterSaveInit runs in update mode with the same key.
                    Me.ViewState.Item("VS_ObjStatus") = ewObjStatusUpdate
                    PageAfterSaveInit(oSysTaskDetail.TaskDetailID, "", ewAfterSaveUpdate)
                Else
                    m_strErrorMsg = "objStatus=" & CStr(oSysTaskDetail.ObjStatus) & "Save Data Error!" & oSysTaskDetail.ErrorMessage
                End If

            Else
                m_strErrorMsg = "Save Data But Load Error!" + oSysTaskDetail.ErrorMessage + "Key=" + CStr(m_lKeyID)

            End If
        Else
            '新增的情况
            lTaskID = G_objService.SB_MyVal(Request("MyID"))


            ' A new record is attached to the parent task before the shared fields are copied
            ' over.
            oSysTaskDetail.TaskID = lTaskID
            SaveToObj()
            If Me.ctDailyType.Value = 0 Then
                Try
                    oSysTaskDetail.DailyTime = Strings.Format(CDate(txtTime.Value), "HH:mm:ss")
                Catch

                    m_strErrorMsg = G_objService.DB_GetFieldCaption(50261902)
                    Return False
                End Try
            ElseIf Me.ctDailyType.Value = 1 Then
                oSysTaskDetail.TimeUnitType = Me.ctTimeUntilType.Value
                oSysTaskDetail.Interval = Me.nmInterval.Value

            End If
            If oSysTaskDetail.SaveToDB() = True Then
                Me.ViewState.Item("VS_ObjStatus") = ewObjStatusUpdate
                ' The new TaskDetailID is kept in view state under VS_IDKey. The parent task goes
                ' back to PageAfterSaveInit as a "MyID=" fragment, in add mode.
                Me.ViewState.Item("VS_IDKey") = oSysTaskDetail.TaskDetailID
                PageAfterSaveInit(oSysTaskDetail.TaskDetailID, "MyID=" & oSysTaskDetail.TaskID, ewAfterSaveAdd)
            Else
                m_strErrorMsg = "Save Data Error!" & oSysTaskDetail.ErrorMessage
            End If
        End If


    End Function



    ''' <summary>
    ''' This also fills the time unit, interval and daily time controls, which SaveToObj never reads
    ''' back.
    ''' </summary>
    Private Sub ShowFrObj()
        ctPeroidType.Value = oSysTaskDetail.PeroidType
        ctDailyType.Value = oSysTaskDetail.DailyType
        ctTimeUntilType.Value = oSysTaskDetail.TimeUnitType
        nmInterval.Value = oSysTaskDetail.Interval
        txtPlugInName.Value = oSysTaskDetail.PlugInName
        dtLastRunDate.Value = oSysTaskDetail.LastRunDate
        dtNextRunDate.Value = oSysTaskDetail.NextRunDate
        ctResultFlag.Value = oSysTaskDetail.ResultFlag
        ctValidFlag.Value = oSysTaskDetail.ValidFlag
        txtErrorNote.Value = oSysTaskDetail.ErrorNote
        txtTime.Value = oSysTaskDetail.DailyTime


    End Sub

    ''' <summary>
    ''' This copies only the fields common to every daily type. DoSave sets TimeUnitType, Interval
    ''' and DailyTime by type, so the fields of the unused type are left as loaded.
    ''' </summary>
    Private Sub SaveToObj()

        oSysTaskDetail.PeroidType = ctPeroidType.Value
        oSysTaskDetail.DailyType = ctDailyType.Value
        oSysTaskDetail.LastRunDate = dtLastRunDate.Value
        oSysTaskDetail.NextRunDate = dtNextRunDate.Value
        oSysTaskDetail.ResultFlag = ctResultFlag.Value
        oSysTaskDetail.ValidFlag = ctValidFlag.Value
        oSysTaskDetail.PlugInName = txtPlugInName.Value
        oSysTaskDetail.ErrorNote = txtErrorNote.Value
    End Sub
    ''' <summary>
    ''' The object-level check receives the current oSysTaskDetail, and both checks use the same
    ''' form number.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(7500002, oSysTaskDetail)
        PageChkPrvForm(7500002)
    End Sub

End Class
