' Shows one system-setting record in a form and saves the edits back to the database. A positive
' m_lKeyID selects an existing record: it is loaded on the first request and reloaded before each
' save. Otherwise a new record is inserted from the form values. ShowFrObj copies object values
' into the controls, and SaveToObj copies them back.
Imports System.Text
Imports AWSysBase
Public Class SystemSetRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oSystemSet As New Tatium.AWSysPrevlige.SystemSet

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Load handler runs before the save click handler, so the service is attached before
        ' BtnSave_ServerClick calls LoadFromDB or SaveToDB.
        oSystemSet.SetService(G_objService)
        If Not IsPostBack() Then


            If m_lKeyID > 0 Then
                If oSystemSet.LoadFromDB(m_lKeyID) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oSystemSet.ErrorMessage
                    Response.Write(oSystemSet.ErrorMessage)
                End If
            Else
                ShowFrObj()
            End If
        Else
        End If
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' For existing records, index, edit flag and description are locked, leaving only the
        ' value editable among the four fields.
        If m_lKeyID > 0 Then
            nmSetIndex.Locked = True
            ctEditFlag.Locked = True
            txtSetDescription.Locked = True

        End If
        
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        If m_lKeyID > 0 Then
            ' oSystemSet is created anew on each request, so it is reloaded here before SaveToObj
            ' overwrites its four form fields.
            If oSystemSet.LoadFromDB(m_lKeyID) = True Then
                SaveToObj()

                If oSystemSet.SaveToDB = True Then
                    Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.SysObjStatusView
                Else
                    m_strErrorMsg = "objStatus=" + System.Convert.ToString(CInt(oSystemSet.ObjStatus)) + "Save Data Error!" + oSystemSet.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oSystemSet.ErrorMessage + "Key=" + CStr(m_lKeyID)
            End If
        Else
            SaveToObj()
            If oSystemSet.SaveToDB() = True Then
                ' A new record's SetIndex, converted to a string, is passed to PageAfterSaveInit.
                PageAfterSaveInit(CStr(oSystemSet.SetIndex), "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" + oSystemSet.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        nmSetIndex.Value = oSystemSet.SetIndex
        
        txtSetDescription.Value = oSystemSet.SetDescription
        txtSetValue.Value = oSystemSet.SetValue
        ctEditFlag.Value = oSystemSet.EditFlag

    End Sub

    Private Sub SaveToObj()
        oSystemSet.SetIndex = CInt(nmSetIndex.Value)
        
        oSystemSet.SetDescription = txtSetDescription.Value
        oSystemSet.SetValue = txtSetValue.Value
        oSystemSet.EditFlag = ctEditFlag.Value

    End Sub

    Private Sub PrvCheck()
        PageChkPrvForm(0)
    End Sub
     
End Class
