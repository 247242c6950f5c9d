' Provides an edit page for a worker usage record bound to a Tatium.AWWMSMain.TsUseWorker model.
' Page_Load reads the WorkerGroupNo query value on every request, loads the record when m_lKeyID
' is positive and fills the controls through ShowFrObj. BtnSave_ServerClick either reloads and
' updates an existing record, or builds a new one with an index from SB_GetNextIndex and the group
' number. It then sets lOK to mark that a save was attempted.
Imports System.Web.UI
Partial Public Class TsUseWorkerRec
    Inherits AWWebSvrCtl.SysPageBase

#Region " Web Form Designer Generated Code "

    '此呼叫是由 Web Form 設計工具所需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此為設計工具所需的呼叫。
        '請勿使用程式碼編輯器進行修改。
        InitializeComponent()
    End Sub

#End Region
    ''负责界面处理
    Public oTsUseWorker As New Tatium.AWWMSMain.TsUseWorker
    Public strWorkerGroupNo As String
    ''' <summary>
    ''' lOK starts at 0 on each request and is set to 1 at the end of every save click, whether or
    ''' not the save succeeded.
    ''' </summary>
    Public lOK As Integer
    ''' <summary>
    ''' 页面加载处理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 在此处放置初始化页的用户代码
        ''将应用服务设置到服务对象中
        ''(设计时必须)
        oTsUseWorker.SetService(G_objService)

        ' This is read outside the IsPostBack test because the save handler, which runs after
        ' Page_Load on a postback, needs it to stamp new records.
        strWorkerGroupNo = G_objService.SB_MyTrim(Request("WorkerGroupNo"))

        '判断第一次运行
        If Page.IsPostBack = False Then

            '加载相关数据
            If (Me.m_lKeyID > 0) Then
                If oTsUseWorker.LoadFromDB(Me.m_lKeyID) Then
                    '根据模型显示输入控件(必须)
                    ShowFrObj()
                Else
                    Me.m_strErrorMsg = "Load Data Error!" & oTsUseWorker.ErrorMessage
                    Response.Write(oTsUseWorker.ErrorMessage)
                End If
            Else
                ' A new record starts with only the group number set. ShowFrObj does not display
                ' it, so it exists on the model only.
                oTsUseWorker.WorkerGroupNo = strWorkerGroupNo
                '根据模型显示输入控件(必须)
                ShowFrObj()
            End If


        Else
        End If

        ' Captions and privilege checks run on every request, including the postback that triggers
        ' a save.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        PrvCheck()
    End Sub

#Region "按钮事件处理"
    ''' <summary>
    ''' 保存数据(必须)
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        If (Me.m_lKeyID > 0) Then
            ' Reloading first means fields not bound to controls, such as WorkerGroupNo and
            ' UseWorkerID, keep the values loaded from the database when SaveToObj overlays the
            ' form.
            If oTsUseWorker.LoadFromDB(Me.m_lKeyID) Then
                '根据输入控件得到模型数据(必须)
                SaveToObj()
                '调用相关方法保存数据(必须)
                If oTsUseWorker.SaveToDB Then
                    '处理成功,FormViewState中的状态变更
                    Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatusEdit
                Else
                    Me.m_strErrorMsg = "objStatus=" & Convert.ToString(oTsUseWorker.ObjStatus) & "Save Data Error!" & oTsUseWorker.ErrorMessage
                End If
            Else
                Me.m_strErrorMsg = "Save Data But Load Error!" & oTsUseWorker.ErrorMessage & "Key=" & CStr(m_lKeyID)
            End If
        Else
            Dim iIndex As Integer
            ' A new record gets its UseWorkerID from the service before saving, by asking
            ' SB_GetNextIndex for the next index keyed by the TsUseWorker and UseWorkerID names.
            iIndex = G_objService.SB_GetNextIndex("TsUseWorker", "UseWorkerID", "", "1")
            oTsUseWorker.UseWorkerID = iIndex
            '根据输入控件得到模型数据(必须)
            SaveToObj()

            ' The group number is applied again here because the model is a new instance on each
            ' request, so the value set in the first-request branch of Page_Load is gone by the
            ' time of this postback.
            oTsUseWorker.WorkerGroupNo = strWorkerGroupNo
            '调用相关方法保存数据(必须)
            If oTsUseWorker.SaveToDB Then
            Else
                Me.m_strErrorMsg = "Save Data Error!" & oTsUseWorker.ErrorMessage
            End If
        End If
        lOK = 1
    End Sub
#End Region

#Region "基本数据数据转换部分开始"
    ''' <summary>
    ''' 从模型数据到控件
    ''' </summary>
    Private Sub ShowFrObj()
        Me.ctTsWorkType.Value = oTsUseWorker.TsWorkType
        Me.nmUnitPrice.Value = oTsUseWorker.UnitPrice
        Me.nmTsPrice.Value = oTsUseWorker.TsPrice
        Me.nmBasePrice.Value = oTsUseWorker.BasePrice
        Me.mtWorkPersonNo.Value = oTsUseWorker.WorkPersonNo
        Me.txtTsWorkNote.Value = oTsUseWorker.TsWorkNote
        Me.ctRoleType.Value = oTsUseWorker.RoleType

    End Sub
    ''' <summary>
    ''' 从控件到模型数据
    ''' </summary>
    Private Sub SaveToObj()
        ' The reverse of ShowFrObj over the same seven properties, so keep the two in step when
        ' adding a field.
        oTsUseWorker.TsWorkType = Me.ctTsWorkType.Value
        oTsUseWorker.UnitPrice = Me.nmUnitPrice.Value
        oTsUseWorker.TsPrice = Me.nmTsPrice.Value
        oTsUseWorker.BasePrice = Me.nmBasePrice.Value
        oTsUseWorker.WorkPersonNo = Me.mtWorkPersonNo.Value
        oTsUseWorker.TsWorkNote = Me.txtTsWorkNote.Value
        oTsUseWorker.RoleType = Me.ctRoleType.Value
    End Sub

#End Region
    ''' <summary>
    ''' 权限检查
    ''' </summary>
    Private Sub PrvCheck()
        Me.PageChkPrvObject(0, oTsUseWorker)
        Me.PageChkPrvForm(0)
    End Sub

End Class
