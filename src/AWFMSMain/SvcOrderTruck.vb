Namespace Global.AWFMSMain
    ''' <summary>The truck that brings or takes an order's goods (table SvcOrderTruck, key OrderTruckID): its company, car and driver,
    ''' what it carries, where to, and how the delivery ended.</summary>
    Public Class SvcOrderTruck
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderTruck", "OrderTruckID")
        End Sub

        Public Property OrderTruckID As Integer
        Public Property TruckCompanyNo As String = ""
        Public Property TruckCompanyTel As String = ""
        Public Property TruckCompanyFax As String = ""
        Public Property TruckCompanyEmail As String = ""
        Public Property TransportType As Integer
        Public Property TruckCarType As Integer
        Public Property TruckCode As String = ""
        Public Property TruckDriverName As String = ""
        Public Property TrkQtyCount As Decimal
        Public Property DeliveryCityNo As String = ""
        Public Property DeliveryAreaNo As String = ""
        Public Property DeliveryDestination As String = ""
        Public Property TransferResult As Integer
        Public Property TrkResultDate As Date
        Public Property TrkResultNote As String = ""
    End Class
End Namespace
