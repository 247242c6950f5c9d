' Stands in for the WeChat official-account API (api.weixin.qq.com) that Tatium.AWWeiXin.WXMain
' calls: /cgi-bin/token gives an access token to any appid/secret, /cgi-bin/message/template/send
' takes a template message and keeps it (in a folder, when given). web.config appSettings WeiXinApiURL points WXMain here
' (127.0.0.1); nothing leaves the machine.
Imports System.Net

Namespace Global.ObneNiaStubs
    Public Class WeiXinApi
        Inherits HttpStub
        ''' <summary>The bodies (JSON) of the template messages received, in order.</summary>
        Public ReadOnly Property Messages As New List(Of String)

        Public Sub New(Optional ByVal lPort As Integer = 8091, Optional ByVal strDir As String = "")
            MyBase.New(lPort, strDir)
        End Sub

        Protected Overrides Function Respond(ByVal oRequest As HttpListenerRequest, ByVal strBody As String, ByRef strType As String) As String
            Dim strPath As String = oRequest.Url.AbsolutePath
            If strPath = "/cgi-bin/token" Then
                Return If(oRequest.QueryString("appid") & "" = "", "{""errcode"":40013,""errmsg"":""invalid appid""}", "{""access_token"":""STUBTOKEN"",""expires_in"":7200}")
            ElseIf strPath = "/cgi-bin/message/template/send" Then
                If oRequest.QueryString("access_token") <> "STUBTOKEN" Then Return "{""errcode"":40001,""errmsg"":""invalid credential""}"
                SyncLock Messages
                    Messages.Add(strBody)
                    Keep(Messages.Count & ".json", strBody)
                    Return "{""errcode"":0,""errmsg"":""ok"",""msgid"":" & Messages.Count & "}"
                End SyncLock
            End If
            Return "{""errcode"":404,""errmsg"":""unknown""}"
        End Function
    End Class
End Namespace
