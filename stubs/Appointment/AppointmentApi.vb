' Stands in for the suppliers' appointment API (SRM) that TMSEDIAppointment asks for the delivery
' periods a factory still has free: POST .../getDriverAvailableSrmMstAppointmentPeriodAll with
' {"companyName": ..., "date": "yyyy-MM-dd"}. web.config appSettings SRMAppointmentUrl points the page
' here (127.0.0.1); nothing leaves the machine. Each request is kept (in a folder, when given).
' The answer is worked out from the request: a company gets a code the first time it asks; its two
' factories ("一厂", "二厂") take deliveries on working days in four periods, each with room for
' 10 trucks, 5 containers and 3 rail cars; a past date or a weekend has none.
Imports System.Net
Imports System.Text.Json
Imports System.Text.Json.Nodes

Namespace Global.ObneNiaStubs
    Public Class AppointmentApi
        Inherits HttpStub
        ''' <summary>The bodies (JSON) of the requests received, in order.</summary>
        Public ReadOnly Property Requests As New List(Of String)
        Private ReadOnly m_oCodes As New Dictionary(Of String, String)
        Private Shared ReadOnly Places() As String = {"一厂", "二厂"}
        Private Shared ReadOnly Periods() As String = {"08001000", "10001200", "13001500", "15001700"}
        Private Shared ReadOnly Room() As KeyValuePair(Of String, Integer) = {New KeyValuePair(Of String, Integer)("car", 10), New KeyValuePair(Of String, Integer)("cabinet", 5), New KeyValuePair(Of String, Integer)("card", 3)}

        Public Sub New(Optional ByVal lPort As Integer = 8093, Optional ByVal strDir As String = "")
            MyBase.New(lPort, strDir)
        End Sub

        Protected Overrides Function Respond(ByVal oRequest As HttpListenerRequest, ByVal strBody As String, ByRef strType As String) As String
            If oRequest.Url.AbsolutePath.EndsWith("/getDriverAvailableSrmMstAppointmentPeriodAll") AndAlso oRequest.HttpMethod = "POST" Then Return Answer(strBody)
            Return "{""code"":0,""info"":""unknown""}"
        End Function

        ''' <summary>The free periods for the request strBody (kept first).</summary>
        Public Function Answer(ByVal strBody As String) As String
            SyncLock Requests
                Requests.Add(strBody)
                Keep(Requests.Count & ".json", strBody)
                Dim oReq As JsonNode
                Try
                    oReq = JsonNode.Parse(strBody)
                Catch ex As Exception
                    Return Failure("请求格式错误")
                End Try
                Dim strCompany As String = If(oReq?("companyName")?.ToString(), "").Trim()
                Dim dtDay As Date
                If strCompany.Length = 0 Then Return Failure("缺少公司名称")
                If Not Date.TryParseExact(If(oReq("date")?.ToString(), ""), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtDay) Then Return Failure("日期格式错误")
                If dtDay < Today Then Return Failure("不可预约过去的日期")
                If Not m_oCodes.ContainsKey(strCompany) Then m_oCodes(strCompany) = "S" & (m_oCodes.Count + 1).ToString("0000")
                Dim oRows As New JsonArray
                If dtDay.DayOfWeek <> DayOfWeek.Saturday AndAlso dtDay.DayOfWeek <> DayOfWeek.Sunday Then
                    For Each strPlace As String In Places
                        For Each strPeriod As String In Periods
                            Dim strSlot As String = strCompany & "|" & strPlace & "|" & dtDay.ToString("yyyy-MM-dd") & "|" & strPeriod
                            Dim oList As New JsonArray
                            For Each oRoom In Room
                                oList.Add(New JsonObject From {{"type", oRoom.Key}, {"quantity", oRoom.Value}})
                            Next
                            oRows.Add(New JsonObject From {{"companyCode", m_oCodes(strCompany)}, {"companyPlace", strPlace}, {"date", dtDay.ToString("yyyy-MM-dd")},
                                                           {"period", strPeriod}, {"linkString", strSlot}, {"periodDtoList", oList}})
                        Next
                    Next
                End If
                Return New JsonObject From {{"code", 1}, {"info", ""}, {"rows", oRows}}.ToJsonString(New JsonSerializerOptions With {.Encoder = System.Text.Encodings.Web.JavaScriptEncoder.UnsafeRelaxedJsonEscaping})
            End SyncLock
        End Function

        Private Shared Function Failure(ByVal strInfo As String) As String
            Return New JsonObject From {{"code", 0}, {"info", strInfo}}.ToJsonString(New JsonSerializerOptions With {.Encoder = System.Text.Encodings.Web.JavaScriptEncoder.UnsafeRelaxedJsonEscaping})
        End Function
    End Class
End Namespace
