Namespace Global.AWFMSMain
    ''' <summary>A freight order with its parts: the order (Obj_OrderBill) and its quantity (Obj_Quantity).</summary>
    Public Class SvcCBWholeBill
        Inherits SvcCompositeBill

        Public ReadOnly Property Obj_OrderBill As New AWSvcMain.SvcOrderBill
        Public ReadOnly Property Obj_Quantity As New AWFMSMainBase.SvcOrderQuantity

        Public Sub New()
            SetMain(Obj_OrderBill)
            AddPart("OrderQuantityID", Obj_Quantity)
            AddPart("OrderPortID", Obj_Port)
            AddPart("OrderShipperID", Obj_Shipper)
            AddPart("OrderSubQtyID", Obj_SubQty)
        End Sub

        Public ReadOnly Property Obj_Port As New SvcOrderPort
        Public ReadOnly Property Obj_Shipper As New SvcOrderShipper
        ''' <summary>What of the order has come into the warehouse so far.</summary>
        Public ReadOnly Property Obj_SubQty As New SvcOrderSubQty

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
