Imports AWSysBase
Imports Tatium.AWSysPrevlige

''' <summary>
''' This is the edit page for one privilege detail record, keyed by m_lKeyID. A key of 0 or less
''' means a new record is being entered.
''' </summary>
Public Class SysPrvQryDtlRec
    Inherits AWWebSvrCtl.SysPageBase

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' The page creates this object per request and connects it to the service in Page_Load. On a
    ''' postback Load runs before the button handler, so the service is already set when
    ''' BtnSave_ServerClick uses the object.
    ''' </summary>
    Public oPrvDetail As New SysPreviligeDetail

    ''' <summary>
    ''' On the first request it either loads and shows the record or shows the defaults of a blank
    ''' object. On a postback it loads nothing, and the controls keep their posted values.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        oPrvDetail.SetService(G_objService)

        '必须存在原对象，否则启动添加状态
        If Me.IsPostBack = False Then
            If m_lKeyID > 0 Then
                '读数据照原样显示
                If oPrvDetail.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    ' The load error is kept in m_strErrorMsg and also written straight into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oPrvDetail.ErrorMessage
                    Response.Write(oPrvDetail.ErrorMessage)
                End If
            Else

                '不读数据,新录入状态
                ShowFrObj()
            End If
        Else

        End If
        '“值类型”当选择“部门权限”时，“值”要变成一个树形选择框
        ctPrvDefValue.AttEvents = "onchange|OnDefPrvChange()"

    End Sub


    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ctRelationType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctPrvDefValue As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtDescription As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents ctOperatorType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents txtMyValue As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents nmPrvItemIndex As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmDBFieldIndex As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents ctValueType As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctBracketLeft As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctBracketRight As AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents nmFormListIndex As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents nmOrderIdx As AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents BtnSave1 As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnBack As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

#End Region


    ''' <summary>
    ''' For an existing key the record is reloaded from the database first, so fields not on the
    ''' form keep their stored values. SaveToObj then lays the form values over them. For a new
    ''' record the form values go onto a blank object, and PageAfterSaveInit receives the newly
    ''' assigned PrvDetailID.
    ''' </summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        '保存到内存(从屏幕UI)，刷新内存变量
        If m_lKeyID > 0 Then

            If oPrvDetail.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oPrvDetail.SaveToDB() Then
                    ' After a successful save the page is marked as being in edit status in
                    ' ViewState.
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.sbEdit
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oPrvDetail.ObjStatus) & "Save Data Error!" & oPrvDetail.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oPrvDetail.ErrorMessage & "Key=" & m_lKeyID
            End If


        Else '新增状态
            SaveToObj()
            If oPrvDetail.SaveToDB() Then
                PageAfterSaveInit(oPrvDetail.PrvDetailID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oPrvDetail.ErrorMessage
            End If

        End If

    End Sub

    ''' <summary>
    ''' Copies the record's fields into the controls. The description is not part of the detail
    ''' record: it is read from the SysPreviligeItem whose index equals PrvItemIndex.
    ''' </summary>
    Private Sub ShowFrObj()
        nmPrvItemIndex.Value = oPrvDetail.PrvItemIndex
        ctOperatorType.Value = oPrvDetail.OperatorType
        ctValueType.Value = oPrvDetail.ValueType
        txtMyValue.Value = oPrvDetail.MyValue
        ctRelationType.Value = oPrvDetail.RelationType
        nmDBFieldIndex.Value = oPrvDetail.DBFieldIndex
        nmFormListIndex.Value = oPrvDetail.FormListIndex
        nmOrderIdx.Value = oPrvDetail.OrderIdx

        ctBracketLeft.Value = oPrvDetail.BracketLeft
        ctBracketRight.Value = oPrvDetail.BracketRight

        Dim oPrvItem As SysPreviligeItem
        oPrvItem = New SysPreviligeItem
        oPrvItem.SetService(G_objService)
        oPrvItem.LoadFromDB(oPrvDetail.PrvItemIndex)
        txtDescription.Value = oPrvItem.Description

    End Sub
    ''' <summary>
    ''' This is the reverse of ShowFrObj, except that txtDescription is never written back, since it
    ''' only displays the linked item's description.
    ''' </summary>
    Private Sub SaveToObj()
        oPrvDetail.PrvItemIndex = nmPrvItemIndex.Value
        oPrvDetail.OperatorType = ctOperatorType.Value
        oPrvDetail.ValueType = ctValueType.Value
        oPrvDetail.MyValue = txtMyValue.Value
        oPrvDetail.RelationType = ctRelationType.Value
        oPrvDetail.DBFieldIndex = nmDBFieldIndex.Value
        oPrvDetail.FormListIndex = nmFormListIndex.Value
        oPrvDetail.OrderIdx = nmOrderIdx.Value

        oPrvDetail.BracketLeft = ctBracketLeft.Value
        oPrvDetail.BracketRight = ctBracketRight.Value

    End Sub

End Class
