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
        Public Property InvoiceType As Integer
        Public Property CurrencyType As Integer
        Public Property TaxRate As Integer
        Public Property AccountObjectNo As String
        Public Property DepartmentNo As String
        Public Property InnerType As Integer
        Public Property InvoSales As String
        Public Property TotalFeeAmount As Decimal
        Public Property OverFeeAmount As Decimal
        Public Property DRCode As String
        Public Property VessleName As String
        Public Property Voyage As String
        Public Property VoyageDate As Date
        Public Property JOBNO As String
        Public Property InvoiceNote As String
        Public Property LoadingPortName As String
        Public Property DeliveryPortName As String
        Public Property ApplyFlag As Integer
        Public Property PrintFlag As Integer
        Public Property DeleteFlag As Integer
        Public Property ReceiveFlag As Integer
        Public Property TransFlag As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String
        Public Property LatestDate As Date
        Public Property LatestPersonNo As String

        ''' <summary>A new batch number of invoices (flow-number rule 18601).</summary>
        Public Function FlowNo() As String
            Return m_objService.FL_GenerateFlowNo(18601, "")
        End Function

        ''' <summary>Whether invoice number strAccountCode is free: no other invoice than lInvoiceID holds it
        ''' (an empty number always is).</summary>
        Public Function invCode(ByVal strAccountCode As String, ByVal lInvoiceID As Integer) As Boolean
            If Trim(strAccountCode & "") = "" Then Return True
            Return m_objService.DB_CmdTable("select InvoiceID from SvcInvoice where AccountCode = ? and InvoiceID <> ?", Trim(strAccountCode), lInvoiceID).Rows.Count = 0
        End Function
    End Class
End Namespace
