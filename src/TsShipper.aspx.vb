' Provides an edit page for a shipper record. It copies fields between HTML controls and an
' AWSvcMain.TsShipper model, which is persisted through LoadFromDB and SaveToDB. On the first
' request, Page_Load loads the record when m_lKeyID is positive, or otherwise starts a blank one
' seeded with the ObjNo query value, and ShowFrObj then fills the controls. On save,
' BtnSave_ServerClick reloads a keyed record, overlays the control values with SaveToObj and
' saves, and a successful save writes a script that closes the window. The button captions and
' privilege checks run on every request.
Imports System.Web.UI
Partial Public Class TsShipper
    Inherits AWWebSvrCtl.SysPageBase

#Region " Web Form Designer Generated Code "

    '此呼叫是由 Web Form 設計工具所需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此為設計工具所需的呼叫。
        '請勿使用程式碼編輯器進行修改。
        InitializeComponent()
    End Sub

#End Region
#Region "有关数据库操作处理开始"

    ''' <summary>
    ''' strObjNo holds the trimmed ObjNo query value, which is copied into ViewState under the
    ''' VS_MyKey key on the first request only.
    ''' </summary>
    Private strObjNo As String
    Private Const ObjectNo As String = "VS_MyKey"
#End Region
    '负责界面处理
    Public oTsShipper As New AWSvcMain.TsShipper
    ''' <summary>
    ''' 页面加载处理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 在此处放置初始化页的用户代码
        ''将应用服务设置到服务对象中
        ''(设计时必须)
        oTsShipper.SetService(G_objService)

        '判断第一次运行
        If Page.IsPostBack = False Then
            strObjNo = G_objService.SB_MyTrim(Request("ObjNo"))
            ' CustomerNo is set before any load, so a new record (key not positive) shows the
            ' ObjNo value in mtCustomerNo through ShowFrObj.
            oTsShipper.CustomerNo = strObjNo
            Me.ViewState(ObjectNo) = strObjNo

            '加载相关数据
            If (Me.m_lKeyID > 0) Then
                If oTsShipper.LoadFromDB(Me.m_lKeyID) Then
                    '根据模型显示输入控件(必须)
                    ShowFrObj()
                Else
                    Me.m_strErrorMsg = "Load Data Error!" & oTsShipper.ErrorMessage
                    ' When the load fails, the model's error text is also written straight into
                    ' the response, and the controls are left unfilled.
                    Response.Write(oTsShipper.ErrorMessage)
                End If
            Else
                '根据模型显示输入控件(必须)
                ShowFrObj()
            End If
        Else
        End If
        ' This sits outside the IsPostBack test, so the button text, tooltip and privilege check
        ' are applied on every request, postbacks included.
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
            ' Reloading before SaveToObj keeps any model fields that the form does not show at
            ' their stored values.
            If oTsShipper.LoadFromDB(Me.m_lKeyID) Then
                '根据输入控件得到模型数据(必须)
                SaveToObj()
                '调用相关方法保存数据(必须)
                If oTsShipper.SaveToDB Then
                    '处理成功,FormViewState中的状态变更
                    Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatusEdit
                    ' Only a successful save emits the close script; on failure the page stays
                    ' open with m_strErrorMsg set.
                    Response.Write("<script>window.close();</script>")
                Else
                    Me.m_strErrorMsg = "objStatus=" & Convert.ToString(oTsShipper.ObjStatus) & "Save Data Error!" & oTsShipper.ErrorMessage
                End If
            Else
                Me.m_strErrorMsg = "Save Data But Load Error!" & oTsShipper.ErrorMessage & "Key=" & CStr(m_lKeyID)
            End If
        Else
            '根据输入控件得到模型数据(必须)
            SaveToObj()
            '调用相关方法保存数据(必须)
            If oTsShipper.SaveToDB Then
                Response.Write("<script>window.close();</script>")
            Else
                Me.m_strErrorMsg = "Save Data Error!" & oTsShipper.ErrorMessage
            End If
        End If
    End Sub
#End Region

#Region "基本数据数据转换部分开始"
    ''' <summary>
    ''' 从模型数据到控件
    ''' </summary>
    Private Sub ShowFrObj()
        Me.txtRemberCode.Value = oTsShipper.RemberCode
        Me.mtCustomerNo.Value = oTsShipper.CustomerNo
        Me.txtShipper.Value = oTsShipper.Shipper
        Me.txtConsignee.Value = oTsShipper.Consignee
        Me.txtNotifier.Value = oTsShipper.Notifier
        Me.txtBLAgent.Value = oTsShipper.BLAgent
        Me.ctShipperType.Value = oTsShipper.ShipperType

    End Sub
    ''' <summary>
    ''' 从控件到模型数据
    ''' </summary>
    Private Sub SaveToObj()
        ' Mirrors ShowFrObj field for field, so a field added to one must be added to the other or
        ' it will not round-trip. Here CustomerNo is overwritten from mtCustomerNo, replacing the
        ' ObjNo seed.
        oTsShipper.RemberCode = Me.txtRemberCode.Value
        oTsShipper.CustomerNo = Me.mtCustomerNo.Value
        oTsShipper.Shipper = Me.txtShipper.Value
        oTsShipper.Consignee = Me.txtConsignee.Value
        oTsShipper.Notifier = Me.txtNotifier.Value
        oTsShipper.BLAgent = Me.txtBLAgent.Value
        oTsShipper.ShipperType = Me.ctShipperType.Value
    End Sub

#End Region
    ''' <summary>
    ''' 权限检查
    ''' </summary>
    Private Sub PrvCheck()
        Me.PageChkPrvObject(0, oTsShipper)
        Me.PageChkPrvForm(0)
    End Sub

End Class
