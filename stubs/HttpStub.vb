' The small HTTP server that the HTTP stand-ins (Appointment, EDIPartner, EInvoice, GPSRecv, WeiXin)
' share; each of their projects links this file. It listens on 127.0.0.1:<port>, hands each request
' with its body to the stand-in's Respond and writes back what that gives; Keep writes what a
' stand-in receives to its folder (when given). Nothing leaves the machine.
Imports System.Net
Imports System.IO
Imports System.Text

Namespace Global.ObneNiaStubs
    Public MustInherit Class HttpStub
        Private ReadOnly m_oListener As New HttpListener
        Protected ReadOnly m_strDir As String

        Protected Sub New(ByVal lPort As Integer, ByVal strDir As String)
            m_oListener.Prefixes.Add("http://127.0.0.1:" & lPort & "/")
            m_strDir = strDir
        End Sub

        Public Sub Start()
            m_oListener.Start()
            Dim oThread As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            oThread.Start()
        End Sub

        Public Sub [Stop]()
            m_oListener.Close()
        End Sub

        ''' <summary>The answer to oRequest, whose body is strBody; strType is its content type ("" for none).</summary>
        Protected MustOverride Function Respond(ByVal oRequest As HttpListenerRequest, ByVal strBody As String, ByRef strType As String) As String

        ''' <summary>Writes strText to the folder (when given), named by the time and strName.</summary>
        Protected Sub Keep(ByVal strName As String, ByVal strText As String)
            If m_strDir.Length = 0 Then Return
            Directory.CreateDirectory(m_strDir)
            File.WriteAllText(Path.Combine(m_strDir, Now.ToString("yyyyMMddHHmmssfff") & "_" & strName), strText)
        End Sub

        Private Sub Serve()
            While m_oListener.IsListening
                Dim oCtx As HttpListenerContext
                Try
                    oCtx = m_oListener.GetContext()
                Catch
                    Return
                End Try
                Dim strBody As String
                Using oReader As New StreamReader(oCtx.Request.InputStream, Encoding.UTF8)
                    strBody = oReader.ReadToEnd()
                End Using
                Dim strType As String = "application/json"
                Dim aBytes() As Byte = Encoding.UTF8.GetBytes(Respond(oCtx.Request, strBody, strType))
                oCtx.Response.ContentType = strType
                oCtx.Response.OutputStream.Write(aBytes, 0, aBytes.Length)
                oCtx.Response.Close()
            End While
        End Sub
    End Class
End Namespace
