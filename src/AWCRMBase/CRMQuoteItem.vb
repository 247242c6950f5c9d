Namespace Global.AWCRMBase
    ''' <summary>A line of a quotation (table CRMQuoteItem, key CRMQuoteItemID).</summary>
    Public Class CRMQuoteItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table CRMQuoteItem with the integer key CRMQuoteItemID.
            MyBase.New("CRMQuoteItem", "CRMQuoteItemID")
        End Sub

        Public Property CRMQuoteItemID As Integer
        ''' <summary>
        ''' The parent quote, matching CRMQuote.QuotedPriceID.
        ''' </summary>
        Public Property QuotedPriceID As Integer
        Public Property QuoteItemName As String
        Public Property CRMQuoteItemBMR As String
        Public Property ServicesAvailable As String
        Public Property UnitType As Integer
        Public Property UnitPrice As Decimal
        ''' <summary>
        ''' Stored next to UnitPrice and TaxRate. This class computes none of the three from the
        ''' others, so changing one leaves the others as they are.
        ''' </summary>
        Public Property AfterTaxUnitPrice As Decimal
        Public Property TaxRate As Decimal
        Public Property CRMQuoteItemNote As String

    End Class
End Namespace
