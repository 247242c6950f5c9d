Namespace Global.AWSvcMain
    ''' <summary>A price of a carrier (table PriceMain, key PriceID); its air rates are PriAirID (PriceAir).</summary>
    Public Class PriceMain
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("PriceMain", "PriceID")
        End Sub

        Public Property PriceID As Integer
        Public Property PriAirID As Integer
        Public Property CarrierNo As String
    End Class
End Namespace
