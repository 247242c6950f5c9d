Namespace Global.Tatium.AWFinMain
    ''' <summary>A fee line of an invoice (table SvcInvoiceFee, key InvoiceFeeID).</summary>
    Public Class SvcInvoiceFee
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Passes table SvcInvoiceFee and key column InvoiceFeeID to SysBusinessObject.
        ''' </summary>
        Public Sub New()
            MyBase.New("SvcInvoiceFee", "InvoiceFeeID")
        End Sub

        Public Property InvoiceFeeID As Integer
        Public Property InvoiceID As Integer
        Public Property UnitPrice As Decimal
        Public Property Unit As Decimal
        ''' <summary>
        ''' Nothing in this class computes FeeAmount from UnitPrice and Unit; each of the three is
        ''' set and kept on its own.
        ''' </summary>
        Public Property FeeAmount As Decimal
        Public Property UnitTypeName As String
        Public Property FeeNote As String
    End Class
End Namespace
