Namespace Global.AWSvcMain
    ''' <summary>A route of a freight quotation project (table FRMRoute, key RouteID).</summary>
    Public Class FRMRoute
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("FRMRoute", "RouteID")
        End Sub

        Public Property RouteID As Integer
        Public Property ProjectID As Integer
        Public Property Departure As String
        Public Property Destination As String
        Public Property ExpirationTime As Date
    End Class
End Namespace
