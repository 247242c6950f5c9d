Namespace Global.AWSvcMain
    ''' <summary>A customer's air rates on a price (table PriceCustomerAir, key PriCustomerAirID), per weight break.</summary>
    Public Class PriceCustomerAir
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("PriceCustomerAir", "PriCustomerAirID")
        End Sub

        ''' <summary>
        ''' String properties have no initial value; CarrierNo is Nothing until set or loaded.
        ''' </summary>
        Public Property PriCustomerAirID As Integer
        ''' <summary>
        ''' PriceID and CarrierNo name the price and carrier these rates belong to; nothing here
        ''' checks them against PriceMain.
        ''' </summary>
        Public Property PriceID As Integer
        Public Property CarrierNo As String
        ''' <summary>
        ''' These are the same eight weight-break rates as PriceAir, without its …Up markup fields.
        ''' </summary>
        Public Property WeiMinCount As Decimal
        Public Property WeiLess45Count As Decimal
        Public Property WeiLess100Count As Decimal
        Public Property WeiLess300Count As Decimal
        Public Property WeiLess500Count As Decimal
        Public Property WeiLess1000Count As Decimal
        Public Property WeiLess2000Count As Decimal
        Public Property WeiMore2000Count As Decimal
    End Class
End Namespace
