Namespace Global.AWFMSMain
    ''' <summary>A freight order with its parts: the order (Obj_OrderBill), its quantity (Obj_Quantity) and customer (Obj_Customer),
    ''' and its trucking order (Obj_Truck: the order's first SvcTruckBill).</summary>
    Public Class SvcCBWholeBill
        Inherits SvcCompositeBill

        Public ReadOnly Property Obj_OrderBill As New AWSvcMain.SvcOrderBill
        Public ReadOnly Property Obj_Quantity As New AWFMSMainBase.SvcOrderQuantity
        Public ReadOnly Property Obj_Customer As New AWFMSMainBase.SvcOrderCustomer
        Public ReadOnly Property Obj_Truck As New SvcTruckBill

        Public Sub New()
            SetMain(Obj_OrderBill)
            AddPart("OrderQuantityID", Obj_Quantity)
            AddPart("OrderCustomerID", Obj_Customer)
        End Sub

        ''' <summary>Reads the order with its parts and its trucking order.</summary>
        Public Shadows Function LoadFromDB(ByVal lKeyID As Long) As Boolean
            Obj_Truck.SetService(m_objService)
            Obj_Truck.ClearData()
            If Not MyBase.LoadFromDB(lKeyID) Then Return False
            Dim oTruck As DataTable = m_objService.DB_CmdTable("Select TruckBillID From SvcTruckBill Where OrderBillID=? Order By TruckBillID", lKeyID)
            If oTruck.Rows.Count > 0 AndAlso Not Obj_Truck.LoadFromDB(CLng(oTruck.Rows(0)(0))) Then
                ErrorMessage = Obj_Truck.ErrorMessage
                Return False
            End If
            Return True
        End Function
    End Class
End Namespace
