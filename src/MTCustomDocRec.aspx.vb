''' <summary>
''' Code-behind for a page that edits one MTCustomDoc record, chosen by the trimmed MainKey request
''' value. On the first request it either loads that record or sets defaults for a new one, then
''' copies the fields into the form controls through ShowFrObj. On the save button, DoSave loads the
''' record again by the same key (or starts from a blank object), copies the form back through
''' SaveToObj and writes it with SaveToDB. Failures are reported through m_strErrorMsg, and
''' privilege checks run on every request.
''' </summary>
Public Class MTCustomDocRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' A new object is made on each request, so on a postback it holds only what DoSave loads or
    ''' copies into it.
    ''' </summary>
    Public oCustomDoc As New AWSvcMain.MTCustomDoc
    Public lMainKey As String


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oCustomDoc.SetService(G_objService)
        ' An empty trimmed key selects the new-record path.
        lMainKey = G_objService.SB_MyTrim(Request("MainKey"))

        If Not Page.IsPostBack Then
            If lMainKey.Length > 0 Then
                '1.載入單頭
                If oCustomDoc.LoadFromDB(lMainKey) Then
                    '4.秀出單頭
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oCustomDoc.ErrorMessage
                    Response.Write(oCustomDoc.ErrorMessage)
                End If
            Else
                ' Defaults for a new record are only shown in the form here and are not stored
                ' until a save.
                oCustomDoc.ValidFlag = 1
                oCustomDoc.MakingDate = Today
                oCustomDoc.MakingPersonNo = G_objService.LG_GetParaStr(101)
                '4.秀出單頭
                ShowFrObj()
            End If
        Else
        End If

        ' Set on every request, postbacks included, before PrvCheck runs.
        m_lInputChkIdx = 50002
        PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    Private Function DoSave() As Boolean
        Dim strMainKey As String = G_objService.SB_MyTrim(Request("MainKey"))

        If strMainKey.Length > 0 Then
            '1.載入單頭
            If oCustomDoc.LoadFromDB(strMainKey) Then
                '2.將物件 塞到單頭
                SaveToObj()

                '3.存入資料庫
                If oCustomDoc.SaveToDB() Then
                    Call PageAfterSaveInit(oCustomDoc.CustomDocNo, "", 0)
                Else
                    m_strErrorMsg = "Save Data Error!" & oCustomDoc.ErrorMessage
                End If
            Else
                ' The key is added so a failed reload can be traced to its record.
                m_strErrorMsg = "Save Data But Load Error!" & oCustomDoc.ErrorMessage & "Key=" & Convert.ToString(strMainKey)
            End If
        Else
            ' An empty key means a new record. This object is created fresh on each request, so
            ' the making date and person are set here along with the fields copied from the form.
            oCustomDoc.MakingDate = Today
            oCustomDoc.MakingPersonNo = G_objService.LG_GetParaStr(101)
            Call SaveToObj()
            If oCustomDoc.SaveToDB Then
                Call PageAfterSaveInit(oCustomDoc.CustomDocNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oCustomDoc.ErrorMessage
            End If
        End If
    End Function
    Private Sub ShowFrObj()
        txtCustomDocNo.Value = oCustomDoc.CustomDocNo
        txtRemberCode.Value = oCustomDoc.RemberCode
        txtCustomDocNameC.Value = oCustomDoc.CustomDocNameC
        txtCustomDocNameE.Value = oCustomDoc.CustomDocNameE
        ctCustomDocType.Value = oCustomDoc.CustomDocType
        ctValidFlag.Value = oCustomDoc.ValidFlag
        txtNote.Value = oCustomDoc.Note
    End Sub
    Private Sub SaveToObj()
        oCustomDoc.CustomDocNo = txtCustomDocNo.Value
        oCustomDoc.RemberCode = txtRemberCode.Value
        oCustomDoc.CustomDocNameC = txtCustomDocNameC.Value
        oCustomDoc.CustomDocNameE = txtCustomDocNameE.Value
        oCustomDoc.CustomDocType = ctCustomDocType.Value
        oCustomDoc.ValidFlag = ctValidFlag.Value
        oCustomDoc.Note = txtNote.Value
    End Sub
    Private Sub PrvCheck()
        PageChkPrvObject(0, oCustomDoc)
        PageChkPrvForm(0)
    End Sub
End Class
