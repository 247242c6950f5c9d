' Stands in for the GPS receiver that HandleRecvGPS forwards each handheld position to
' (.../AWWeiXin/SysForm/SysGPSRecv.aspx?CompanyNo=..&UserNo=..&Longitude=..&Latitude=..&GPSType=..;
' web.config appSettings GPSRecvUrl points it here). It answers every GET on 127.0.0.1 with
' 200 OK and keeps the request's address and query values (in a folder, when given): nothing
' leaves the machine.
Imports System.Net

Namespace Global.ObneNiaStubs
    ''' <summary>A local GPS receiver: keeps each request it gets (its path and query) and answers "OK".</summary>
    Public Class GPSRecv
        Private ReadOnly m_oListener As New HttpListener
        Private ReadOnly m_strDir As String
        Public ReadOnly Property Requests As New List(Of Uri)

        Public Sub New(Optional ByVal lPort As Integer = 8095, Optional ByVal strDir As String = "")
            m_oListener.Prefixes.Add("http://127.0.0.1:" & lPort & "/")
            m_strDir = strDir
        End Sub

        Public Sub Start()
            m_oListener.Start()
            Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
        End Sub

        Public Sub [Stop]()
            m_oListener.Close()
        End Sub

        Private Sub Serve()
            Do
                Dim oCtx As HttpListenerContext
                Try
                    oCtx = m_oListener.GetContext()
                Catch ex As Exception
                    Return
                End Try
                SyncLock Requests
                    Requests.Add(oCtx.Request.Url)
                    If m_strDir.Length > 0 Then
                        IO.Directory.CreateDirectory(m_strDir)
                        IO.File.WriteAllText(IO.Path.Combine(m_strDir, Now.ToString("yyyyMMddHHmmssfff") & "_" & Requests.Count & ".txt"), oCtx.Request.Url.ToString())
                    End If
                End SyncLock
                Dim aBody() As Byte = Text.Encoding.ASCII.GetBytes("OK")
                oCtx.Response.StatusCode = 200
                oCtx.Response.OutputStream.Write(aBody, 0, aBody.Length)
                oCtx.Response.Close()
            Loop
        End Sub
    End Class
End Namespace
