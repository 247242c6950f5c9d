' Stands in for the mail server (SMTP) that the CRM pages send their reminders through
' (AWCRMBase.CRMBaseBusiness.sendMail; web.config appSettings SmtpServer/SmtpPort point it here).
' It accepts every mail on 127.0.0.1 and keeps it: no mail leaves the machine.
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports System.Text

Namespace Global.ObneNiaStubs
    ''' <summary>One mail as received: the envelope sender and recipients, and the message as sent.</summary>
    Public Class SmtpMail
        Public Property MailFrom As String = ""
        Public ReadOnly Property RcptTo As New List(Of String)
        Public Property Data As String = ""
    End Class

    ''' <summary>A local SMTP receiver: answers the SMTP commands and keeps each mail (and writes it to strDir if given).</summary>
    Public Class SmtpSink
        Private ReadOnly m_oListener As TcpListener
        Private ReadOnly m_strDir As String
        Public ReadOnly Property Mails As New List(Of SmtpMail)

        Public Sub New(ByVal lPort As Integer, Optional ByVal strDir As String = "")
            m_oListener = New TcpListener(IPAddress.Loopback, lPort)
            m_strDir = strDir
        End Sub

        Public Sub Start()
            m_oListener.Start()
            Dim t As New Threading.Thread(AddressOf AcceptLoop) With {.IsBackground = True}
            t.Start()
        End Sub

        Public Sub [Stop]()
            m_oListener.Stop()
        End Sub

        Private Sub AcceptLoop()
            Try
                Do
                    Dim oClient As TcpClient = m_oListener.AcceptTcpClient()
                    Dim t As New Threading.Thread(Sub() Serve(oClient)) With {.IsBackground = True}
                    t.Start()
                Loop
            Catch ex As SocketException
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        Private Sub Serve(ByVal oClient As TcpClient)
            Using oClient
                Dim oStream As NetworkStream = oClient.GetStream()
                Dim oReader As New StreamReader(oStream, Encoding.UTF8)
                Dim oWriter As New StreamWriter(oStream, New UTF8Encoding(False)) With {.NewLine = vbCrLf, .AutoFlush = True}
                Dim oMail As New SmtpMail
                oWriter.WriteLine("220 localhost SMTP stand-in")
                Do
                    Dim strLine As String = oReader.ReadLine()
                    If strLine Is Nothing Then Exit Do
                    Dim strCmd As String = strLine.ToUpperInvariant()
                    If strCmd.StartsWith("EHLO") Then
                        oWriter.WriteLine("250-localhost")
                        oWriter.WriteLine("250 8BITMIME")
                    ElseIf strCmd.StartsWith("MAIL FROM:") Then
                        oMail.MailFrom = strLine.Substring(10).Trim().Trim("<"c, ">"c)
                        oWriter.WriteLine("250 OK")
                    ElseIf strCmd.StartsWith("RCPT TO:") Then
                        ' Every recipient is accepted as given, with no check of the address,
                        ' where a real server may refuse one with a 550 reply.
                        oMail.RcptTo.Add(strLine.Substring(8).Trim().Trim("<"c, ">"c))
                        oWriter.WriteLine("250 OK")
                    ElseIf strCmd = "DATA" Then
                        oWriter.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                        Dim sb As New StringBuilder
                        Do
                            Dim strData As String = oReader.ReadLine()
                            If strData Is Nothing OrElse strData = "." Then Exit Do
                            sb.Append(If(strData.StartsWith(".."), strData.Substring(1), strData)).Append(vbCrLf)
                        Loop
                        oMail.Data = sb.ToString()
                        Keep(oMail)
                        oMail = New SmtpMail
                        oWriter.WriteLine("250 OK")
                    ElseIf strCmd = "QUIT" Then
                        oWriter.WriteLine("221 Bye")
                        Exit Do
                    Else
                        ' Any other command gets 250 OK here, HELO, RSET and NOOP included, while
                        ' a real server answers an unknown command with an error and RSET drops
                        ' the pending mail; here RSET leaves oMail as it was.
                        oWriter.WriteLine("250 OK")
                    End If
                Loop
            End Using
        End Sub

        Private Sub Keep(ByVal oMail As SmtpMail)
            SyncLock Mails
                Mails.Add(oMail)
                If m_strDir.Length > 0 Then
                    Directory.CreateDirectory(m_strDir)
                    File.WriteAllText(Path.Combine(m_strDir, Now.ToString("yyyyMMddHHmmssfff") & "_" & Mails.Count & ".eml"),
                                      "X-Rcpt-To: " & String.Join(",", oMail.RcptTo) & vbCrLf & oMail.Data)
                End If
            End SyncLock
        End Sub
    End Class
End Namespace
