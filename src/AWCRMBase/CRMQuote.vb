Namespace Global.AWCRMBase
    ''' <summary>A quotation to a CRM customer (table CRMQuote, key QuotedPriceID; new codes: flow rule 1403).</summary>
    Public Class CRMQuote
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table CRMQuote with the integer key QuotedPriceID.
            ' QuotedPriceCode is a separate text code.
            MyBase.New("CRMQuote", "QuotedPriceID")
        End Sub

        ''' <summary>
        ''' The integer key that CRMQuoteItem.QuotedPriceID points to for each line of this quote.
        ''' </summary>
        Public Property QuotedPriceID As Integer
        Public Property QuotedPriceCode As String
        Public Property QuotedPriceTitle As String
        ''' <summary>
        ''' This field and the next three link the quote by string key to a customer, project,
        ''' agreement and contact in CRMBase, CRMProObject, CRMAgreement and CRMContact.
        ''' </summary>
        Public Property CRMBaseNo As String
        Public Property CRMProObjectNo As String
        Public Property CRMAgreementNo As String
        Public Property CRMContactNo As String
        Public Property Position As String
        Public Property SalesContactsNo As String
        Public Property QuotedPriceStatus As Integer
        Public Property CompanyNo As String
        Public Property QuotedPriceDate As Date
        Public Property ValidityDate As Date
        Public Property QuotedPriceContent As String
        Public Property ApprovalPersonNo As String
        Public Property AuditContent As String
        ''' <summary>
        ''' Declared as Double, while the quote lines hold UnitPrice and TaxRate as Decimal.
        ''' </summary>
        Public Property VATTaz As Double
        Public Property QuotationNote As String
        Public Property QuotationType As Integer
        Public Property QuotationHistoryNo As String
        Public Property PortNo As String
        Public Property SiteNo As String
        Public Property Consignee As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property LastPersonNo As String
        Public Property LastDate As Date
    End Class
End Namespace
