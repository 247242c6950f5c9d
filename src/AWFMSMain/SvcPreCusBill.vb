Namespace Global.AWFMSMain
    ''' <summary>A pre-customs declaration bill (SvcPreCusBill): the invoice, terms and goods of an import to be declared.</summary>
    Public Class SvcPreCusBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcPreCusBill", "PreCusBillID")
        End Sub

        ''' <summary>
        ''' SvcPreCusDetail.PreCusBillID holds this value on each goods line of the bill.
        ''' </summary>
        Public Property PreCusBillID As Integer
        Public Property PreCustomsCode As String
        Public Property OrderIssueDate As Date
        Public Property TermsOfTrade As String
        Public Property PaymentTerms As String
        Public Property SupplierNo As String
        Public Property CountryOfOrigin As String
        Public Property PreShippingDate As Date
        Public Property InvoiceCode As String
        Public Property InvoiceDate As Date
        ''' <summary>
        ''' PalletQty and GrossWT are Decimal values, 0 until set. Nothing in this class adds them
        ''' up from the detail lines.
        ''' </summary>
        Public Property PalletQty As Decimal
        Public Property GrossWT As Decimal
    End Class
End Namespace
