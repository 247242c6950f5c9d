Namespace Global.AWFMSMainBase
    ''' <summary>A fee account: one charge of an order to a customer or supplier (table SvcAccount, key
    ''' AccountID). OverFeeAmount is the part already written off against vouchers.</summary>
    Public Class SvcAccount
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcAccount", "AccountID")
        End Sub

        Public Property AccountID As Integer
        Public Property FeeTypeNo As String
        Public Property CreditDebitType As Integer
        Public Property CurrencyType As Integer
        Public Property ExchangeRate As Decimal
        Public Property TotalFeeAmount As Decimal
        Public Property OverFeeAmount As Decimal
        Public Property OrderBillID As Integer
        Public Property TaxRateType As Integer
        Public Property TaxAmount As Decimal
        Public Property TotalTaxAmount As Decimal
    End Class
End Namespace
