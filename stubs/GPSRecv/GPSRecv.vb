' Stands in for the GPS receiver that HandleRecvGPS forwards each handheld position to
' (.../AWWeiXin/SysForm/SysGPSRecv.aspx?CompanyNo=..&UserNo=..&Longitude=..&Latitude=..&GPSType=..;
' web.config appSettings GPSRecvUrl points it here). It answers every GET on 127.0.0.1 with
' 200 OK and keeps the request's address and query values (in a folder, when given): nothing
' leaves the machine.
Imports System.Net

Namespace Global.ObneNiaStubs
    ''' <summary>A local GPS receiver: keeps each request it gets (its path and query) and answers "OK".</summary>
    Public Class GPSRecv
        Inherits HttpStub
        Public ReadOnly Property Requests As New List(Of Uri)

        Public Sub New(Optional ByVal lPort As Integer = 8095, Optional ByVal strDir As String = "")
            MyBase.New(lPort, strDir)
        End Sub

        Protected Overrides Function Respond(ByVal oRequest As HttpListenerRequest, ByVal strBody As String, ByRef strType As String) As String
            SyncLock Requests
                Requests.Add(oRequest.Url)
                Keep(Requests.Count & ".txt", oRequest.Url.ToString())
            End SyncLock
            strType = ""
            Return "OK"
        End Function
    End Class
End Namespace
