Namespace Global.AWFMSMain
    ''' <summary>The shipper and consignee part of an order (table SvcOrderShipper, key OrderShipperID): where the goods are taken from and brought to, and who hands them over and takes them.</summary>
    Public Class SvcOrderShipper
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderShipper", "OrderShipperID")
        End Sub

        Public Property OrderShipperID As Integer
        Public Property ShipperNo As String = ""
        Public Property Shipper As String = ""
        Public Property ShipperPersonNo As String = ""
        Public Property ActShipperNo As String = ""
        Public Property Shippertel As String = ""
        Public Property ShipperFax As String = ""
        Public Property ConsigneeNo As String = ""
        Public Property Consignee As String = ""
        Public Property ConsigneePerson As String = ""
        Public Property ActConsigneeNo As String = ""
        Public Property ConsigneeTel As String = ""
        Public Property ConsigneeTax As String = ""
        Public Property Notifier2 As String = ""
        Public Property NotifierNo As String = ""
        Public Property Notifier As String = ""
        Public Property Mark As String = ""
        Public Property CargoName As String = ""
        Public Property AsignType As Integer
    End Class
End Namespace
