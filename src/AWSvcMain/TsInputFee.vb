Namespace Global.AWSvcMain
    ''' <summary>
    ''' One fee rule of a fee group (table TsInputFee, key InputFeeID): the fee type, who is charged,
    ''' the unit price per unit, the minimum fee and, for storage, the range of days it applies to.
    ''' </summary>
    Public Class TsInputFee
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TsInputFee", "InputFeeID")
        End Sub

        Public Property InputFeeID As Integer
        Public Property FeeGroupNo As String = ""
        Public Property FeeTypeNo As String = ""
        Public Property InputFeeType As Integer
        Public Property FeeObjectType As Integer
        Public Property DefObjectNo As String = ""
        Public Property CreditDebitType As Integer
        Public Property AccountType As Integer
        Public Property FeePayType As Integer
        Public Property CurrencyType As Integer
        Public Property UnitPrice As Decimal
        Public Property UnitPriceCC As Decimal
        Public Property UnitType As Integer
        Public Property UnitType1 As Integer
        Public Property MinFee As Decimal
        Public Property Discount As Decimal
        Public Property TaxAmount As Decimal
        Public Property CarType As Integer
        Public Property StkFromDayCount As Double
        Public Property StkToDayCount As Double
        Public Property FeeRule As String = ""
        Public Property ProfitCenterNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property Note As String = ""

    End Class
End Namespace
