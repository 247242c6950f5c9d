Namespace Global.AWFMSMain
    ''' <summary>A goods line of a logistics service order (table OMSLSOrderItem, key OMSLSOrderItemID, order OMSLSOrderID).
    ''' What of it is not yet taken into customs details (SvcCusDetail.OMSOrderItemID) is NoTransQty.</summary>
    Public Class OMSLSOrderItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("OMSLSOrderItem", "OMSLSOrderItemID")
        End Sub

        Public Property OMSLSOrderItemID As Integer
        Public Property OMSLSOrderID As Integer
        Public Property OMSOrderItemID As Integer
        Public Property NoTransQty As Decimal
        Public Property POSONo As String
        Public Property MatnrNo As String
        Public Property CargoNo As String
        Public Property OrderQty As Decimal
        Public Property OrderNetWT As Decimal
        Public Property UnitType As Integer
        Public Property CurrencyType As Integer
        Public Property UnitPrice As Decimal
        Public Property Amount As Decimal
        Public Property RalUnitPrice As Decimal
        Public Property TolAmount As Decimal
        Public Property UNo As String
        Public Property CargoNameE As String
        Public Property CargoName As String
        Public Property GRemarks As String
        Public Property PackageNo As String
        Public Property OrgCountryNo As String
        Public Property classNo As String
        Public Property OrderVol As Decimal
        Public Property DNSNNo As String
        Public Property InvoCode As String
        Public Property ShipmentNumber As String
        Public Property DeliveryNumber As String

        ''' <summary>The line's quantity not yet shipped: its quantity less what its customs details hold.</summary>
        Public Function ChkShippedQty(ByVal lOMSLSOrderItemID As Integer) As Boolean
            Return m_objService.DB_CmdTable("Update OMSLSOrderItem Set NoTransQty=Coalesce(OrderQty,0)-(Select Coalesce(Sum(OrderQty),0) From SvcCusDetail Where OMSOrderItemID=?) " &
                "Where OMSLSOrderItemID=? Returning OMSLSOrderItemID", lOMSLSOrderItemID, lOMSLSOrderItemID).Rows.Count > 0
        End Function
    End Class
End Namespace
