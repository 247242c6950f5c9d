Namespace Global.AWCRMBase
    ''' <summary>A line of a quotation (table CRMQuoteItem, key CRMQuoteItemID).</summary>
    Public Class CRMQuoteItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("CRMQuoteItem", "CRMQuoteItemID")
        End Sub

        Public Property CRMQuoteItemID As Integer
        Public Property QuotedPriceID As Integer
        Public Property QuoteItemName As String
        Public Property CRMQuoteItemBMR As String
        Public Property ServicesAvailable As String
        Public Property UnitType As Integer
        Public Property UnitPrice As Decimal
        Public Property AfterTaxUnitPrice As Decimal
        Public Property TaxRate As Decimal
        Public Property CRMQuoteItemNote As String

        ''' <summary>Empties the item for a new one (bKeepQuote: it stays on its quotation).</summary>
        Public Sub ClearData(ByVal bKeepQuote As Boolean)
            Dim lQuotedPriceID As Integer = QuotedPriceID
            For Each oProp As Reflection.PropertyInfo In Me.GetType().GetProperties()
                If oProp.DeclaringType Is GetType(CRMQuoteItem) AndAlso oProp.CanWrite Then
                    oProp.SetValue(Me, If(oProp.PropertyType Is GetType(String), CObj(""), Activator.CreateInstance(oProp.PropertyType)), Nothing)
                End If
            Next
            If bKeepQuote Then QuotedPriceID = lQuotedPriceID
            ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew
        End Sub
    End Class
End Namespace
