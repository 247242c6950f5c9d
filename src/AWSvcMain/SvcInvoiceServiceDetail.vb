Namespace Global.AWSvcMain
    ''' <summary>The transport details of a freight-service invoice (table SvcInvoiceServiceDetail, key
    ''' ServiceDetailID): vehicle, goods, from and to.</summary>
    Public Class SvcInvoiceServiceDetail
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcInvoiceServiceDetail", "ServiceDetailID")
        End Sub

        Public Property ServiceDetailID As Integer
        Public Property InvoiceID As Integer
        Public Property InvoiceServiceType As String
        Public Property TransportType As Integer
        Public Property TransportNumberPlate As String
        Public Property FreightTransName As String
        Public Property DeparturePlace As String
        Public Property ArrivePlace As String
    End Class
End Namespace
