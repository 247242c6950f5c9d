' Edits a single port record in a web form. On first load it reads the record named by the MainKey
' query value into oMT and copies its fields into the controls; with no key it shows an empty
' form. Saving copies the controls back into oMT and writes it. With a key, the record is reloaded
' first so the update applies to the stored row; a new record, once saved, is passed to
' PageAfterSaveInit. Rights checks run on every load, after any record has been loaded.
Imports AWSysBase.SysConst
Imports AWWebSvrCtl.CustomControls
Partial Class MTPortRec
    Inherits AWWebSvrCtl.SysPageBase
    Private designerPlaceholderDeclaration As System.Object
    ''' <summary>
    ''' Created fresh on each request, so its contents come only from LoadFromDB or SaveToObj within
    ''' that request.
    ''' </summary>
    Dim oMT As New AWSvcMain.MTPort
    ''' <summary>
    ''' Parsed from MTType on every load and appended to the query passed on after a new record is
    ''' saved.
    ''' </summary>
    Public lMaintainType As AWSysBase.SysConst.MaintainTypeConstants

    '用户代码区
    '***
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '初始化设计器
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The service must be attached before LoadFromDB or SaveToDB is called here or in DoSave.
        oMT.SetService(G_objService)
        Dim strKey As String = G_objService.SB_MyTrim(Request("MainKey"))
        lMaintainType = G_objService.SB_MyVal(Request("MTType"))

        If Page.IsPostBack = False Then

            ' An empty trimmed key means a new record, so the form shows oMT's initial property
            ' values.
            If strKey.Length > 0 Then

                If oMT.LoadFromDB(strKey) = True Then
                    ShowFrObj()
                Else
                    ' The error is kept for the base page in m_strErrorMsg and also written
                    ' straight into the response.
                    m_strErrorMsg = "Load Data Error!" & oMT.ErrorMessage
                    Response.Write(oMT.ErrorMessage)
                End If

            Else
                ShowFrObj()
            End If

        Else
            ' On postback the stored record is loaded so its rights are checked below; the
            ' fields still keep the values the user posted.
            If strKey.Length > 0 Then
                oMT.LoadFromDB(strKey)
            End If
        End If
        If strKey.Length > 0 Then
            ' Once a key exists the port number is locked, so the key of an existing record is not
            ' edited.
            txtPortNo.Locked = True
        End If
        ' Runs after loading, so the object check sees the stored record rather than an empty
        ' object.
        PrvCheck()
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    ''' <summary>
    ''' With a key, the stored record is reloaded and the form values are laid over it before the
    ''' update. Without one, a fresh object is inserted, and the new port number and maintain type
    ''' go to PageAfterSaveInit. For example, a maintain type of 5 gives "&amp;MTType=5".
    ''' </summary>
    Private Function DoSave() As Boolean
        Dim strKey As String = G_objService.SB_MyTrim(Request("MainKey"))

        If strKey.Length > 0 Then
            If oMT.LoadFromDB(strKey) = True Then
                SaveToObj()

                If oMT.SaveToDB() = True Then

                Else
                    m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
                End If
            Else
                ' The key is included so a failed reload can be traced to the record that was
                ' asked for.
                m_strErrorMsg = "Save Data But Load Error!" & oMT.ErrorMessage & "Key=" & System.Convert.ToString(strKey)
            End If

        Else
            SaveToObj()
            If oMT.SaveToDB() = True Then
                MyBase.PageAfterSaveInit(oMT.PortNo, "&MTType=" & lMaintainType.ToString("D"), 1)
            Else
                m_strErrorMsg = "Save Data Error!" & oMT.ErrorMessage
            End If
        End If
    End Function

    ''' <summary>
    ''' ShowFrObj and SaveToObj move the same twelve fields in opposite directions; a field added to
    ''' one must be added to the other.
    ''' </summary>
    Private Sub ShowFrObj()
        txtPortNo.Value = oMT.PortNo
        ctValidFlag.Value = oMT.ValidFlag
        txtStandarCode.Value = oMT.StandarCode
        txtPortNameE.Value = oMT.PortNameE
        txtPortNameC.Value = oMT.PortNameC
        mtLinerNo.Value = oMT.LinerNo
        txtNote.Value = oMT.Note
        mtCountryNo.Value = oMT.CountryNo
        txtRemberCode.Value = oMT.RemberCode
        chkPortType.Value = oMT.PortType
        txtPortNameCFS.Value = oMT.PortNameCFS
        txtPortNameCY.Value = oMT.PortNameCY

    End Sub

    Private Sub SaveToObj()
        oMT.PortNo = txtPortNo.Value
        oMT.ValidFlag = ctValidFlag.Value
        oMT.StandarCode = txtStandarCode.Value

        oMT.RemberCode = txtRemberCode.Value
        oMT.PortNameE = txtPortNameE.Value
        oMT.PortNameC = txtPortNameC.Value
        oMT.Note = txtNote.Value
        oMT.CountryNo = mtCountryNo.Value
        oMT.LinerNo = mtLinerNo.Value
        oMT.PortType = chkPortType.Value
        oMT.PortNameCFS = txtPortNameCFS.Value
        oMT.PortNameCY = txtPortNameCY.Value

    End Sub
    Private Sub PrvCheck()
        PageChkPrvObject(1409, oMT)
        '父类中检查
        PageChkPrvForm(1409)
    End Sub
End Class
