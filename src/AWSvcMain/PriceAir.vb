Namespace Global.AWSvcMain
    ''' <summary>
    ''' The air rates of a price (table PriceAir, key PriAirID): the rate per weight break and the
    ''' markup (…Up) a customer's rate adds to it (SvcSysOperate.SetPreAirFee).
    ''' </summary>
    Public Class PriceAir
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("PriceAir", "PriAirID")
        End Sub

        Public Property PriAirID As Integer
        Public Property WeiMinCount As Decimal
        Public Property MinUp As Decimal
        Public Property WeiLess45Count As Decimal
        Public Property Less45Up As Decimal
        Public Property WeiLess100Count As Decimal
        Public Property Less100Up As Decimal
        Public Property WeiLess300Count As Decimal
        Public Property Less300Up As Decimal
        Public Property WeiLess500Count As Decimal
        Public Property Less500Up As Decimal
        Public Property WeiLess1000Count As Decimal
        Public Property Less1000Up As Decimal
        Public Property WeiLess2000Count As Decimal
        Public Property Less2000Up As Decimal
        Public Property WeiMore2000Count As Decimal
        Public Property More2000Up As Decimal
    End Class
End Namespace
