Imports AWSvcMain

''' <summary>
''' The reply goes back to the author of the original message, under the same MainID.
''' </summary>
Public Class ScanMessageReplyRec
    Inherits AWWebSvrCtl.SysPageBase

    Public lToPersonID As Integer = -1
    Public lMessageID As Integer = -1

    Public strUID As String = ""

    Public bSaveOK As Boolean = False

    Public oMsgMessage As New OAMessage


    Public oMsgTo As New OAMsgTo
    Public lOBLID As Integer
    Private strToPersonNos As String = ""

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    ''' <summary>
    ''' Page_Load also runs on the postback raised by ImageButton1, before the click handler. So
    ''' strUID, strToPersonNos and lOBLID are filled again from the query string and the stored
    ''' message before that handler reads them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        lMessageID = G_objService.SB_MyVal(Request("MessageID"))
        strUID = G_objService.SB_MyTrim(Request("UID"))

        G_objService.Sys_WriteDebug("lToPersonID", strUID)
        G_objService.Sys_WriteDebug("lMessageID", lMessageID)

        ' If MessageID is missing or not positive, nothing is loaded, so a later save sends an
        ' empty recipient number and a MainID of 0.
        If lMessageID > 0 Then
            oMsgMessage.SetService(G_objService)

            If oMsgMessage.LoadFromDB(lMessageID) Then
                ' The "Re:" subject is only prefilled on the first request, so a subject the user
                ' has edited survives the postback.
                If Not IsPostBack Then
                    txtSubstract.Value = "Re:" & oMsgMessage.Substract
                End If

                strToPersonNos = oMsgMessage.MakingPersonNo

                lOBLID = oMsgMessage.MainID
            Else
                m_strErrorMsg = "Load Data Error!" & oMsgMessage.ErrorMessage
                Response.Write(oMsgMessage.ErrorMessage)
            End If
        Else
        End If


    End Sub

    Private Sub ImageButton1_ServerClick(sender As Object, e As EventArgs) Handles ImageButton1.Click
        oMsgMessage.SetService(G_objService)
        ' The object Page_Load filled with the original message is reused for the reply, which is
        ' why the author number and MainID were captured into fields first.
        oMsgMessage.ClearData(False)
        oMsgMessage.MakingPersonNo = strUID
        oMsgMessage.MakingDate = Now
        oMsgMessage.Substract = txtSubstract.Value
        oMsgMessage.Content = txtContent.Value
        oMsgMessage.MsgNote = txtMsgNote.Value

        oMsgMessage.MainID = lOBLID

        ' The recipient row is written only after the message saves, because it needs the new
        ' MessageID. The inputs lock only when both saves succeed.
        If oMsgMessage.SaveToDB() = True Then
            oMsgTo.SetService(G_objService)
            oMsgTo.ClearData(False)
            oMsgTo.ToPersonNo = strToPersonNos
            oMsgTo.MessageID = oMsgMessage.MessageID
            If oMsgTo.SaveToDB = True Then
                txtMsgNote.Locked = True
                txtContent.Locked = True
            End If

        End If
    End Sub
End Class
