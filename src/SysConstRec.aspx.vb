' Edits one SysConst record through a form, with a SysConst object carrying data between the
' controls and the database. Page_Load first hands the object G_objService. On the first request
' it loads the record for m_lKeyID, or keeps defaults when that key is zero or less, and copies it
' to the controls with ShowFrObj. The save handler copies the controls back with SaveToObj and
' calls SaveToDB, updating an existing record or adding one under m_lFatherID. PrvCheck passes the
' object to PageChkPrvObject on every request.
Imports Tatium.AWSysPrevlige

Public Class SysConstRec
Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new object is built for each request, so nothing loaded on the first request is still
    ''' present when the save button posts back.
    ''' </summary>
    Public oSysConst As New SysConst

#Region "变量定义"

#End Region

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This runs ahead of every LoadFromDB and SaveToDB call, since Page_Load precedes the
        ' button handler.
        oSysConst.SetService(G_objService)
        ' 在此处放置初始化页的用户代码
        If Page.IsPostBack = False Then
            ''' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''' 本段为传入参数时，将参数设置到OBJECT的代码。可以增加参数
            ''' 个数，默认按照页面原有代码结构，不修改。
            ''' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If m_lKeyID > 0 Then
                If oSysConst.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()
                Else
                    ' On a failed load, the object's error text is kept in m_strErrorMsg and also
                    ' written straight into the response.
                    m_strErrorMsg = "Load Data Error!" & oSysConst.ErrorMessage
                    Response.Write(oSysConst.ErrorMessage)
                End If
            Else
                ' 初始化默认键ID
                ' 这里需要初始化的缺省值，另外，继承类可以调用Check过程来移动查询串到页面
                ShowFrObj()
            End If
        End If

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008) ' "保存"
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)  '"保存该条记录到数据库"
        PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' Reloading first means properties that SaveToObj does not set, such as ConstTypeID,
            ' come from the stored record rather than from defaults.
            If oSysConst.LoadFromDB(m_lKeyID) = True Then
            SaveToObj()
                If oSysConst.SaveToDB() = True Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatus_SavedToDB
                Else
                    m_strErrorMsg = "objStatus=" & oSysConst.ObjStatus & "Save Data Error!" & oSysConst.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oSysConst.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            ' A key of zero or less means a new record, placed under the parent id from
            ' m_lFatherID; after saving, PageAfterSaveInit receives ConstIdx.
            oSysConst.ConstTypeID = m_lFatherID
            SaveToObj()
            If oSysConst.SaveToDB() = True Then
                PageAfterSaveInit(oSysConst.ConstIdx, "", 0) ' 保存后初始化一些数据，包括ID，状态等
            Else
                m_strErrorMsg = "Save Data Error!" & oSysConst.ErrorMessage
            End If

        End If
    End Sub

#Region "程序内部处理过程 "
    Private Sub ShowFrObj()
        ctValidFlag.Value = oSysConst.ValidFlag
        nmOrderIdx.Value = oSysConst.OrderIdx
        txtConstValue.Value = oSysConst.ConstValue
        '[Language0,Language1,Language2]
        txtLanguage0.Value = oSysConst.Language0
        txtLanguage1.Value = oSysConst.Language1
        txtLanguage2.Value = oSysConst.Language2
        txtNote.Value = oSysConst.Note
    End Sub
    ''' <summary>
    ''' This mirrors ShowFrObj over the same seven fields, so a field added to one needs adding to
    ''' the other.
    ''' </summary>
    Private Sub SaveToObj()
        oSysConst.ValidFlag = ctValidFlag.Value
        oSysConst.OrderIdx = nmOrderIdx.Value
        oSysConst.ConstValue = txtConstValue.Value
        '[Language0,Language1,Language2]
        oSysConst.Language0 = txtLanguage0.Value
        oSysConst.Language1 = txtLanguage1.Value
        oSysConst.Language2 = txtLanguage2.Value

        oSysConst.Note = txtNote.Value
        
    End Sub
    Private Sub PrvCheck()
        PageChkPrvObject(0, oSysConst)
    End Sub
#End Region


 
End Class
