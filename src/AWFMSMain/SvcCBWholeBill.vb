Namespace Global.AWFMSMain
    ''' <summary>A freight order with its parts: the order (Obj_OrderBill) and its quantity (Obj_Quantity).</summary>
    Public Class SvcCBWholeBill
        Inherits SvcCompositeBill

        Public ReadOnly Property Obj_OrderBill As New AWSvcMain.SvcOrderBill
        Public ReadOnly Property Obj_Quantity As New AWFMSMainBase.SvcOrderQuantity

        Public Sub New()
            SetMain(Obj_OrderBill)
            AddPart("OrderQuantityID", Obj_Quantity)
        End Sub
    End Class
End Namespace
