Imports System.Net
Imports Newtonsoft.Json.Linq

Namespace Global.Tatium.AWWeiXin
    ''' <summary>
    ''' The WeChat official-account API: an account's access token (WXMTCustomer's AppID and
    ''' AppSecret) and template messages to a follower (OpenID). The API's address is the
    ''' appSettings value WeiXinApiURL (here the stand-in stubs/WeiXin on 127.0.0.1).
    ''' </summary>
    Public Class WXMain
        Private m_objService As AWSysBase.SysServer
        Private m_strAccessToken As String = ""

        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        Private Shared ReadOnly Property ApiURL As String
            Get
                Dim strURL As String = ConfigurationManager.AppSettings("WeiXinApiURL") & ""
                If strURL = "" Then strURL = "https://api.weixin.qq.com"
                Return strURL.TrimEnd("/"c)
            End Get
        End Property

        ''' <summary>The access token of account lWXCustomerID (WXMTCustomer), "" on an error (ErrorMessage says it).</summary>
        Public Function WXSysAccessToken(ByVal lWXCustomerID As Integer) As String
            ErrorMessage = ""
            m_strAccessToken = ""
            Dim oCust As New Tatium.AWSysPrevlige.WXMTCustomer
            oCust.SetService(m_objService)
            If Not oCust.LoadFromDB(lWXCustomerID) Then
                ErrorMessage = oCust.ErrorMessage
                Return ""
            End If
            Dim oAns As JObject = CallApi("/cgi-bin/token?grant_type=client_credential&appid=" & Uri.EscapeDataString(oCust.AppID) & "&secret=" & Uri.EscapeDataString(oCust.AppSecret), Nothing)
            If oAns Is Nothing Then Return ""
            m_strAccessToken = CStr(oAns("access_token")) & ""
            Return m_strAccessToken
        End Function

        ''' <summary>
        ''' Sends template strTempletID to strOpenID, linking to strLinkURL; aKeyWord fills the
        ''' template's fields in order: first, keyword1, keyword2 ... The token is account
        ''' lWXCustomerID's, or with 0 the one WXSysAccessToken got last.
        ''' </summary>
        Public Function WXSendTempletMsg(ByVal lWXCustomerID As Integer, ByVal strTempletID As String, ByVal strOpenID As String, ByVal strLinkURL As String, ByVal aKeyWord() As String) As Boolean
            If lWXCustomerID > 0 Then WXSysAccessToken(lWXCustomerID)
            ErrorMessage = ""
            If m_strAccessToken = "" Then
                ErrorMessage = "No access token"
                Return False
            End If
            Dim oData As New JObject
            For i As Integer = 0 To aKeyWord.Length - 1
                oData(If(i = 0, "first", "keyword" & i)) = New JObject(New JProperty("value", aKeyWord(i)))
            Next
            Dim oMsg As New JObject(New JProperty("touser", strOpenID), New JProperty("template_id", strTempletID), New JProperty("url", strLinkURL), New JProperty("data", oData))
            Return CallApi("/cgi-bin/message/template/send?access_token=" & Uri.EscapeDataString(m_strAccessToken), oMsg) IsNot Nothing
        End Function

        ''' <summary>GET (or POST oBody as JSON) to the API; the answer, or Nothing when it fails or has a non-zero errcode.</summary>
        Private Function CallApi(ByVal strPath As String, ByVal oBody As JObject) As JObject
            Try
                Using oWeb As New WebClient
                    oWeb.Encoding = Encoding.UTF8
                    Dim strAns As String
                    If oBody Is Nothing Then
                        strAns = oWeb.DownloadString(ApiURL & strPath)
                    Else
                        oWeb.Headers(HttpRequestHeader.ContentType) = "application/json"
                        strAns = oWeb.UploadString(ApiURL & strPath, "POST", oBody.ToString(Newtonsoft.Json.Formatting.None))
                    End If
                    Dim oAns As JObject = JObject.Parse(strAns)
                    If oAns("errcode") IsNot Nothing AndAlso CInt(oAns("errcode")) <> 0 Then
                        ErrorMessage = CStr(oAns("errcode")) & " " & CStr(oAns("errmsg"))
                        Return Nothing
                    End If
                    Return oAns
                End Using
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
