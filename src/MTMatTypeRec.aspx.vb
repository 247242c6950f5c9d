' Shows and saves one material-type record through a shared MTMatType object. On the first
' request, Page_Load either loads the record named by the MainKey request value and copies it into
' the form with ShowFrObj, or fills in defaults for a new record. When Save is clicked, DoSave
' copies the form back into the object with SaveToObj and writes it. Permission checks run on
' every request.
Imports AWSysBase
Imports Tatium.AWWMSMain
Imports AWWebSvrCtl

Public Class MTMatTypeRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' A new object is created for each request, so it must be loaded or filled from the form
    ''' before SaveToDB is called.
    ''' </summary>
    Public oMTMatType As New MTMatType
    Public lMainKey As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '设置PageService,服务串
        oMTMatType.SetService(G_objService)
        ' The value is trimmed, so a missing or blank-only key means a new record.
        lMainKey = G_objService.SB_MyTrim(Request("MainKey"))

        ' Controls are filled only on the first request; on postback they keep the posted values,
        ' which SaveToObj reads.
        If Not Page.IsPostBack Then

            If lMainKey.Length > 0 Then
                If oMTMatType.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                Else
                    ' The error is both stored for the base page and written straight into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oMTMatType.ErrorMessage
                    Response.Write(oMTMatType.ErrorMessage)
                End If
            Else
                ' Defaults for a new record are a valid flag of 1, today's date, and the maker
                ' taken from service parameter 101.
                oMTMatType.ValidFlag = 1
                oMTMatType.MakingDate = Today
                oMTMatType.MakingPersonNo = G_objService.LG_GetParaStr(101)
                ShowFrObj()
            End If
        Else
        End If
        ' The check index is set before PrvCheck on every request, including postbacks.
        m_lInputChkIdx = 50020
        PrvCheck()

    End Sub 'Page_Load

    Private Sub BtnSave_ServerClick(sender As Object, ByVal e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    Private Function DoSave() As Boolean

        Dim lMainKey As String = G_objService.SB_MyTrim(Request("MainKey"))

        If lMainKey.Length > 0 Then

            ' The stored record is loaded first, so any fields not on the form keep their saved
            ' values when SaveToObj overwrites the ones that are bound to the form.
            If oMTMatType.LoadFromDB(lMainKey) Then
                SaveToObj()
                If oMTMatType.SaveToDB() Then
                    PageAfterSaveInit(oMTMatType.MatTypeNo, "", 0)
                Else
                    m_strErrorMsg = "Save Data Error!" & oMTMatType.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMTMatType.ErrorMessage & "Key=" & Convert.ToString(lMainKey)
            End If
        Else
            ' With no key, the object holds only the form values.
            SaveToObj()
            If oMTMatType.SaveToDB() Then
                PageAfterSaveInit(oMTMatType.MatTypeNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oMTMatType.ErrorMessage
            End If
        End If

    End Function

    ''' <summary>
    ''' This mirrors SaveToObj field for field; a field added to one should be added to the other.
    ''' </summary>
    Private Sub ShowFrObj()

        txtMatTypeNo.Value = oMTMatType.MatTypeNo
        txtMatTypeNameC.Value = oMTMatType.MatTypeNameC
        txtMatTypeNameE.Value = oMTMatType.MatTypeNameE
        txtRemberCode.Value = oMTMatType.RemberCode
        ctLargeClassFlag.Value = oMTMatType.LargeClassFlag
        ctValidFlag.Value = oMTMatType.ValidFlag
        ctDeleteFlag.Value = oMTMatType.DeleteFlag
        txtNote.Value = oMTMatType.Note

        mtFatherNo.Value = oMTMatType.FatherNo

        mtMakingPersonNo.Value = oMTMatType.MakingPersonNo
        dtMakingDate.Value = oMTMatType.MakingDate


        nmMatAmount.Value = oMTMatType.MatAmount
    End Sub

    Private Sub SaveToObj()
        oMTMatType.MatTypeNo = txtMatTypeNo.Value
        oMTMatType.MatTypeNameC = txtMatTypeNameC.Value
        oMTMatType.MatTypeNameE = txtMatTypeNameE.Value
        oMTMatType.RemberCode = txtRemberCode.Value
        oMTMatType.LargeClassFlag = ctLargeClassFlag.Value
        oMTMatType.ValidFlag = ctValidFlag.Value
        oMTMatType.DeleteFlag = ctDeleteFlag.Value
        oMTMatType.Note = txtNote.Value

        oMTMatType.FatherNo = mtFatherNo.Value

        oMTMatType.MakingPersonNo = mtMakingPersonNo.Value
        oMTMatType.MakingDate = dtMakingDate.Value

        oMTMatType.MatAmount = nmMatAmount.Value

    End Sub

    Private Sub PrvCheck()
        PageChkPrvObject(0, oMTMatType)
        PageChkPrvForm(0)
    End Sub 'PrvCheck

End Class
