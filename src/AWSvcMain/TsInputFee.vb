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

        ''' <summary>Empties the rule so that the next SaveToDB adds a new one; bKeepKey keeps InputFeeID.</summary>
        Public Sub ClearData(Optional ByVal bKeepKey As Boolean = False)
            If Not bKeepKey Then InputFeeID = 0
            FeeGroupNo = "" : FeeTypeNo = "" : InputFeeType = 0 : FeeObjectType = 0 : DefObjectNo = ""
            CreditDebitType = 0 : AccountType = 0 : FeePayType = 0 : CurrencyType = 0
            UnitPrice = 0 : UnitPriceCC = 0 : UnitType = 0 : UnitType1 = 0 : MinFee = 0 : Discount = 0 : TaxAmount = 0
            CarType = 0 : StkFromDayCount = 0 : StkToDayCount = 0 : FeeRule = "" : ProfitCenterNo = "" : DepartmentNo = "" : Note = ""
            If Not bKeepKey Then ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew
            ErrorMessage = ""
        End Sub
    End Class
End Namespace
