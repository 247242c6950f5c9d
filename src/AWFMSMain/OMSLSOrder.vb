Namespace Global.AWFMSMain
    ''' <summary>A logistics service order (table OMSLSOrder, key OMSLSOrderID): its goods lines are OMSLSOrderItem rows,
    ''' whose quantities, volumes, weights and purchase orders it sums up.</summary>
    Public Class OMSLSOrder
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table OMSLSOrder with the integer key OMSLSOrderID.
            MyBase.New("OMSLSOrder", "OMSLSOrderID")
        End Sub

        Public Property OMSLSOrderID As Integer
        ''' <summary>
        ''' May hold several PO numbers separated by commas, as written by UpdatePO.
        ''' </summary>
        Public Property POSONo As String
        ''' <summary>
        ''' This total and the next two are filled from the customer order by OMSCusOrder.LoadOMS
        ''' and recomputed from the lines by MakeLSTotal.
        ''' </summary>
        Public Property QtyCount As Decimal
        Public Property VolCount As Decimal
        Public Property WeightCount As Decimal
        Public Property CargoName As String = ""
        Public Property Model As String = ""

        ''' <summary>The order's totals: quantity, volume and net weight of all its lines.</summary>
        Public Function MakeLSTotal(ByVal lOMSLSOrderID As Integer) As Boolean
            ' A single Update sums OrderQty, OrderVol and OrderNetWT over the order's lines. For
            ' example, lines with OrderQty 3 and 5 give QtyCount 8. Coalesce turns an order
            ' without lines into zeros instead of nulls. Returning yields a row only when the
            ' order row exists, so False means no such order.
            Return m_objService.DB_CmdTable("Update OMSLSOrder Set QtyCount=t.q, VolCount=t.v, WeightCount=t.w From " &
                "(Select Coalesce(Sum(OrderQty),0) q, Coalesce(Sum(OrderVol),0) v, Coalesce(Sum(OrderNetWT),0) w From OMSLSOrderItem Where OMSLSOrderID=?) t " &
                "Where OMSLSOrderID=? Returning OMSLSOrderID", lOMSLSOrderID, lOMSLSOrderID).Rows.Count > 0
        End Function

        ''' <summary>The order's purchase orders: the distinct PO numbers of its lines, comma separated.</summary>
        Public Function UpdatePO(ByVal lOMSLSOrderID As Integer) As Boolean
            ' Collects the distinct non-blank PO numbers of the lines, sorted and joined with
            ' commas: lines with PO2, PO1, PO2 and '' give "PO1,PO2". With no such lines
            ' String_Agg gives null, which Coalesce turns into "", so the order's POSONo is
            ' cleared. The result is True only if the order row exists.
            Return m_objService.DB_CmdTable("Update OMSLSOrder Set POSONo=(Select Coalesce(String_Agg(p, ',' Order By p), '') From " &
                "(Select Distinct POSONo p From OMSLSOrderItem Where OMSLSOrderID=? And Coalesce(POSONo,'')<>'') t) " &
                "Where OMSLSOrderID=? Returning OMSLSOrderID", lOMSLSOrderID, lOMSLSOrderID).Rows.Count > 0
        End Function

        ''' <summary>
        ''' The remaining properties mirror the table's columns; the string ones default to "" so
        ''' they hold no Nothing on a new object.
        ''' </summary>
        Public Property LSOrderCode As String = ""
        Public Property ShiprevotionNo As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property LatestPersonNo As String = ""
        Public Property LatestDate As Date
        Public Property HOPNo As String = ""
        Public Property OPDepNo As String = ""
        Public Property OPDep1No As String = ""
        Public Property AsignType As Integer
        Public Property OMSTransModeType As Integer
        Public Property AirSeaType As Integer
        Public Property ImExType As Integer
        Public Property SupplyType As Integer
        Public Property CustomerNo As String = ""
        Public Property CustomerCode As String = ""
        Public Property DeliveryDate As Date
        Public Property AgentNO As String = ""
        Public Property Contactor As String = ""
        Public Property Tel As String = ""
        Public Property Fax As String = ""
        Public Property Mail As String = ""
        Public Property Contactor1 As String = ""
        Public Property Tel1 As String = ""
        Public Property Fax1 As String = ""
        Public Property Mail1 As String = ""
        Public Property Contactor2 As String = ""
        Public Property Tel2 As String = ""
        Public Property Fax2 As String = ""
        Public Property Mail2 As String = ""
        Public Property CargoType As Integer
        Public Property ArrCargoType As Integer
        Public Property TransType As Integer
        Public Property LodportNo As String = ""
        Public Property MiddlePortNo As String = ""
        Public Property DevportNo As String = ""
        Public Property LineFlag As Integer
        Public Property ETDDate As Date
        Public Property ETADate As Date
        Public Property Insurance As Integer
        Public Property OPSessionNo As String = ""
        Public Property SmallNum As Decimal
        Public Property SmallPackageNo As String = ""
        Public Property PackageNo As String = ""
        Public Property PerSize As String = ""
        Public Property LSOPNo As String = ""
        Public Property SalesNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property HBLPayType As Integer
        Public Property HMstPayModeType As Integer
        Public Property TradeModeType As Integer
        Public Property CustomType As Integer
        Public Property OverType As Integer
        Public Property FCLFlag As Integer
        Public Property SuperFlag As Integer
        Public Property RadomFileFlag As Integer
        Public Property RadomFile As String = ""
        Public Property chkObjTypeIdx As String = ""
        Public Property TepNote As String = ""
        Public Property CustomsNote As String = ""
        Public Property TrkNote As String = ""
        Public Property WMSNote As String = ""
        Public Property BookingNote As String = ""
        Public Property OPNote As String = ""
        Public Property isTruck As Integer
        Public Property isAbroadTruck As Integer
        Public Property isStock As Integer
        Public Property isDanger As Integer
        Public Property isCon As Integer
        Public Property ShipperNo As String = ""
        Public Property ShipperAddress As String = ""
        Public Property ActShipperNo As String = ""
        Public Property ActShipperAddress As String = ""
        Public Property ConsigneeNo As String = ""
        Public Property Consignee As String = ""
        Public Property ConsigneeAddress As String = ""
        Public Property ActConsigneeAddress As String = ""
        Public Property Notifier As String = ""
        Public Property NotifierAddress As String = ""
        Public Property ActNotifierNo As String = ""
        Public Property ActNotifierAddress As String = ""

        ''' <summary>The containers of the order's house bills by type, "20GPX2,40HQX1" (strBox; "" when none).</summary>
        Public Function Getbox(ByVal lOMSLSOrderID As Integer, ByRef strBox As String) As Boolean
            ' Counts the container rows in SvcConBill for each container type across all of the
            ' order's house bills in SvcHBill, sorted by type.
            Dim oRows As DataTable = m_objService.DB_CmdTable("Select c.ContainerTypeNo, Count(*) From SvcConBill c Join SvcHBill h On h.HBillID=c.HBillID " &
                "Where h.OMSLSOrderID=? Group By c.ContainerTypeNo Order By c.ContainerTypeNo", lOMSLSOrderID)
            Dim aBox As New List(Of String)
            For Each oRow As DataRow In oRows.Rows
                ' Each entry is the type, then "X", then the count: two 20GP rows and one 40HQ row
                ' give "20GPX2" and "40HQX1".
                aBox.Add(m_objService.SB_MyTrim(oRow(0)) & "X" & CLng(oRow(1)))
            Next
            ' The entries are joined with commas; with no containers the list is empty and strBox
            ' becomes "".
            strBox = String.Join(",", aBox)
            ' Returns True whenever the query runs; an order without containers is not a failure.
            Return True
        End Function

        ''' <summary>False when a job (house bill) of the order is closed (MBLCloseFlag 1): the order is then shown locked.</summary>
        Public Function ChkJOBVisiable(ByVal lOMSLSOrderID As Integer) As Boolean
            ' A null MBLCloseFlag counts as 0, meaning open. Any house bill with flag 1 makes the
            ' result False, and an order with no house bills gives True.
            Return m_objService.DB_CmdTable("Select HBillID From SvcHBill Where OMSLSOrderID=? And Coalesce(MBLCloseFlag,0)=1", lOMSLSOrderID).Rows.Count = 0
        End Function
    End Class
End Namespace
