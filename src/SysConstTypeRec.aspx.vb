' Edits one constant-type record through a web form. On the first request, a positive m_lKeyID
' loads that record into the controls; otherwise the controls get the new object's values. On
' save, an existing key reloads the record, copies the posted values over it and writes it back. A
' new record is saved and then passed to PageAfterSaveInit with its ConstTypeID. ShowFrObj and
' SaveToObj copy the same eight fields in opposite directions, so a field added to one belongs in
' the other, and errors are kept in m_strErrorMsg.
Imports AWSysBase.SysConst

Partial Public Class SysConstTypeRec
    Inherits AWWebSvrCtl.SysPageBase

    Public oSysConstType As New Tatium.AWSysPrevlige.SysConstType
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The service is attached on every request because the page, and so this object, is
        ' created anew each time, and LoadFromDB and SaveToDB both come after this line.
        oSysConstType.SetService(G_objService)
        If Not IsPostBack Then
            If m_lKeyID > 0 Then

                If oSysConstType.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oSysConstType.ErrorMessage
                    Response.Write(oSysConstType.ErrorMessage)
                End If

            Else
                ShowFrObj()
            End If
        Else
        End If
        ' These run outside the IsPostBack check, so the button text and tooltip are set again on
        ' each request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If m_lKeyID > 0 Then
            ' Loading first means properties the form does not cover start from the stored record
            ' before SaveToObj overwrites the eight edited ones.
            If oSysConstType.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                If oSysConstType.SaveToDB() Then
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.SysObjStatus_Load
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oSysConstType.ObjStatus) & "Save Data Error!" & oSysConstType.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oSysConstType.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            SaveToObj()
            If oSysConstType.SaveToDB() Then
                PageAfterSaveInit(CStr(oSysConstType.ConstTypeID), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oSysConstType.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        nmListIdx.Value = oSysConstType.ListIdx
        nmConvertIdx.Value = oSysConstType.ConvertIdx
        txtConstTypeName.Value = oSysConstType.ConstTypeName
        ctAppType.Value = oSysConstType.AppType
        ctSystemType.Value = oSysConstType.SystemType
        txtTableName.Value = oSysConstType.TableName
        txtFieldName.Value = oSysConstType.FieldName
        txtConstNote.Value = oSysConstType.ConstNote


    End Sub

    Private Sub SaveToObj()
        oSysConstType.ListIdx = nmListIdx.Value
        oSysConstType.ConvertIdx = nmConvertIdx.Value
        oSysConstType.ConstTypeName = txtConstTypeName.Value
        oSysConstType.AppType = ctAppType.Value
        oSysConstType.SystemType = ctSystemType.Value
        oSysConstType.TableName = txtTableName.Value
        oSysConstType.FieldName = txtFieldName.Value
        oSysConstType.ConstNote = txtConstNote.Value

    End Sub
    Private Sub PrvCheck()
        PageChkPrvObject(0, oSysConstType)
    End Sub
End Class
