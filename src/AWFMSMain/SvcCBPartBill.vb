Namespace Global.AWFMSMain
    ''' <summary>A house bill with its parts: the bill (Obj_HBill), its customer (Obj_Customer), ports (Obj_Port) and customs (Obj_Custom) and warehouse (Obj_Stock).</summary>
    Public Class SvcCBPartBill
        Inherits SvcCompositeBill

        Public ReadOnly Property Obj_HBill As New SvcHBill
        Public ReadOnly Property Obj_Customer As New AWFMSMainBase.SvcOrderCustomer
        Public ReadOnly Property Obj_Port As New SvcOrderPort
        Public ReadOnly Property Obj_Custom As New SvcOrderCustom
        Public ReadOnly Property Obj_Stock As New SvcOrderStock

        Public Sub New()
            SetMain(Obj_HBill)
            AddPart("OrderCustomerID", Obj_Customer)
            AddPart("OrderPortID", Obj_Port)
            AddPart("OrderCustomID", Obj_Custom)
            AddPart("OrderStockID", Obj_Stock)
            AddPart("OrderQuantityID", Obj_Quantity)
        End Sub

        ''' <summary>Stages of a bill's fees; the invoice pages check their rights at Input (0, no object type: every right).</summary>
        Public Enum AWStatusConst
            Input = 0
        End Enum
        Public ReadOnly Property Obj_Quantity As New AWFMSMainBase.SvcOrderQuantity
    End Class
End Namespace
