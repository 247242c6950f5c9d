Imports AWSysBase.SysConst
Imports AWWebSvrCtl.CustomControls
''' <summary>
''' Page for maintaining one section record. On the first request it fills the form controls from
''' oMT, and on a save postback it copies the controls back into oMT and writes the record to the
''' database.
''' </summary>
Public Class MTSection
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' oMT holds the record that loading, display and saving all work on. Each request builds a new
    ''' page, so oMT starts empty every time and must be wired to the service before it is used.
    ''' </summary>
    Public oMT As New AWSvcMain.MTSection
    Public lMaintainType As MaintainTypeConstants
    Public lOPType As Integer
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SetService runs on every request, postbacks included, because LoadFromDB and SaveToDB in
        ' DoSave rely on it.
        oMT.SetService(G_objService)
        ' An empty MainKey means a new record is being added. A non-empty MainKey is the key of an
        ' existing record to edit.
        Dim strMk As String = G_objService.SB_MyTrim(Request("MainKey")) '主键值
        lMaintainType = G_objService.SB_MyVal(Request("MTType"))
        lOPType = G_objService.SB_MyVal(Request("OPType"))
        ' Controls are filled only on the first request. On a postback ShowFrObj is skipped, so
        ' the values the user posted are not overwritten before BtnSave_ServerClick reads them.
        If Me.IsPostBack = False Then
            If strMk.Length > 0 Then
                If oMT.LoadFromDB(strMk) = True Then
                    ShowFrObj()
                Else
                    ' The load error is stored for the base page and also written straight into
                    ' the response.
                    Me.m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If
            Else  'New Add Obj
                oMT.MakingDate = Now
                oMT.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ' A new record gets a proposed section number from SB_GetNextIndex. It is given
                ' the two MTSectionNo maintain field names (indexes 0 and 1), an empty string and
                ' "001".
                oMT.SectionNo = G_objService.SB_GetNextIndex(
                                                                G_objService.MT_GetMaintainFieldName(MaintainTypeConstants.MTSectionNo, 0),
                                                                G_objService.MT_GetMaintainFieldName(MaintainTypeConstants.MTSectionNo, 1),
                                                                "", "001")
                oMT.DepartmentNo = G_objService.LG_GetParaStr(100)
                oMT.ValidFlag = 1
                ShowFrObj()
            End If
        Else
        End If
        ' This runs on every request, so the key field stays locked whenever an existing record is
        ' being edited. New records keep the field editable.
        If strMk.Length > 0 Then txtSectionNo.Locked = True
        Me.m_lInputChkIdx = 50019
        ' On the first request this runs after oMT is loaded or initialised, so the object
        ' privilege check sees the record.
        PrvCheck()
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' When editing, the record is reloaded from the database before the form values are laid over
    ''' it, because oMT is empty on a postback. When adding, the empty oMT is filled from the form
    ''' and saved. Failures only set m_strErrorMsg.
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strMk As String = G_objService.SB_MyTrim(Request("MainKey"))
        If strMk.Length > 0 Then
            If oMT.LoadFromDB(strMk) = True Then
                SaveToObj()
                If oMT.SaveToDB() = True Then
                Else
                    Me.m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                Me.m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" &
                               Convert.ToString(strMk)
            End If
        Else
            SaveToObj()
            If oMT.SaveToDB() = True Then
                ' After a new record is saved, the page is reinitialised on its new SectionNo. For
                ' example, lMaintainType 3 passes "&MTType=3".
                Me.PageAfterSaveInit(oMT.SectionNo, "&MTType=" & CInt(lMaintainType).ToString, 1)
            Else
                Me.m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
            End If
        End If
    End Function

    Private Sub ShowFrObj()
        txtSectionNo.Value = oMT.SectionNo
        ctValidFlag.Value = oMT.ValidFlag
        txtSectionNameC.Value = oMT.SectionNameC
        txtSectionNameE.Value = oMT.SectionNameE
        txtRemberCode.Value = oMT.RemberCode
        txtNote.Value = oMT.Note
        txtStandarCode.Value = oMT.StandarCode
        mtFatherNo.Value = oMT.FatherNo
        mtDepartMentNo.Value = oMT.DepartmentNo
        mtMakingPersonNo.Value = oMT.MakingPersonNo
        dtMakingDate.Value = oMT.MakingDate
    End Sub

    ''' <summary>
    ''' Mirrors ShowFrObj field by field, so a field added to one must be added to the other.
    ''' </summary>
    Private Sub SaveToObj()
        oMT.SectionNo = txtSectionNo.Value
        oMT.ValidFlag = Me.ctValidFlag.Value
        oMT.RemberCode = txtRemberCode.Value
        oMT.SectionNameE = txtSectionNameE.Value
        oMT.SectionNameC = txtSectionNameC.Value
        oMT.Note = txtNote.Value
        oMT.FatherNo = mtFatherNo.Value
        oMT.StandarCode = txtStandarCode.Value
        oMT.DepartmentNo = mtDepartMentNo.Value
        oMT.MakingPersonNo = mtMakingPersonNo.Value
        oMT.MakingDate = Me.dtMakingDate.Value
    End Sub
    Private Sub PrvCheck()
        ' The object-level check and the form-level check use the same index, 1419.
        PageChkPrvObject(1419, oMT)
        PageChkPrvForm(1419)
    End Sub
#End Region

End Class
