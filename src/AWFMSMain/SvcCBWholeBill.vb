Namespace Global.AWFMSMain
    ''' <summary>A freight order with its parts: the order (Obj_OrderBill), its quantity (Obj_Quantity), customer (Obj_Customer), port, shipper
    ''' and warehouse quantity parts,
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
            AddPart("OrderPortID", Obj_Port)
            AddPart("OrderShipperID", Obj_Shipper)
            AddPart("OrderSubQtyID", Obj_SubQty)
        End Sub

        Public ReadOnly Property Obj_Port As New SvcOrderPort
        Public ReadOnly Property Obj_Shipper As New SvcOrderShipper
        ''' <summary>What of the order has come into the warehouse so far.</summary>
        Public ReadOnly Property Obj_SubQty As New SvcOrderSubQty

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

        ''' <summary>True when order lOrderBillID may be edited: it exists and its fees are not locked (LockFeeFlag).</summary>
        Public Function UnLock(ByVal lOrderBillID As Integer) As Boolean
            Dim oRows As DataTable = m_objService.DB_CmdTable("Select Coalesce(LockFeeFlag,0) From SvcOrderBill Where OrderBillID=?", lOrderBillID)
            Return oRows.Rows.Count > 0 AndAlso CInt(oRows.Rows(0)(0)) = 0
        End Function

        ''' <summary>Order lOrderBillID has sailed on its actual departure date (ATDDate): that becomes its shipping
        ''' date and the departure of its house bills. Refused when the order has no ATD.</summary>
        Public Function DoShipping(ByVal lOrderBillID As Integer) As Boolean
            If Not LoadFromDB(lOrderBillID) Then Return False
            If Obj_OrderBill.ATDDate.Year <= 1900 Then
                ErrorMessage = "ATD日期为空!"
                Return False
            End If
            Obj_OrderBill.ShippingDate = Obj_OrderBill.ATDDate
            If Not SaveToDB() Then Return False
            m_objService.DB_CmdTable("Update SvcHBill Set ETDDate=? Where OrderBillID=?", Obj_OrderBill.ATDDate, lOrderBillID)
            Return True
        End Function
    End Class
End Namespace
