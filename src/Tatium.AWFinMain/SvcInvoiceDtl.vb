Namespace Global.Tatium.AWFinMain
    ''' <summary>
    ''' An invoice issued by the tax platform, attached to one of ours (table SvcInvoiceDtl, key
    ''' InvoiceDtlID): its code and number, date and amounts, as SVCAddinvoiceChoice lists them.
    ''' </summary>
    Public Class SvcInvoiceDtl
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcInvoiceDtl", "InvoiceDtlID")
        End Sub

        Public Property InvoiceDtlID As Integer
        Public Property InvoiceID As Integer
        Public Property InvoiceCode As String
        Public Property InvoiceNumber As String
        Public Property PrintDate As Date
        Public Property Amount As Decimal
        Public Property Tax As Decimal
        Public Property TotalAmount As Decimal
        Public Property Remark As String
    End Class
End Namespace
