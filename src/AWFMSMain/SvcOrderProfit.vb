Namespace Global.AWFMSMain
    ''' <summary>The exchange rate an order's profit is worked out at (table SvcOrderProfit, key OrderProfitID).</summary>
    Public Class SvcOrderProfit
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderProfit", "OrderProfitID")
        End Sub

        Public Property OrderProfitID As Integer
        Public Property USDExchangeRate As Decimal
    End Class
End Namespace
