Namespace Global.Tatium.AWFinMain
    ''' <summary>A line of a bank cash slip (table FinBankCashDtl, key BankCashDtlID): an amount one user
    ''' reserves on the slip; VoucherID is the voucher it is written off on (-1 while only reserved).</summary>
    Public Class FinBankCashDtl
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("FinBankCashDtl", "BankCashDtlID")
        End Sub

        Public Property BankCashDtlID As Integer
        Public Property BankCashID As Integer
        Public Property FeeAmount As Decimal
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
    End Class
End Namespace
