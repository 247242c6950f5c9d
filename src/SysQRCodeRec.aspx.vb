' Code-behind for a web form that shows and edits one QR code record held in oQRCode. On first
' load, a positive MainKey from the request loads that record and marks the form as search-loaded.
' Otherwise the making date, making person and department are seeded for a new record, and either
' way ShowFrObj copies the object into the controls. The key and status live in ViewState under
' VS_IDKey and VS_ObjStatus between postbacks. DoSave picks its save path from that status, and
' DoNew resets both.
Imports AWSysBase
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls

Public Class SysQRCodeRec
    Inherits SysPageBase
    Public lPrvFromIdx As Integer = -1
    Public lPrvValue As SysConst.PrvFormOperatorConstants = SysConst.PrvFormOperatorConstants.sysPrvShow
    ''' <summary>
    ''' A new page instance, and so a fresh object, is built on every request, so nothing loaded
    ''' here survives a postback except what ViewState and the controls carry.
    ''' </summary>
    Public oQRCode As New AWSvcMain.QRCodeTB

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Protected WithEvents txtQRCode As CustomControls.CtlText
    Protected WithEvents txtSubCode As CustomControls.CtlText
    Protected WithEvents ctUseFlag As CustomControls.CtlConst
    Protected WithEvents dtMakingDate As CustomControls.CtlDate
    Protected WithEvents mtMakingPersonNo As CustomControls.CtlMT
    Protected WithEvents dtUseDate As CustomControls.CtlDate
    Protected WithEvents mtUsePersonNo As CustomControls.CtlMT
    Protected WithEvents mtDepartmentNo As CustomControls.CtlMT
    Protected WithEvents txtUseNote As CustomControls.CtlText
    Protected WithEvents mtWareHouseNo As CustomControls.CtlMT
    Protected WithEvents BtnNew As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnSave As System.Web.UI.HtmlControls.HtmlInputButton

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objStatus As SysConst.SysObjStatusConstants = SysConst.SysObjStatusConstants.sysStCreateNew
        Dim lViewState As Integer
        If IsPostBack = False Then
            ' A missing or non-positive key is treated as a new, unsaved record and stored as -1.
            lViewState = CInt(G_objService.SB_MyVal(Request("MainKey")))
            If lViewState > 0 Then
                Me.ViewState("VS_IDKey") = lViewState
            Else
                Me.ViewState("VS_IDKey") = -1 'IDKey of not saved is -1
            End If
            If lViewState > 0 Then
                ' The service is attached before loading, as DoSave also does before any database
                ' call.
                oQRCode.SetService(G_objService)
                If oQRCode.LoadFromDB(lViewState) = True Then
                    objStatus = SysConst.SysObjStatusConstants.sysStSearchLoad
                    Me.ViewState("VS_ObjStatus") = objStatus

                    ShowFrObj()
                Else
                    ' On a failed load VS_ObjStatus is not written and ShowFrObj is not called, so
                    ' the controls keep their markup values.
                    m_strErrorMsg = "Load Data Error!" & oQRCode.ErrorMessage
                    Response.Write(oQRCode.ErrorMessage)
                End If

            Else
                ' New-record defaults: the current time plus two values read through
                ' LG_GetParaStr.
                oQRCode.MakingDate = Now
                oQRCode.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oQRCode.DepartmentNo = G_objService.LG_GetParaStr(100)
                ShowFrObj()
            End If
        Else
            ' On postback only the key is recovered; oQRCode is not reloaded here, so it stays
            ' empty until DoSave loads it.
            lViewState = G_GetFormIDKeyInt(Me.ViewState("VS_IDKey"))
        End If

        'Set Input Fields In Page Begin
        m_lInputChkIdx = 45860

        'Set Input Fields In Page End

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        BtnNew.Value = G_objService.DB_GetFieldCaption(7004000)
        BtnNew.Attributes("title") = G_objService.DB_GetFieldCaption(7004001)

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        DoSave()
    End Sub

    Private Function DoSave() As Boolean
        ' The status stored by Page_Load, DoNew or an earlier save decides whether this is a first
        ' save or a save of an existing record.
        Dim objStatus As SysConst.SysObjStatusConstants = G_GetFormObjStatus(Me.ViewState("VS_ObjStatus"))
        oQRCode.SetService(G_objService)
        Select Case objStatus
            Case SysConst.SysObjStatusConstants.sysStCreateNew
                SaveToObj()
                If oQRCode.SaveToDB() = True Then
                    ' After a successful first save the status and new QRCodeID are stored, so a
                    ' second click saves the same record again rather than a second new one.
                    Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.sysStSearchLoad
                    Me.ViewState("VS_IDKey") = oQRCode.QRCodeID
                    PageAfterSaveInit(CStr(oQRCode.QRCodeID), "", 0)
                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oQRCode.ObjStatus)) & "Save Data Error!" & oQRCode.ErrorMessage
                End If
            Case SysConst.SysObjStatusConstants.sysStSearchLoad
                Dim lKey As Integer
                lKey = G_GetFormIDKeyInt(Me.ViewState("VS_IDKey"))

                ' Because oQRCode is fresh on each request, the stored record is reloaded first
                ' and only then overwritten by the form values. Properties that SaveToObj does not
                ' touch therefore keep their database values.
                If oQRCode.LoadFromDB(lKey) = True Then
                    SaveToObj()
                    If oQRCode.SaveToDB() = True Then
                        Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.sysStSearchLoad
                    Else
                        m_strErrorMsg = "objStatus=" & Convert.ToString(CInt(oQRCode.ObjStatus)) & "Save Data Error!" & oQRCode.ErrorMessage
                    End If
                Else
                    m_strErrorMsg = "Save Data But Load Error!" & oQRCode.ErrorMessage & "Key=" & Convert.ToString(lKey)
                    Return False
                End If
        End Select


    End Function

    Private Sub BtnNew_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNew.ServerClick
        DoNew()
    End Sub
    Private Function DoNew() As Boolean
        ' Resetting the status makes the next save take the new-record path.
        Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.sysStCreateNew
        Me.ViewState("VS_IDKey") = ""
        oQRCode.MakingDate = Now
        oQRCode.MakingPersonNo = G_objService.LG_GetParaStr(101)
        oQRCode.DepartmentNo = G_objService.LG_GetParaStr(100)
        ' Fields other than the three seeded above take whatever the freshly constructed object
        ' holds, which clears what the form showed.
        ShowFrObj()

    End Function
    ''' <summary>
    ''' ShowFrObj and SaveToObj map the same ten fields in opposite directions, so a field added to
    ''' the form must be added to both.
    ''' </summary>
    Private Sub ShowFrObj()
        txtQRCode.Value = oQRCode.QRCode
        txtSubCode.Value = oQRCode.SubCode
        ctUseFlag.Value = oQRCode.UseFlag
        dtMakingDate.Value = oQRCode.MakingDate
        mtMakingPersonNo.Value = oQRCode.MakingPersonNo
        dtUseDate.Value = oQRCode.UseDate
        mtUsePersonNo.Value = oQRCode.UsePersonNo
        mtDepartmentNo.Value = oQRCode.DepartmentNo
        txtUseNote.Value = oQRCode.UseNote
        mtWareHouseNo.Value = oQRCode.WareHouseNo
    End Sub
    Private Sub SaveToObj()
        oQRCode.QRCode = txtQRCode.Value
        oQRCode.SubCode = txtSubCode.Value
        oQRCode.UseFlag = ctUseFlag.Value
        oQRCode.MakingDate = dtMakingDate.Value
        oQRCode.MakingPersonNo = mtMakingPersonNo.Value
        oQRCode.UseDate = dtUseDate.Value
        oQRCode.UsePersonNo = mtUsePersonNo.Value
        oQRCode.DepartmentNo = mtDepartmentNo.Value
        oQRCode.UseNote = txtUseNote.Value
        oQRCode.WareHouseNo = mtWareHouseNo.Value
    End Sub
    Private Sub PrvChkForm()

    End Sub
End Class
