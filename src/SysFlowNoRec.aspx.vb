Imports System.Web.UI
Imports Fennoza.Sys
Imports Fennoza.SysInterface
Imports AWWebSvrCtl
Imports Tatium.AWSysPrevlige
Imports AWWebSvrCtl.CustomControls

Partial Public Class SysFlowNoRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' The one business object the page edits. It is created anew on each request, so Page_Load and
    ''' the save handler each refill it, from the database or from the form, before using it.
    ''' </summary>
    Public oSysFlowNo As New Tatium.AWSysPrevlige.SysFlowNo

    '控件事件定义
    Protected WithEvents Ctllistview1 As CtlListView

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '注意: 以下代码是 Web 窗体设计器所必需的。
        '不要使用代码编辑器修改它。
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' The service is attached to the object first, because loading and saving both go through the
    ''' object.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        oSysFlowNo.SetService(G_objService)
        ' Fields are filled from the object only on the first request. On postbacks the controls
        ' keep their posted values, which SaveToObj reads later.
        If Not IsPostBack Then
            ' A positive key means an existing record is shown. Zero or a negative key means a new
            ' rule is being entered.
            If m_lKeyID > 0 Then
                '表示修改或查询
                nmFlowNoIndex.Locked = True
                If oSysFlowNo.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    ' When the load fails, the controls keep their default values, and the error
                    ' text is both stored and written to the response.
                    m_strErrorMsg = "Load Data Error!" & oSysFlowNo.ErrorMessage
                    Response.Write(oSysFlowNo.ErrorMessage)
                End If

            Else
                '表示新增
                oSysFlowNo.SetDate = Now()
                ' For a new rule only the set date is prefilled, with the current time. Every
                ' other field shows the object's defaults.
                ShowFrObj()
            End If
        Else

        End If

        ' The button text and tooltip come from caption lookups by numeric id and are set on every
        ' request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' The rights check runs on every request, postbacks included.
        PrvCheck()
    End Sub
    ''' <summary>
    ''' Normalizes the ten number-part slots: the first negative value ends the list and every later
    ''' slot is forced to -1. For example, 2, 5, -1, 3 becomes 2, 5, -1, -1, and so on.
    ''' </summary>
    Private Sub ChickConst()
        ' Each slot is read into an Integer, so every control value must convert to a whole
        ' number.
        Dim aFlowIndex1 As Integer = ctFlowIndex1.Value
        Dim aFlowIndex2 As Integer = ctFlowIndex2.Value
        Dim aFlowIndex3 As Integer = ctFlowIndex3.Value
        Dim aFlowIndex4 As Integer = ctFlowIndex4.Value
        Dim aFlowIndex5 As Integer = ctFlowIndex5.Value
        Dim aFlowIndex6 As Integer = ctFlowIndex6.Value
        Dim aFlowIndex7 As Integer = ctFlowIndex7.Value
        Dim aFlowIndex8 As Integer = ctFlowIndex8.Value
        Dim aFlowIndex9 As Integer = ctFlowIndex9.Value
        Dim aFlowIndex10 As Integer = ctFlowIndex10.Value
        Dim arFlowIndex_value() As Integer = {aFlowIndex1, aFlowIndex2, aFlowIndex3, aFlowIndex4, aFlowIndex5, aFlowIndex6, aFlowIndex7, aFlowIndex8, aFlowIndex9, aFlowIndex10}
        ' The scan stops at the first negative slot. If no slot is negative, all ten values pass
        ' through unchanged.
        For i As Integer = 0 To arFlowIndex_value.Length - 1
            If arFlowIndex_value(i) < 0 Then
                For k As Integer = i To arFlowIndex_value.Length - 1
                    arFlowIndex_value(k) = -1
                Next
                Exit For
            End If
        Next
        ' The normalized array is written back slot by slot, in the same order the controls were
        ' read.
        oSysFlowNo.FlowIndex1 = arFlowIndex_value(0)
        oSysFlowNo.FlowIndex2 = arFlowIndex_value(1)
        oSysFlowNo.FlowIndex3 = arFlowIndex_value(2)
        oSysFlowNo.FlowIndex4 = arFlowIndex_value(3)
        oSysFlowNo.FlowIndex5 = arFlowIndex_value(4)
        oSysFlowNo.FlowIndex6 = arFlowIndex_value(5)
        oSysFlowNo.FlowIndex7 = arFlowIndex_value(6)
        oSysFlowNo.FlowIndex8 = arFlowIndex_value(7)
        oSysFlowNo.FlowIndex9 = arFlowIndex_value(8)
        oSysFlowNo.FlowIndex10 = arFlowIndex_value(9)
    End Sub
    ''' <summary>
    ''' The key decides between updating an existing rule and inserting a new one.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' The record is reloaded before the form values are applied, so any field the form
            ' does not set keeps its stored value.
            If oSysFlowNo.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oSysFlowNo.SaveToDB Then
                    ' Marking the view state as existing records that the object is now stored.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.OBJECTSTATUS_EXIST
                Else
                    ' The message includes the object's status, which shows what state the save
                    ' failed in.
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oSysFlowNo.ObjStatus) & "Save Data Error!" & oSysFlowNo.ErrorMessage
                End If

            Else
                m_strErrorMsg = "Save Data But Load Error!" & oSysFlowNo.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            SaveToObj()
            ' Duplicate indexes are checked only for new rules. It runs after SaveToObj because it
            ' reads FlowNoIndex from the object, and it returns before anything is saved.
            If GetBizType(oSysFlowNo.FlowNoIndex).Length > 0 Then
                ' The script is written straight into the response. The return leaves the object
                ' unsaved and the index field unlocked, so the user can enter another index.
                Response.Write("<script>alert('该索引号已存在')</script>")
                Return
            End If

            If oSysFlowNo.SaveToDB Then

                ' After a new rule is saved, the base page receives its index, with an empty
                ' string and zero as the other arguments.
                MyBase.PageAfterSaveInit(oSysFlowNo.FlowNoIndex, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oSysFlowNo.ErrorMessage
            End If
            ' The index field is locked after any insert attempt, whether or not SaveToDB
            ' succeeded. This matches the locked state used when an existing record is edited.
            nmFlowNoIndex.Locked = True
        End If
    End Sub
    ''' <summary>
    ''' Copies each stored field into its control. It is the reverse of SaveToObj, except that the
    ''' FlowIndex slots go back through ChickConst.
    ''' </summary>
    Private Sub ShowFrObj()
        nmFlowNoIndex.Value = oSysFlowNo.FlowNoIndex
        txtConstHead1.Value = oSysFlowNo.ConstHead1
        txtConstHead2.Value = oSysFlowNo.ConstHead2
        txtConstHead3.Value = oSysFlowNo.ConstHead3
        txtFlowNoLength.Value = oSysFlowNo.FlowNoLength
        txtDescription.Value = oSysFlowNo.Description
        ctIntervalType.Value = oSysFlowNo.IntervalType
        dtSetDate.Value = oSysFlowNo.SetDate
        ctDateFormatType.Value = oSysFlowNo.DateFormatType
        dtLatestDate.Value = oSysFlowNo.LatestDate
        nmCurrentCount.Value = oSysFlowNo.CurrentCount

        ' Slots 1 to 7 and slots 8 to 10 are set separately around ValidFlag. Their order among
        ' these assignments has no effect.
        ctFlowIndex1.Value = oSysFlowNo.FlowIndex1
        ctFlowIndex2.Value = oSysFlowNo.FlowIndex2
        ctFlowIndex3.Value = oSysFlowNo.FlowIndex3
        ctFlowIndex4.Value = oSysFlowNo.FlowIndex4
        ctFlowIndex5.Value = oSysFlowNo.FlowIndex5
        ctFlowIndex6.Value = oSysFlowNo.FlowIndex6
        ctFlowIndex7.Value = oSysFlowNo.FlowIndex7

        ctValidFlag.Value = oSysFlowNo.ValidFlag
        ctFlowIndex8.Value = oSysFlowNo.FlowIndex8
        ctFlowIndex9.Value = oSysFlowNo.FlowIndex9
        ctFlowIndex10.Value = oSysFlowNo.FlowIndex10

        nmStepCount.Value = oSysFlowNo.StepCount
        ctBackFlag.Value = oSysFlowNo.BackFlag
    End Sub
    Private Sub SaveToObj()
        ' The FlowIndex slots are copied only through ChickConst, so it has to run whenever the
        ' form is written back to the object.
        ChickConst()
        ' Fields are taken from the controls as posted. For an existing record this overwrites the
        ' values that LoadFromDB just put into the object.
        oSysFlowNo.FlowNoIndex = nmFlowNoIndex.Value
        oSysFlowNo.ConstHead1 = txtConstHead1.Value
        oSysFlowNo.ConstHead2 = txtConstHead2.Value
        oSysFlowNo.ConstHead3 = txtConstHead3.Value
        oSysFlowNo.FlowNoLength = txtFlowNoLength.Value
        oSysFlowNo.Description = txtDescription.Value
        oSysFlowNo.IntervalType = ctIntervalType.Value
        oSysFlowNo.SetDate = dtSetDate.Value
        oSysFlowNo.DateFormatType = ctDateFormatType.Value
        oSysFlowNo.LatestDate = dtLatestDate.Value
        oSysFlowNo.CurrentCount = nmCurrentCount.Value
        oSysFlowNo.ValidFlag = ctValidFlag.Value

        oSysFlowNo.StepCount = nmStepCount.Value
        oSysFlowNo.BackFlag = ctBackFlag.Value

    End Sub
    ''' <summary>
    ''' Checks rights first against the object and then against the form, both with 0 as the first
    ''' argument.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(0, oSysFlowNo)
        PageChkPrvForm(0)
    End Sub

    ''' <summary>
    ''' Looks up whether a rule with the given index already exists. It returns that index, or an
    ''' empty string when none does.
    ''' </summary>
    Public Function GetBizType(ByVal strFlowNoIndex As String) As String
        Dim strBiztype As String = ""
        Dim strSql As String
        ' Single quotes in the index are doubled, so the value stays inside the quoted SQL
        ' literal.
        strSql = " select FlowNoIndex " & _
        " from SysFlowNo where  FlowNoIndex='" & Replace(strFlowNoIndex, "'", "''") & "'"
        Dim rs As ADODB.Recordset
        rs = G_objService.DB_ExecSelectSQL(strSql, False)
        ' With no matching row the result stays empty, and the caller treats an empty result as
        ' "index is free".
        If Not rs.EOF Then
            ' Only the first column of the first row is read. Extra matching rows would not change
            ' the non-empty result.
            strBiztype = rs.Fields(0).Value
        End If
        ' The recordset is closed before returning, whether or not a row was found.
        rs.Close()
        Return strBiztype
    End Function
End Class
