Namespace Global.Tatium.AWFinMain
    ''' <summary>A bank or cash receipt/payment slip (table FinBankCash, key BankCashID). OverFeeAmount is
    ''' what is already written off against vouchers, OccupyAmount what is reserved for write-off.</summary>
    Public Class FinBankCash
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the base object to table FinBankCash and key column BankCashID.
            MyBase.New("FinBankCash", "BankCashID")
        End Sub

        Public Property BankCashID As Integer
        Public Property BankCashCode As String
        Public Property CdtDbtObjectNo As String
        Public Property CdtDbtObjectName As String
        Public Property CdtDbtType As Integer
        Public Property BankNo As String
        Public Property BankType As Integer
        Public Property FrmType As Integer
        Public Property DepartmentNo As String
        Public Property SectionNo As String
        Public Property BankDate As Date
        Public Property SettledType As Integer
        Public Property BankNumber As String
        Public Property BankCurrency As Integer
        ''' <summary>
        ''' FinBank treats an empty amount as 0 and caps OccupyAmount at BankAmount - OverFeeAmount:
        ''' 1000 with 600 written off leaves 400 to reserve.
        ''' </summary>
        Public Property BankAmount As Decimal
        ''' <summary>
        ''' FinBank.RecalculateBankCash sets this from the lines that have a voucher; a slip with no
        ''' lines keeps its values.
        ''' </summary>
        Public Property OverFeeAmount As Decimal
        ''' <summary>
        ''' FinBank.ChangeOccany rewrites this from the unposted lines before it checks the cap, so
        ''' a reservation of 450 in the example above is stored yet reported as False.
        ''' </summary>
        Public Property OccupyAmount As Decimal
        Public Property SubVoucherCode As String
        Public Property BankRemark As String
        Public Property AccountRemark As String
        Public Property Begindate As Date
        Public Property EffectFlag As Integer
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property LatestPersonNo As String
        Public Property LatestDate As Date
    End Class
End Namespace
