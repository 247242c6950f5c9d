Namespace Global.Tatium.AWFinMain
    ''' <summary>An invoice made out from an account (table SvcInvoice, key InvoiceID).</summary>
    Public Class SvcInvoice
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcInvoice", "InvoiceID")
        End Sub

        Public Property InvoiceID As Integer
        Public Property InvoiceDate As Date
        Public Property InvoiceSpecies As Integer
        Public Property InvoiceServiceType As Integer
        Public Property FirstSHFlag As Integer
        Public Property InvoiceCode As String
        Public Property ObjectName As String
        Public Property CreditDebitType As Integer
        Public Property ISFMSFlag As Integer
        Public Property ISWMSFlag As Integer
        Public Property ISTMSFlag As Integer
        Public Property ServiceTransFlag As Integer
        Public Property SaveJosn As String
        Public Property ContractNo As String
        Public Property AccountCode As String
        Public Property OldAccountCode As String
        Public Property OldAccountCodeName As String
        Public Property SubRedFlag As Integer
        Public Property SubRedType As Integer
        Public Property SubRedDate As Date
        Public Property SubRedPersonNo As String
        Public Property SubRedNote As String
    End Class
End Namespace
