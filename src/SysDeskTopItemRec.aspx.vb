Imports AWWebSvrCtl.CustomControls
Imports AWSysBase
Imports Tatium.AWSysPrevlige
''' <summary>
''' DeskTopItem的录入界面
''' </summary>
''' <remarks></remarks>
Public Class SysDeskTopItemRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Lets a user view, create or edit one desktop item record. On first load the record named by
    ''' the page key is read into the form, or a new record with ValidFlag 1 is shown when there is
    ''' no key. ShowFrObj copies object properties to form controls and SaveToObj copies them back,
    ''' so the two must list the same fields. On save, an existing record is reloaded before the
    ''' form values are applied and written, while a new record is saved and its DeskTopItemID is
    ''' passed to PageAfterSaveInit.
    ''' </summary>
    Public oSysDeskTopItem As SysDeskTopItem
    Sub New()
        Me.oSysDeskTopItem = New SysDeskTopItem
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

    ''' <summary>
    ''' Runs on every request before the save handler, so the service is attached and PrvCheck is
    ''' done before any save.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置使用 AWBASE.AWAPP 的代码
        oSysDeskTopItem.SetService(G_objService)
        ' Only the first request fills the form; on postback the controls keep their posted values
        ' and the object stays unloaded until a save reloads it.
        If Not Page.IsPostBack Then
            '对于第一次打开的页面

            '得到键数值(键名一般取为MainKey,从QueryString中取得)

            If Me.m_lKeyID > 0 Then
                '有传入主键，则Load
                If Me.oSysDeskTopItem.LoadFromDB(Me.m_lKeyID) Then
                    '显示数据
                    Me.ShowFrObj()
                Else
                    '错误信息
                    m_strErrorMsg = "Load Data Error!" + Me.oSysDeskTopItem.ErrorMessage
                    ' The load failure is stored in m_strErrorMsg and also written straight into
                    ' the response.
                    Response.Write(Me.oSysDeskTopItem.ErrorMessage)
                End If
            Else
                '无传入主键，则New
                Me.oSysDeskTopItem.ValidFlag = 1
                Me.ShowFrObj()
            End If
        Else
            'Postback的“事件设置”
        End If
        ' The button caption and tooltip come from field caption numbers and are set on every
        ' request, postbacks included.
        Me.BtnSave.Value = Me.G_objService.DB_GetFieldCaption(7004008)
        Me.BtnSave.Attributes("title") = Me.G_objService.DB_GetFieldCaption(7004009)
        ' Must be set before PrvCheck, which runs the base-class object and form checks.
        Me.m_lInputChkIdx = 45893
        Call Me.PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' A key greater than zero means edit; zero or less means a new object.
        If Me.m_lKeyID > 0 Then
            '有传入主键
            If oSysDeskTopItem.LoadFromDB(m_lKeyID) Then
                '保存Load出的对象到数据库
                Me.SaveToObj()


                ' Form values have overwritten the freshly loaded ones, so any property not on the
                ' form keeps its stored value.
                If oSysDeskTopItem.SaveToDB() Then
                    '存储成功
                    Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.sysObjStatusView
                Else
                    '错误信息
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oSysDeskTopItem.ObjStatus) + "Save Data Error!" + oSysDeskTopItem.ErrorMessage
                    Exit Sub
                End If
            Else
                '错误信息
                m_strErrorMsg = "Save Data But Load Error!" + Me.oSysDeskTopItem.ErrorMessage + "Key=" & m_lKeyID
                Exit Sub
            End If
        Else
            '无传入主键
            '保存NEW的对象
            Me.SaveToObj()

            If oSysDeskTopItem.SaveToDB() Then
                ' PageAfterSaveInit receives the DeskTopItemID assigned by the save.
                Me.PageAfterSaveInit(oSysDeskTopItem.DeskTopItemID, "", 0)
            Else
                '错误信息
                m_strErrorMsg = "Save Data Error!" + Me.oSysDeskTopItem.ErrorMessage
                Exit Sub
            End If
        End If
    End Sub

    '更新画面数值
    Private Sub ShowFrObj()

        ' Each property shown here must be read back in SaveToObj, or edits to it are lost on
        ' save.
        txtItemName.Value = oSysDeskTopItem.ItemName
        ctValidFlag.Value = oSysDeskTopItem.ValidFlag
        txtItemDesc.Value = oSysDeskTopItem.ItemDesc
        txtItemUrl.Value = oSysDeskTopItem.ItemURL
        nmItemCapIndex.Value = Me.oSysDeskTopItem.ItemCapIndex
        nmDefHeight.Value = Me.oSysDeskTopItem.DefHeight
        nmDefWidth.Value = Me.oSysDeskTopItem.DefWidth
        nmOrderIndex.Value = Me.oSysDeskTopItem.OrderIndex
        nmPreLevel.Value = Me.oSysDeskTopItem.PreLevel
        txtDefPrvSQL.Value = Me.oSysDeskTopItem.DefPrvSQL


    End Sub

    '保存画面数值到对象中
    Private Sub SaveToObj()

        Me.oSysDeskTopItem.ItemName = txtItemName.Value
        Me.oSysDeskTopItem.ValidFlag = ctValidFlag.Value
        Me.oSysDeskTopItem.ItemDesc = txtItemDesc.Value
        Me.oSysDeskTopItem.ItemURL = txtItemUrl.Value
        Me.oSysDeskTopItem.ItemCapIndex = nmItemCapIndex.Value
        Me.oSysDeskTopItem.DefHeight = nmDefHeight.Value
        Me.oSysDeskTopItem.DefWidth = nmDefWidth.Value
        Me.oSysDeskTopItem.OrderIndex = nmOrderIndex.Value
        Me.oSysDeskTopItem.PreLevel = nmPreLevel.Value
        Me.oSysDeskTopItem.DefPrvSQL = txtDefPrvSQL.Value

    End Sub

    '参数检查
    Private Sub PrvCheck()
        '操作对象实例权限判断
        PageChkPrvObject(0, oSysDeskTopItem)
        '画面输入参数权限控制
        PageChkPrvForm(0)
    End Sub

End Class
