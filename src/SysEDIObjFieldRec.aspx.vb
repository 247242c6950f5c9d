' Displays and edits one EDI object field record through form controls. Page_Load reads MainID,
' MainKey and CustomerNo on every request and gives the page service to oSysEDIObject. On the
' first request only, it loads the record when the key is positive and copies it to the controls
' with ShowFrObj. The save button fills the object from the controls with SaveToObj, then calls
' SaveToDB. Any failure text goes to m_strErrorMsg.
Imports Tatium.AWSysPrevlige


Public Class SysEDIObjFieldRec
    Inherits AWWebSvrCtl.SysPageBase
#Region "declare"
    ''' <summary>
    ''' ASP.NET builds a new page instance for each request, so this object starts empty on every
    ''' postback until LoadFromDB or SaveToObj fills it.
    ''' </summary>
    Public oSysEDIObject As New SysEDIObjField
    Private lKey As Integer
    Private lID As String
    Private strCustomerNo As String
#End Region
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lID = G_objService.SB_MyTrim(Request("MainID"))
        ' A key of zero or less makes both Page_Load and the save handler treat the record as new.
        lKey = CInt(G_objService.SB_MyVal(Request("MainKey")))
        strCustomerNo = G_objService.SB_MyTrim(Request("CustomerNo"))
        oSysEDIObject.SetService(G_objService)
        ' On postbacks the controls keep their posted values, which SaveToObj then reads, so they
        ' must not be refilled here.
        If IsPostBack = False Then
            If lKey > 0 Then
                If oSysEDIObject.LoadFromDB(lKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oSysEDIObject.ErrorMessage
                    Response.Write(oSysEDIObject.ErrorMessage)
                End If

            Else
                ShowFrObj()
            End If
        End If


    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        If Me.lKey > 0 Then
            ' The record is reloaded first so that SaveToDB works on the stored record rather than
            ' on the new empty object.
            If oSysEDIObject.LoadFromDB(Me.lKey) Then
                Call SaveToObj()
                If oSysEDIObject.SaveToDB() Then
                Else
                    m_strErrorMsg = "Save Data Error!" & oSysEDIObject.ErrorMessage
                End If
            Else
                ' ObjStatus is put in the message to show the object's state when the load failed.
                m_strErrorMsg = "objStatus=" & CInt(oSysEDIObject.ObjStatus) & "Save Data Error!" & oSysEDIObject.ErrorMessage
            End If
        Else
            Call SaveToObj()
            If oSysEDIObject.SaveToDB() Then
            Else
                m_strErrorMsg = "Save Data Error!" & oSysEDIObject.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        Me.nmEDIObjFieldID.Value = oSysEDIObject.EDIObjFieldID
        Me.nmEDIObjectID.Value = oSysEDIObject.EDIObjectID
        Me.ctEDIFieldType.Value = oSysEDIObject.EDIFieldType
        Me.txtEDIFieldNote.Value = oSysEDIObject.EDIFieldNote
        Me.nmMatchColIdx.Value = oSysEDIObject.MatchColIdx
        Me.ctDataType.Value = oSysEDIObject.DataType
        Me.txtMTMatchSQL.Value = oSysEDIObject.MTMatchSQL
        Me.txtFieldCvtScript.Value = oSysEDIObject.FieldCvtScript
        Me.txtFieldDefValue.Value = oSysEDIObject.FieldDefValue
        Me.ctMustFlag.Value = oSysEDIObject.MustFlag
        Me.txtObjPropertyName.Value = oSysEDIObject.ObjPropertyName
        Me.ctValidFlag.Value = oSysEDIObject.ValidFlag
        Me.txtFieldName.Value = oSysEDIObject.FieldName
    End Sub
    Private Sub SaveToObj()
        ' CInt throws on an empty or non-numeric value, so numeric controls need a number before
        ' saving; for example, "12.6" becomes 13.
        oSysEDIObject.EDIObjFieldID = CInt(Me.nmEDIObjFieldID.Value)
        oSysEDIObject.EDIObjectID = CInt(Me.nmEDIObjectID.Value)
        oSysEDIObject.EDIFieldType = Me.ctEDIFieldType.Value
        oSysEDIObject.EDIFieldNote = Me.txtEDIFieldNote.Value
        oSysEDIObject.MatchColIdx = CInt(Me.nmMatchColIdx.Value)
        oSysEDIObject.DataType = Me.ctDataType.Value
        oSysEDIObject.MTMatchSQL = Me.txtMTMatchSQL.Value
        oSysEDIObject.FieldCvtScript = Me.txtFieldCvtScript.Value
        oSysEDIObject.FieldDefValue = Me.txtFieldDefValue.Value
        oSysEDIObject.MustFlag = Me.ctMustFlag.Value
        oSysEDIObject.ObjPropertyName = Me.txtObjPropertyName.Value
        oSysEDIObject.ValidFlag = Me.ctValidFlag.Value
        oSysEDIObject.FieldName = Me.txtFieldName.Value
    End Sub

End Class
