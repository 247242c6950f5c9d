Namespace Global.AWFMSMain
    ''' <summary>A house bill with its parts: the bill (Obj_HBill), its customer (Obj_Customer), ports (Obj_Port) and customs (Obj_Custom), warehouse (Obj_Stock),
    ''' quantity (Obj_Quantity), shipper (Obj_Shipper), cargo name (Obj_CargoName) and voyage (Obj_Vslvoyage).</summary>
    Public Class SvcCBPartBill
        Inherits SvcCompositeBill

        Public ReadOnly Property Obj_HBill As New SvcHBill
        Public ReadOnly Property Obj_Customer As New AWFMSMainBase.SvcOrderCustomer
        Public ReadOnly Property Obj_Port As New SvcOrderPort
        Public ReadOnly Property Obj_Custom As New SvcOrderCustom
        Public ReadOnly Property Obj_Stock As New SvcOrderStock
        Public ReadOnly Property Obj_Quantity As New AWFMSMainBase.SvcOrderQuantity
        Public ReadOnly Property Obj_Shipper As New SvcOrderShipper
        Public ReadOnly Property Obj_CargoName As New SvcOrderCargoName
        Public ReadOnly Property Obj_Vslvoyage As New SvcOrderVslvoyage

        Public Sub New()
            SetMain(Obj_HBill)
            AddPart("OrderCustomerID", Obj_Customer)
            AddPart("OrderPortID", Obj_Port)
            AddPart("OrderCustomID", Obj_Custom)
            AddPart("OrderStockID", Obj_Stock)
            AddPart("OrderQuantityID", Obj_Quantity)
            AddPart("OrderShipperID", Obj_Shipper)
            AddPart("OrderCargoNameID", Obj_CargoName)
            AddPart("OrderVslvoyageID", Obj_Vslvoyage)
        End Sub

        ''' <summary>Stages of a bill's fees; the invoice pages check their rights at Input (0, no object type: every right).</summary>
        Public Enum AWStatusConst
            Input = 0
        End Enum
    End Class
End Namespace
