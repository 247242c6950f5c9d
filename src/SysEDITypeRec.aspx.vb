''' <summary>
''' Edits one EDI operation-type record through a web form backed by a single business object. On
''' first load it either fetches the record by m_lKeyID and copies its fields into the controls with
''' ShowFrObj, or seeds defaults for a new record. On save, SaveToObj copies the controls back onto
''' the object before SaveToDB. The object is created anew with each page instance, so an update
''' reloads it from the database before overwriting its fields.
''' </summary>
Public Class SysEDITypeRec
    Inherits AWWebSvrCtl.SysPageBase
    Public oSysEDIOpMTType As New Tatium.AWSysPrevlige.SysEDIOpMTType


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        oSysEDIOpMTType.SetService(G_objService)
        If Me.IsPostBack = False Then
            ' A key of zero or less means a new record.
            If m_lKeyID > 0 Then
                If Me.oSysEDIOpMTType.LoadFromDB(m_lKeyID) = True Then
                    Me.ShowFrObj()
                Else
                    ' On a failed load the controls are not filled, and the error is both kept in
                    ' m_strErrorMsg and written straight into the response.
                    m_strErrorMsg = "Load Data Error!" & Me.oSysEDIOpMTType.ErrorMessage
                    Response.Write(Me.oSysEDIOpMTType.ErrorMessage)
                End If
            Else
                ' Defaults for a new record are shown in the form and come back through SaveToObj
                ' on save.
                oSysEDIOpMTType.MakingDate = Now
                oSysEDIOpMTType.MakingPersonNo = G_objService.LG_GetParaStr(101)

                Me.ShowFrObj()
            End If
        Else

        End If

        ' The caption and tooltip are looked up by numeric caption IDs on every request, postbacks
        ' included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
        ' Runs last, after the form is filled, and on every request.
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' A key above zero updates the existing record; otherwise a new one is inserted.
        If m_lKeyID > 0 Then
            '保存
            If Me.oSysEDIOpMTType.LoadFromDB(m_lKeyID) = True Then
                Me.SaveToObj()
                If Me.oSysEDIOpMTType.SaveToDB = True Then
                    ' The saved status goes into ViewState so it survives later postbacks.
                    Me.ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SOS_Saved
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(Me.oSysEDIOpMTType.ObjStatus) & "Save Data Error!" & Me.oSysEDIOpMTType.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & Me.oSysEDIOpMTType.ErrorMessage & "Key=" & m_lKeyID
            End If
        Else
            '先插入
            Me.SaveToObj()
            If Me.oSysEDIOpMTType.SaveToDB = True Then
                ' The object's EDIOpMTTypeID is read after the insert and passed on for the page's
                ' after-save setup.
                Me.PageAfterSaveInit(Me.oSysEDIOpMTType.EDIOpMTTypeID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & Me.oSysEDIOpMTType.ErrorMessage
            End If
        End If

    End Sub


    ''' <summary>
    ''' This is the mirror of SaveToObj; a field added to one must be added to the other, or it will
    ''' not round-trip through the form.
    ''' </summary>
    Private Sub ShowFrObj()
        Me.nmEDIOpTypeIdx.Value = Me.oSysEDIOpMTType.EDIOpTypeIdx
        Me.txtEDIOpTypeName.Value = Me.oSysEDIOpMTType.EDIOpTypeName
        Me.txtEDIOpMethod.Value = Me.oSysEDIOpMTType.EDIOpMethod
        Me.ctMTInOutType.Value = Me.oSysEDIOpMTType.MTInOutType
        Me.txtMTSendURL.Value = Me.oSysEDIOpMTType.MTSendURL
        Me.txtMTSendParaOther.Value = Me.oSysEDIOpMTType.MTSendParaOther
        Me.txtMTSendParaData.Value = Me.oSysEDIOpMTType.MTSendParaData

        Me.ctValidFlag.Value = Me.oSysEDIOpMTType.ValidFlag
        Me.dtMakingDate.Value = Me.oSysEDIOpMTType.MakingDate
        Me.mtMakingPersonNo.Value = Me.oSysEDIOpMTType.MakingPersonNo
        Me.txtMTEDIUid.Value = Me.oSysEDIOpMTType.MTEDIUid
        Me.txtMTEDIPwd.Value = Me.oSysEDIOpMTType.MTEDIPwd
        Me.txtMTEDINote.Value = Me.oSysEDIOpMTType.MTEDINote

    End Sub
    Private Sub SaveToObj()
        ' CInt rounds halves to even (2.5 becomes 2) and throws for values outside the Int32
        ' range.
        Me.oSysEDIOpMTType.EDIOpTypeIdx = CInt(Me.nmEDIOpTypeIdx.Value)
        Me.oSysEDIOpMTType.EDIOpTypeName = Me.txtEDIOpTypeName.Value
        Me.oSysEDIOpMTType.EDIOpMethod = Me.txtEDIOpMethod.Value
        Me.oSysEDIOpMTType.MTInOutType = Me.ctMTInOutType.Value
        Me.oSysEDIOpMTType.MTSendURL = Me.txtMTSendURL.Value
        Me.oSysEDIOpMTType.MTSendParaOther = Me.txtMTSendParaOther.Value
        Me.oSysEDIOpMTType.MTSendParaData = Me.txtMTSendParaData.Value

        Me.oSysEDIOpMTType.ValidFlag = Me.ctValidFlag.Value
        Me.oSysEDIOpMTType.MakingDate = Me.dtMakingDate.Value
        Me.oSysEDIOpMTType.MakingPersonNo = Me.mtMakingPersonNo.Value
        Me.oSysEDIOpMTType.MTEDIUid = Me.txtMTEDIUid.Value
        Me.oSysEDIOpMTType.MTEDIPwd = Me.txtMTEDIPwd.Value
        Me.oSysEDIOpMTType.MTEDINote = Me.txtMTEDINote.Value

    End Sub

    Private Sub PrvCheck()
        ' On first load this sees the loaded or defaulted object. On postback it sees a fresh
        ' object with only the service set.
        Me.PageChkPrvObject(0, Me.oSysEDIOpMTType)
    End Sub
End Class
