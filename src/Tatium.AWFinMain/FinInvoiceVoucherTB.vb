Namespace Global.Tatium.AWFinMain
    ''' <summary>A line of the voucher an invoice is booked with in the ledger system (table FinInvoiceVoucherTB, key
    ''' TaskID): three lines a fee (receivable, tax, revenue) under one voucher code; a line taken back keeps DeleteFlag 1.</summary>
    Public Class FinInvoiceVoucherTB
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the base object to table FinInvoiceVoucherTB and key column TaskID.
            MyBase.New("FinInvoiceVoucherTB", "TaskID")
        End Sub

        ''' <summary>
        ''' Key of the line itself; the lines of one voucher share VoucherCode, not TaskID.
        ''' </summary>
        Public Property TaskID As Integer
        Public Property InvoiceID As Integer
        Public Property VoucherDetailID As Integer
        Public Property VoucherCode As String
        ''' <summary>
        ''' Held as text, unlike MakingDate, so sorting or comparing these values follows string
        ''' order and depends on how they are formatted; the same holds for PostingDate, IssueDate
        ''' and DueDate.
        ''' </summary>
        Public Property VoucherDate As String
        Public Property VoucherType As String
        Public Property CompanyCode As String
        Public Property PostingDate As String
        ''' <summary>
        ''' Stored apart from PostingDate; as plain properties, changing one leaves the other as it
        ''' was.
        ''' </summary>
        Public Property PostingMonth As Integer
        ''' <summary>
        ''' A Double, while VoucherAmount is a Decimal: multiplying them in VB yields a Double, so a
        ''' result stored back into a Decimal amount passes through binary rounding.
        ''' </summary>
        Public Property ExchangeRate As Double
        Public Property VoucherAmount As Decimal
        Public Property Quantity As Double
        Public Property Currency As String
        Public Property Reference As String
        Public Property VoucherName As String
        Public Property SAPCode As String
        Public Property SAPNumber As String
        Public Property Identification As String
        Public Property Assignment As String
        Public Property QuantityUnit As String
        Public Property Product As String
        Public Property SpecialLedger As String
        Public Property AlternativeUnifiedSubject As String
        Public Property VoucherDetailName As String
        Public Property IssueDate As String
        Public Property DueDate As String
        Public Property Drawer As String
        Public Property Payee As String
        Public Property PayLocation As String
        Public Property BankLocation As String
        Public Property ReasonCode As String
        Public Property NegativePosting As String
        Public Property PaymentTerms As String
        Public Property TaxCode As String
        Public Property CostCenter As String
        Public Property WBSelement As String
        Public Property ProfitCenter As String
        Public Property TradePartnerCode As String
        Public Property CustomerCode As String
        Public Property SupplierCode As String
        Public Property OrderItem As String
        Public Property BusinessScope As String
        Public Property Mateial As String
        Public Property Factory As String
        Public Property SalesArea As String
        Public Property ReferenceCodeOne As String
        Public Property ReferenceCodeTwo As String
        Public Property ReferenceCodeThree As String
        Public Property PaymentNature As String
        Public Property AssistAccounting As String
        Public Property GovernmentSubsidies As String
        Public Property TransactionType As String
        Public Property status As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String
        ''' <summary>
        ''' A taken-back line stays in the table, so queries for a voucher's live lines must exclude
        ''' it; a fee booked again after being taken back would have six rows, three of them
        ''' flagged.
        ''' </summary>
        Public Property DeleteFlag As Integer
        Public Property DeleteDate As Date
        Public Property DeletePersonNo As String
    End Class
End Namespace
