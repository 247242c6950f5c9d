Namespace Global.AWFMSMain
    ''' <summary>A freight order with its parts: the order (Obj_OrderBill), its quantity (Obj_Quantity) and the
    ''' parts a warehouse bill shows (customer, shipper, warehouse, ports, customs, air, truck, sea, sub-quantity ...).</summary>
    Public Class SvcCBWholeBill
        Inherits SvcCompositeBill

        Public ReadOnly Property Obj_OrderBill As New AWSvcMain.SvcOrderBill
        Public ReadOnly Property Obj_Quantity As New AWFMSMainBase.SvcOrderQuantity
        Public ReadOnly Property Obj_Customer As New AWFMSMainBase.SvcOrderCustomer
        Public ReadOnly Property Obj_Shipper As New SvcOrderShipper
        Public ReadOnly Property Obj_Stock As New SvcOrderStock
        Public ReadOnly Property Obj_Port As New SvcOrderPort
        Public ReadOnly Property Obj_Custom As New SvcOrderCustom
        Public ReadOnly Property Obj_Air As New SvcOrderAir
        Public ReadOnly Property Obj_Truck As New SvcOrderTruck
        Public ReadOnly Property Obj_Sea As New SvcOrderSea
        Public ReadOnly Property Obj_SubQty As New AWFMSMainBase.SvcOrderQuantity
        Public ReadOnly Property Obj_Profit As New SvcOrderProfit
        Public ReadOnly Property Obj_CargoName As New SvcOrderCargoName
        Public ReadOnly Property Obj_DisVslvoyage As New SvcOrderDisVslvoyage

        Public Sub New()
            SetMain(Obj_OrderBill)
            AddPart("OrderQuantityID", Obj_Quantity)
            AddPart("OrderCustomerID", Obj_Customer)
            AddPart("OrderShipperID", Obj_Shipper)
            AddPart("OrderStockID", Obj_Stock)
            AddPart("OrderPortID", Obj_Port)
            AddPart("OrderCustomID", Obj_Custom)
            AddPart("OrderAirID", Obj_Air)
            AddPart("OrderTruckID", Obj_Truck)
            AddPart("OrderSeaID", Obj_Sea)
            AddPart("OrderSubQtyID", Obj_SubQty, "OrderQuantityID")
            AddPart("OrderProfitID", Obj_Profit)
            AddPart("OrderCargoNameID", Obj_CargoName)
            AddPart("OrderDisVslvoyageID", Obj_DisVslvoyage)
        End Sub

        ''' <summary>
        ''' Saves the order with its parts. A new order set to make its trucking order
        ''' (Obj_OrderBill.SysInitTruckBill) gets one (SvcTruckBill, numbered) for its customer, truck and
        ''' quantities.
        ''' </summary>
        Public Overrides Function SaveToDB() As Boolean
            If Not MyBase.SaveToDB() Then Return False
            If Not Obj_OrderBill.SysInitTruckBill Then Return True
            Obj_OrderBill.SysInitTruckBill = False
            Dim oTruck As New SvcTruckBill
            oTruck.SetService(m_objService)
            oTruck.OrderBillID = Obj_OrderBill.OrderBillID
            oTruck.HBillID = Obj_OrderBill.HBillID
            oTruck.TrkCustomerNo = Obj_Customer.CustomerNo
            oTruck.TruckCompanyNo = Obj_Truck.TruckCompanyNo
            oTruck.TruckCode = Obj_Truck.TruckCode
            oTruck.TruckCarType = Obj_Truck.TruckCarType
            oTruck.TransportType = Obj_Truck.TransportType
            oTruck.TrkQtyCount = Obj_Quantity.QuantityCount
            oTruck.TrkWeightCount = Obj_Quantity.WeightCount
            oTruck.TrkVolumnCount = Obj_Quantity.VolumnCount
            oTruck.MakingDate = Obj_OrderBill.MakingDate
            oTruck.MakingPersonNo = Obj_OrderBill.MakingPersonNo
            If oTruck.SaveToDBTMS() Then Return True
            ErrorMessage = oTruck.ErrorMessage
            Return False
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
