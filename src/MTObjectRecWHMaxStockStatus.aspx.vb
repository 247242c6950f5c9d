''' <summary>
''' Edits the MaxStockStatus of one object, keyed by the "MainKey" query value, in the same load,
''' check and save order as the maximum stock page. A key loads the object into ctMaxStockStatus,
''' and no key shows 0. A save writes to the database with no audit row and no redirect, so on
''' success the page simply renders again.
''' </summary>
Public Class MTObjectRecWHMaxStockStatus
    Inherits AWWebSvrCtl.SysPageBase

    Public oMT As New AWSvcMain.MTObject

#Region " Web Form Designer Generated Code "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置初始化页的用户代码
        InitializeComponent()
    End Sub

#End Region

    '装载页面
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMainKey As String
        '在此处放置初始化页的用户代码
        oMT.SetService(G_objService)
        strMainKey = G_objService.SB_MyTrim(Request.Item("MainKey"))
        If IsPostBack = False Then
            '保存Key
            ViewState("VS_strKey") = strMainKey
            If strMainKey.Length > 0 Then
                '修改
                If oMT.LoadFromDB(strMainKey) = True Then
                    Call ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If
            Else
                ' With no key the control starts at 0.
                ctMaxStockStatus.Value = 0
            End If
        Else
        End If
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim strMainKey As String

        ' The key is read again from the query string, not from view state.
        strMainKey = G_objService.SB_MyTrim(Request.Item("MainKey"))
        If strMainKey.Length > 0 Then
            '修改
            If oMT.LoadFromDB(strMainKey) = True Then
                Call PrvCheck()
                Call SaveToObj()
                '保存
                If oMT.SaveToDB() = True Then
                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & Convert.ToString(strMainKey)
            End If
        Else
            ' With no key the value is only copied into the in-memory object, and nothing is
            ' written.
            Call SaveToObj()
        End If
    End Sub

    Private Sub ShowFrObj()
        ctMaxStockStatus.Value = oMT.MaxStockStatus
    End Sub

    Private Sub SaveToObj()
        oMT.MaxStockStatus = ctMaxStockStatus.Value
    End Sub

    ''' <summary>
    ''' Both checks run before SaveToObj and SaveToDB, first against the loaded object and then
    ''' against the form.
    ''' </summary>
    Private Sub PrvCheck()
        PageChkPrvObject(0, oMT) '检查修改权限
        PageChkPrvForm(0) '检查修改权限
    End Sub

End Class
