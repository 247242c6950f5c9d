' Maintains one TsDanger record: on first request, a nonempty MainKey loads it and stores read
' status in ViewState, while an empty key means a new entry. Permission checks for 1403 then run
' against the object, and the save button gets captions by id.
Imports AWSysBase
Imports AWSvcMain

Partial Class MTDanger
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Created anew with each page instance, so only a first-load LoadFromDB fills it.
    ''' </summary>
    Public oMT As New TsDanger
    Public lMaintainType As SysConst.MaintainTypeConstants
    Public strKey As String
    Public lOPType As Integer

    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '基本检查(服务器端必需项)开始================================
        oMT.SetService(G_objService)

        Dim strGetCode As String
        strGetCode = G_objService.SB_MyTrim(Request.Item("MainKey"))

        lMaintainType = G_objService.SB_MyVal(Request.Item("MTType"))
        lOPType = G_objService.SB_MyVal(Request.Item("OPType"))

        Dim lObjStatus As SysConst.SysObjStatusConstants = SysConst.SysObjStatusConstants.S_OS_Z

        If Page.IsPostBack = False Then
            '第一次加载再从数据库中读 IsPostBack=false
            If strGetCode.Length > 0 Then       '有传值 即编辑
                '从数据库加载实例
                If oMT.LoadFromDB(strGetCode) Then
                    lObjStatus = SysConst.SysObjStatusConstants.S_OS_Read
                    ViewState.Item("VS_ObjStatus") = lObjStatus
                Else
                    '显示错误信息
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    ' The raw error text also goes straight to the response, unprefixed.
                    Response.Write(oMT.ErrorMessage)
                End If
            Else        '没有传值 即新增
            End If
        Else        '不是第一次加载
        End If

        If strGetCode.Length > 0 Then           '编辑显示
        Else                                    '新增显示
        End If

        '基本检查(服务器端必需项)结束================================
        m_lInputChkIdx = 50003
        ' Runs after loading so the object check gets the loaded record, or an unloaded one for
        ' new entries.
        PrvCheck()

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
    End Sub

    '权限校验
    Private Sub PrvCheck()
        '指定对象权限校验
        PageChkPrvObject(1403, oMT)

        '全功能项
        PageChkPrvForm(1403)
    End Sub

End Class
