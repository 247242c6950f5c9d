Imports AWSvcMain

Public Class ScanMsgRecvRec
    Inherits AWWebSvrCtl.SysPageBase

    Public strUrlBase As String

    Public lLoginType As Integer = 0

    Public lToPersonID As Integer = -1
    Public lMessageID As Integer = -1

    Public strUID As String = ""

    Public bSaveOK As Boolean = False

    Public oMsgMessage As New OAMessage


    Public oMsgTo As New OAMsgTo

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    ''' <summary>
    ''' Opening a message marks it read. The recipient row is loaded by ToPersonID, its old flag is
    ''' shown, and then it is saved with ReadFlag 1 and the current time before the message body
    ''' loads.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        lToPersonID = G_objService.SB_MyVal(Request("ToPersonID"))
        lMessageID = G_objService.SB_MyVal(Request("MessageID"))
        strUID = G_objService.SB_MyTrim(Request("UID"))

        strUrlBase = HandleGetURLBase(G_objService, Request.Url.AbsoluteUri)
        lLoginType = GetLoginType(G_objService, strUID)

        ' On a postback nothing is reloaded, and the row is not marked read again.
        If Not IsPostBack Then
            oMsgMessage.SetService(G_objService)
            oMsgTo.SetService(G_objService)

            If oMsgTo.LoadFromDB(lToPersonID) Then
                mtToPersonNo.Value = oMsgTo.ToPersonNo
                ' ctReadFlag gets the flag before it is overwritten, so it shows whether the
                ' message was unread when opened.
                ctReadFlag.Value = oMsgTo.ReadFlag

                oMsgTo.ReadFlag = 1
                oMsgTo.ReadDate = Now
                oMsgTo.SaveToDB()


                ' The message loads only when the recipient row exists, so an unknown ToPersonID
                ' leaves every field blank even with a valid MessageID.
                If oMsgMessage.LoadFromDB(lMessageID) Then
                    txtSubstract.Value = oMsgMessage.Substract
                    txtContent.Value = oMsgMessage.Content

                    mtMakingPersonNo.Value = oMsgMessage.MakingPersonNo
                    dtMakingDate.Value = oMsgMessage.MakingDate

                    dtValidFromDate.Value = oMsgMessage.ValidFromDate
                    dtValidToDate.Value = oMsgMessage.ValidToDate
                End If

            End If

        Else
        End If


    End Sub

End Class
