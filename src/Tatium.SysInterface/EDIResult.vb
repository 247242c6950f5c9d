Namespace Global.Tatium.SysInterface
    ''' <summary>The outcome of an EDI call and its answer to the caller.</summary>
    Public Class EDIResult
        Public Property OK As Boolean
        Public Property ErrorCode As String = ""
        Public Property ErrorMessage As String = ""
        ''' <summary>What the call gives back (e.g. the partner's answer).</summary>
        Public Property Data As String = ""

        ''' <summary>The answer of an API call as JSON: {"Result":lFlag,"ErrorCode":..,"ErrorMessage":..,"Data":..}.</summary>
        Public Function MakeResult_Api(ByVal lFlag As Integer) As String
            Dim oAnswer As New Dictionary(Of String, Object)
            oAnswer("Result") = lFlag
            oAnswer("ErrorCode") = ErrorCode & ""
            oAnswer("ErrorMessage") = ErrorMessage & ""
            oAnswer("Data") = Data & ""
            Return New System.Web.Script.Serialization.JavaScriptSerializer().Serialize(oAnswer)
        End Function
    End Class
End Namespace
