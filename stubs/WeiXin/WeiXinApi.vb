' Stands in for the WeChat official-account API (api.weixin.qq.com) that Tatium.AWWeiXin.WXMain
' calls: /cgi-bin/token gives an access token to any appid/secret, /cgi-bin/message/template/send
' takes a template message and keeps it (in a folder, when given). web.config appSettings WeiXinApiURL points WXMain here
' (127.0.0.1); nothing leaves the machine.
Imports System.Net
Imports System.IO
Imports System.Text

Namespace Global.ObneNiaStubs
    Public Class WeiXinApi
        Private ReadOnly m_oListener As New HttpListener
        ''' <summary>The bodies (JSON) of the template messages received, in order.</summary>
        Public ReadOnly Property Messages As New List(Of String)
        Private ReadOnly m_strDir As String

        Public Sub New(Optional ByVal lPort As Integer = 8091, Optional ByVal strDir As String = "")
            m_oListener.Prefixes.Add("http://127.0.0.1:" & lPort & "/")
            m_strDir = strDir
        End Sub

        Public Sub Start()
            m_oListener.Start()
            Dim oThread As New Threading.Thread(AddressOf Serve)
            oThread.IsBackground = True
            oThread.Start()
        End Sub

        Public Sub [Stop]()
            m_oListener.Close()
        End Sub

        Private Sub Serve()
            While m_oListener.IsListening
                Dim oCtx As HttpListenerContext
                Try
                    oCtx = m_oListener.GetContext()
                Catch
                    Return
                End Try
                Dim strAns As String
                Dim strPath As String = oCtx.Request.Url.AbsolutePath
                If strPath = "/cgi-bin/token" Then
                    strAns = If(oCtx.Request.QueryString("appid") & "" = "", "{""errcode"":40013,""errmsg"":""invalid appid""}", "{""access_token"":""STUBTOKEN"",""expires_in"":7200}")
                ElseIf strPath = "/cgi-bin/message/template/send" Then
                    If oCtx.Request.QueryString("access_token") <> "STUBTOKEN" Then
                        strAns = "{""errcode"":40001,""errmsg"":""invalid credential""}"
                    Else
                        Using oReader As New StreamReader(oCtx.Request.InputStream, Encoding.UTF8)
                            SyncLock Messages
                                Messages.Add(oReader.ReadToEnd())
                                If m_strDir.Length > 0 Then
                                    Directory.CreateDirectory(m_strDir)
                                    File.WriteAllText(Path.Combine(m_strDir, Now.ToString("yyyyMMddHHmmssfff") & "_" & Messages.Count & ".json"), Messages.Last())
                                End If
                            End SyncLock
                        End Using
                        strAns = "{""errcode"":0,""errmsg"":""ok"",""msgid"":" & Messages.Count & "}"
                    End If
                Else
                    strAns = "{""errcode"":404,""errmsg"":""unknown""}"
                End If
                Dim aBytes() As Byte = Encoding.UTF8.GetBytes(strAns)
                oCtx.Response.ContentType = "application/json"
                oCtx.Response.OutputStream.Write(aBytes, 0, aBytes.Length)
                oCtx.Response.Close()
            End While
        End Sub
    End Class
End Namespace
