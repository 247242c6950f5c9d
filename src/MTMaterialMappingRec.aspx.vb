Imports AWSysBase.SysConst
Imports Tatium.AWSysPrevlige.SysPrevligeClass
Imports AWSvcMain

Partial Public Class MTMaterialMappingRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Read from the "MainKey" request value on every request; a positive numeric value selects
    ''' editing an existing record, anything else selects a new one.
    ''' </summary>
    Dim strMappingID As String = String.Empty '记录单号
    ''' <summary>
    ''' Read from the "MaterialNo" request value; it prefills the material field on a new record and
    ''' is copied onto the object before a new record is saved.
    ''' </summary>
    Dim strMaterialNo As String = String.Empty '物料代码
    ''' <summary>
    ''' The page is rebuilt on each request, so this object starts empty on every postback and must
    ''' be reloaded or filled before saving.
    ''' </summary>
    Public oMTMaterialMapping As MTMaterialMapping = New MTMaterialMapping '声明当前数据对象


#Region " Web 窗体设计器生成的代码 "

    '该调用是 ASP.NET Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        InitializeComponent()
        'Put user code to initialize the page here
    End Sub

#End Region

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both keys are re-read on postbacks too, because the save handler runs after Page_Load
        ' and relies on these request values.
        strMappingID = G_objService.SB_MyTrim(Request("MainKey"))
        strMaterialNo = G_objService.SB_MyTrim(Request("MaterialNo"))
        If Not IsPostBack Then '用于第一次加载页面记录
            ViewState("VS_MyKey") = strMappingID
            oMTMaterialMapping.SetService(G_objService) '设置服务实例
            ' Val gives 0 for empty or non-numeric text, so "" or "abc" take the new-record
            ' branch, while "12" loads record 12.
            If Val(strMappingID) > 0 Then
                '给页面赋值
                If oMTMaterialMapping.LoadFromDB(CInt(strMappingID)) Then
                    ShowFrObj()
                Else
                    ' On a failed load the controls stay empty, and the error text is both stored
                    ' and written straight into the response.
                    m_strErrorMsg = "Load Data Error!" & oMTMaterialMapping.ErrorMessage
                    Response.Write(oMTMaterialMapping.ErrorMessage)
                End If
            Else
                ' These are the new-record defaults: valid flag 1, maker from service parameter
                ' 101, the current server time, and the requested material number.
                ctValidFlag.Value = 1
                mtMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
                dtMakingDate.Value = Now  '获取当前时间
                mtMaterialNo.Value = strMaterialNo
            End If
            PrvCheck()
        Else
        End If
        ' The button caption and tooltip are set on every request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        '保存服务器数据###################################
        Dim rsTemp = G_objService.DB_ExecSelectSQL($"select * from MTMaterialMapping where MaterialMappingCode = '{Replace(txtMTMaterialMapping.Value, "'", "''")}' AND ObjectNo = '{Replace(mtObjectNo.Value, "'", "''")}'", False)
        ' Only the first matching row is examined. The save is refused when an existing row with
        ' the same mapping code and object number has an ID other than m_lKeyID.
        If Not rsTemp.EOF Then
            Dim strID As Integer = G_objService.SB_MyTrim(rsTemp.Fields("MaterialMappingID").Value)  '物料代码已匹配到客户实体编码
            ' Re-saving the record already being edited passes this check, because the found ID
            ' equals m_lKeyID.
            If m_lKeyID <> strID Then
                Response.Write("<script>alert('客户物料名称：" & System.Web.HttpUtility.JavaScriptStringEncode(CStr(txtMTMaterialMapping.Value)) & ",数据已存在无法重复添加。');</script>")
                Return
            End If
        End If
        oMTMaterialMapping.SetService(G_objService) '设置服务实例
        ' m_lKeyID picks update versus insert, but the reload uses strMappingID from the request,
        ' so both must name the same record.
        If m_lKeyID > 0 Then
            ' Reloading first keeps stored values that the form does not carry, such as
            ' MaterialNo, before SaveToObj overwrites the form-backed ones.
            If oMTMaterialMapping.LoadFromDB(CInt(strMappingID)) Then
                PrvCheck()
                SaveToObj()
                If oMTMaterialMapping.SaveToDB Then
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.E_OBJSTATUS_OLD
                    PageAfterSaveInit(CStr(oMTMaterialMapping.MaterialMappingID), "", 1)
                Else
                    m_strErrorMsg = "Save Data Error!" & oMTMaterialMapping.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMTMaterialMapping.ErrorMessage & "Key=" & strMappingID
            End If
        Else
            ' SaveToObj does not set MaterialNo, so a new record takes it from the request value.
            oMTMaterialMapping.MaterialNo = strMaterialNo
            PrvCheck()
            SaveToObj()
            If oMTMaterialMapping.SaveToDB Then
                PageAfterSaveInit(CStr(oMTMaterialMapping.MaterialMappingID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oMTMaterialMapping.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies six object properties into the controls; SaveToObj is its exact mirror, so a new
    ''' field must be added to both.
    ''' </summary>
    Private Sub ShowFrObj()
        txtMTMaterialMapping.Value = oMTMaterialMapping.MaterialMappingCode
        mtObjectNo.Value = oMTMaterialMapping.ObjectNo
        txtCustomerMaterialCode.Value = oMTMaterialMapping.CustomerMaterialCode
        mtMakingPersonNo.Value = oMTMaterialMapping.MakingPersonNo
        dtMakingDate.Value = oMTMaterialMapping.MakingDate
        ctValidFlag.Value = oMTMaterialMapping.ValidFlag

    End Sub

    Private Sub SaveToObj()
        oMTMaterialMapping.MaterialMappingCode = txtMTMaterialMapping.Value
        oMTMaterialMapping.ObjectNo = mtObjectNo.Value
        oMTMaterialMapping.CustomerMaterialCode = txtCustomerMaterialCode.Value
        oMTMaterialMapping.MakingPersonNo = mtMakingPersonNo.Value
        oMTMaterialMapping.MakingDate = dtMakingDate.Value
        oMTMaterialMapping.ValidFlag = ctValidFlag.Value

    End Sub
    ''' <summary>
    ''' Checks read privilege on the current object and on the form; it runs after the first load
    ''' and before each save.
    ''' </summary>
    Private Sub PrvCheck() '系统权限控制
        PageChkPrvObject(SysEmPrvConstType.E_PREVLIGE_READ, oMTMaterialMapping)
        PageChkPrvForm(SysEmPrvConstType.E_PREVLIGE_READ)
    End Sub


End Class
