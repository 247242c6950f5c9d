Namespace Global.AWFMSMain
    ''' <summary>A logistics service order (table OMSLSOrder, key OMSLSOrderID): its goods lines are OMSLSOrderItem rows,
    ''' whose quantities, volumes, weights and purchase orders it sums up.</summary>
    Public Class OMSLSOrder
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("OMSLSOrder", "OMSLSOrderID")
        End Sub

        Public Property OMSLSOrderID As Integer
        Public Property POSONo As String
        Public Property QtyCount As Decimal
        Public Property VolCount As Decimal
        Public Property WeightCount As Decimal
        Public Property CargoName As String = ""
        Public Property Model As String = ""

        ''' <summary>The order's totals: quantity, volume and net weight of all its lines.</summary>
        Public Function MakeLSTotal(ByVal lOMSLSOrderID As Integer) As Boolean
            Return m_objService.DB_CmdTable("Update OMSLSOrder Set QtyCount=t.q, VolCount=t.v, WeightCount=t.w From " &
                "(Select Coalesce(Sum(OrderQty),0) q, Coalesce(Sum(OrderVol),0) v, Coalesce(Sum(OrderNetWT),0) w From OMSLSOrderItem Where OMSLSOrderID=?) t " &
                "Where OMSLSOrderID=? Returning OMSLSOrderID", lOMSLSOrderID, lOMSLSOrderID).Rows.Count > 0
        End Function

        ''' <summary>The order's purchase orders: the distinct PO numbers of its lines, comma separated.</summary>
        Public Function UpdatePO(ByVal lOMSLSOrderID As Integer) As Boolean
            Return m_objService.DB_CmdTable("Update OMSLSOrder Set POSONo=(Select Coalesce(String_Agg(p, ',' Order By p), '') From " &
                "(Select Distinct POSONo p From OMSLSOrderItem Where OMSLSOrderID=? And Coalesce(POSONo,'')<>'') t) " &
                "Where OMSLSOrderID=? Returning OMSLSOrderID", lOMSLSOrderID, lOMSLSOrderID).Rows.Count > 0
        End Function
    End Class
End Namespace
