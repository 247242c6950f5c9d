Namespace Global.AWFMSMainBase
    ''' <summary>A fee line of an order (table SvcOrderFee, key OrderFeeID): the order's side of a fee account
    ''' (AccountID, table SvcAccount), with the documents it belongs to (house bill, order, truck bill, receipt,
    ''' issue ...). A fee and its account share one key (FinFee).</summary>
    Public Class SvcOrderFee
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Binds the object to table SvcOrderFee with OrderFeeID as its key field.
        ''' </summary>
        Public Sub New()
            MyBase.New("SvcOrderFee", "OrderFeeID")
        End Sub

        Public Property OrderFeeID As Integer
        ''' <summary>
        ''' AccountID points at the SvcAccount row of this fee. Several amount fields differ in type
        ''' between the two classes, so copying between them needs conversions.
        ''' </summary>
        Public Property AccountID As Integer
        Public Property HBillID As Integer
        Public Property OrderBillID As Integer
        Public Property ConBillID As Integer
        Public Property TruckBillID As Integer
        Public Property TrkCarBillID As Integer
        Public Property TrkCarDetailID As Integer
        Public Property InMainID As Integer
        Public Property OutMainID As Integer
        Public Property OutPreMainID As Integer
        Public Property OrderProcessID As Integer
        ''' <summary>
        ''' InvoiceID is an Integer with no initializer, so a new line reads 0 here, while
        ''' SvcAccount.InvoID starts at -1 for "on no invoice".
        ''' </summary>
        Public Property InvoiceID As Integer
        Public Property VoucherID As Integer
        Public Property FinInterfaceID As Integer
        Public Property Out1ID As Integer
        Public Property Out2ID As Integer
        Public Property Out3ID As Integer
        Public Property Out4ID As Integer
        Public Property Out5ID As Integer
        Public Property FeeTypeNo As String
        Public Property FeeObjectNo As String
        Public Property CreditDebitType As Integer
        Public Property AccountType As Integer
        Public Property FeePayType As Integer
        Public Property CurrencyType As Integer
        ''' <summary>
        ''' UnitPrice and Unit are Decimal here but Double on SvcAccount. Assigning the Double
        ''' values into these properties is a narrowing conversion and needs CDec under Option
        ''' Strict.
        ''' </summary>
        Public Property UnitPrice As Decimal
        Public Property Unit As Decimal
        Public Property UnitType As Integer
        Public Property FeeAmount As Decimal
        Public Property InitAmount As Decimal
        Public Property TaxRateType As Integer
        Public Property TaxAmount As Decimal
        Public Property ClassNo As String
        Public Property DepartmentNo As String
        Public Property FeeNote As String
        Public Property OrderFeeNote As String
        Public Property FeeMakingDate As Date
        Public Property FeeMakingPersonNo As String
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String
        Public Property LatestDate As Date
        Public Property LatestPersonNo As String
        ''' <summary>
        ''' ExchangeRate is Decimal here and Double on SvcAccount, so the same conversion concern
        ''' applies when one is copied into the other.
        ''' </summary>
        Public Property ExchangeRate As Decimal
        Public Property InitCurrType As Integer
        Public Property PrintFeeName As String
        Public Property PrintAmount As Decimal
    End Class
End Namespace
