Namespace Global.AWFMSMain
    ''' <summary>The parties part of a freight order (table SvcOrderShipper, key OrderShipperID): shipper, consignee,
    ''' notify party, marks and goods as the bill of lading names them.</summary>
    Public Class SvcOrderShipper
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderShipper", "OrderShipperID")
        End Sub

        Public Property OrderShipperID As Integer
        Public Property ShipperNo As String = ""
        Public Property Shipper As String = ""
        Public Property ConsigneeNo As String = ""
        Public Property Consignee As String = ""
        Public Property NotifierNo As String = ""
        Public Property Notifier As String = ""
        Public Property Mark As String = ""
        Public Property CargoName As String = ""
    End Class
End Namespace
