Namespace Global.AWSvcMain
    ''' <summary>A customer's shipper, consignee, notify party and bill agent texts (table TsShipper, key ShipperID).</summary>
    Public Class TsShipper
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TsShipper", "ShipperID")
        End Sub

        Public Property ShipperID As Integer
        Public Property RemberCode As String
        Public Property CustomerNo As String
        Public Property Shipper As String
        Public Property Consignee As String
        Public Property Notifier As String
        Public Property BLAgent As String
        Public Property ShipperType As Integer
    End Class
End Namespace
