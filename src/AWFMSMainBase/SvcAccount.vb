Namespace Global.AWFMSMainBase
    ''' <summary>A fee account: one charge of an order to a customer or supplier (table SvcAccount, key
    ''' AccountID). OverFeeAmount is the part already written off against vouchers.</summary>
    Public Class SvcAccount
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcAccount", "AccountID")
        End Sub

        Public Property AccountID As Integer
        Public Property CreditDebitType As Integer
        Public Property CurrencyType As Integer
        Public Property ExchangeRate As Decimal
        Public Property TotalFeeAmount As Decimal
        Public Property OverFeeAmount As Decimal
    End Class
End Namespace
