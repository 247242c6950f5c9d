Imports AWWebSvrCtl.CustomControls
Imports AWSysBase
Imports Tatium.AWSysPrevlige
''' <summary>
''' 设置员工桌面内容的界面
''' </summary>
''' <remarks>
''' </remarks>
Public Class SysDeskTopUserSet
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Shows one employee's number, name and valid flag, and passes that employee's privilege ID to
    ''' a tab control. The MainKey request value is trimmed and kept in ViewState on first load, so
    ''' later postbacks can reload the same employee.
    ''' </summary>
    Public oEmployee As MTEmployee
    Public lPreviligeID As Integer
    Sub New()
        Me.oEmployee = New MTEmployee
    End Sub

#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Web 窗体设计器所必需的
    'NOTE: 以下过程是 Web 窗体设计器所必需的
    '可以使用 Web 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置初始化页的用户代码
        InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oEmployee.SetService(G_objService)

        If Not Page.IsPostBack Then

            '得到Key
            Dim strKey As String
            ' The key is stored because postbacks do not re-read the request but still need to
            ' know which employee is shown.
            strKey = Me.G_objService.SB_MyTrim(Request("MainKey"))
            Me.ViewState("VS_strKey") = strKey
            ' When no employee matches the key, the form is treated as new and only the valid flag
            ' gets a default of 1.
            If oEmployee.LoadFromDB(strKey) Then
                Me.ShowFrObj()
            Else
                '新增时设定默认值
                Me.ctValidFlag.Value = 1
            End If
        End If

        ' Runs on every request, including the first, so the employee is loaded again just to read
        ' PreviligeID; with an empty key or a failed load it stays 0.
        If Me.G_objService.SB_MyTrim(Me.ViewState("VS_strKey")) <> "" Then

            If oEmployee.LoadFromDB(Me.G_objService.SB_MyTrim(Me.ViewState("VS_strKey"))) Then
                '控制页签参数
                lPreviligeID = oEmployee.PreviligeID
            End If

        End If

        '子画面调用方法
        '参数设置'传值到后台
        CtlTabExt1.FormPageIndex = 3008
        ' Passed as text in the first tab parameter, so a missing employee sends "0".
        CtlTabExt1.TabPara(0) = CStr(lPreviligeID)
    End Sub


    '得到画面上的数据
    Private Sub ShowFrObj()

        mtEmployeeNo.Value = oEmployee.EmployeeNo
        txtEmployeeNameC.Value = oEmployee.EmployeeNameC
        ctValidFlag.Value = oEmployee.ValidFlag
    End Sub

    '参数检查
    Private Sub PrvCheck()

    End Sub

End Class
