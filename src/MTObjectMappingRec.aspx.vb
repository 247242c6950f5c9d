' Edits one object-mapping record through an MTObjectMapping object. Page_Load reads the mapping
' ID, the object number and a mapping flag from the request on every request. On the first request
' it keeps the ID in ViewState and either loads the record into the form or sets defaults for a
' new mapping. The Save handler runs after Page_Load and uses the values it read, updating a
' reloaded record or creating a new one tied to the requested object number. Button captions and
' permission checks are applied on every request.
Imports AWSysBase

Imports AWSvcMain

Public Class MTObjectMappingRec
    Inherits AWWebSvrCtl.SysPageBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '此调用是 Web 窗体设计器所必需的
        InitializeComponent()

    End Sub

    Protected WithEvents mtLatestPersonNo As AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtLatestDate As AWWebSvrCtl.CustomControls.CtlDate

    ''' <summary>
    ''' These fields are refilled from the request on each load, so the Save handler sees the
    ''' current request's values.
    ''' </summary>
    Private strMappingID, strobjno As String
    Private lMappingFlag As Integer
    Public oMTObjectMapping As New MTObjectMapping

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        strMappingID = G_objService.SB_MyTrim(Request("MainKey"))
        strobjno = G_objService.SB_MyTrim(Request("objectno"))
        lMappingFlag = G_objService.SB_MyVal(Request("lMappingFlag"))

        If Not IsPostBack() Then
            ViewState("VS_MyKey") = strMappingID
            ' The service is bound only on the first request here, so the Save handler binds it
            ' again for postbacks.
            oMTObjectMapping.SetService(G_objService)

            ' The key is compared as a number; a value above zero means an existing mapping.
            If CDbl(strMappingID) > 0 Then
                If oMTObjectMapping.LoadFromDB(strMappingID) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oMTObjectMapping.ErrorMessage
                    Response.Write(oMTObjectMapping.ErrorMessage)
                End If

                '部分控件初始化处理 
            Else
                ' New-mapping defaults are valid flag 1, mapping flag 2, and the current date and
                ' time.
                ctValidFlag.Value = 1
                mtMakingPersonNo.Value = G_objService.LG_GetParaStr(101)
                dtMakingDate.Value = Now()
                ctObjectMappingFlag.Value = 2
            End If
        Else

        End If

        ' Captions are looked up on every request, so the button text is set after postbacks as
        ' well.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        oMTObjectMapping.SetService(G_objService)

        ' The update path is chosen by the base page's m_lKeyID, but the reload uses strMappingID
        ' from this request.
        If m_lKeyID > 0 Then
            If oMTObjectMapping.LoadFromDB(strMappingID) Then
                SaveToObj()
                If oMTObjectMapping.SaveToDB() Then
                    ' After an update, ViewState is marked as changed and PageAfterSaveInit gets 1
                    ' as its last argument; the insert path passes 0.
                    ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.soChanged
                    PageAfterSaveInit(oMTObjectMapping.ObjectMappingID, "", 1)
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oMTObjectMapping.ObjStatus) & "Save Data Error!" & oMTObjectMapping.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMTObjectMapping.ErrorMessage & "Key=" & strMappingID
            End If
        Else
            ' ObjectNo is set only for new mappings, since SaveToObj never writes it; an existing
            ' mapping keeps its loaded value.
            oMTObjectMapping.ObjectNo = strobjno
            SaveToObj()
            If oMTObjectMapping.SaveToDB() Then
                PageAfterSaveInit(oMTObjectMapping.ObjectMappingID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oMTObjectMapping.ErrorMessage
            End If

        End If

    End Sub

    ''' <summary>
    ''' This binds the same five fields as SaveToObj.
    ''' </summary>
    Private Sub ShowFrObj() '显示对象的值到输入页面


        txtObjectMappingCode.Value = oMTObjectMapping.ObjectMappingCode

        ctObjectMappingFlag.Value = oMTObjectMapping.ObjectMappingFlag
        mtMakingPersonNo.Value = oMTObjectMapping.MakingPersonNo
        dtMakingDate.Value = oMTObjectMapping.MakingDate
        ctValidFlag.Value = oMTObjectMapping.ValidFlag


    End Sub 'ShowFrObj


    Private Sub SaveToObj()

        oMTObjectMapping.ObjectMappingCode = txtObjectMappingCode.Value
        oMTObjectMapping.ObjectMappingFlag = ctObjectMappingFlag.Value
        oMTObjectMapping.MakingPersonNo = mtMakingPersonNo.Value
        oMTObjectMapping.MakingDate = dtMakingDate.Value
        oMTObjectMapping.ValidFlag = ctValidFlag.Value


    End Sub 'SaveToObj


    Private Sub PrvCheck()
        '检查权限
        PageChkPrvObject(0, oMTObjectMapping)
        PageChkPrvForm(0)
    End Sub 'PrvCheck
End Class
