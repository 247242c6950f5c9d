Namespace Global.AWSvcMain
    ''' <summary>A freight order (table SvcOrderBill, key OrderBillID): sea or air, import or export, its salesman; its quantity is a part of its own (OrderQuantityID).</summary>
    Public Class SvcOrderBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderBill", "OrderBillID")
        End Sub

        Public Property OrderBillID As Integer
        Public Property OrderQuantityID As Integer
        Public Property AirSeaType As Integer
        Public Property ImExType As Integer
        Public Property SalesNo As String
        Public Property OrderBillCode As String
        Public Property SubOrderBillCode As String = ""
        Public Property StatusOrderBillType As Integer
        Public Property ClassNo As String = ""
        Public Property SubDepNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property SectionNo As String = ""
        Public Property VANType As Integer
        Public Property OPNo As String = ""
        Public Property SubPayModeType As Integer
        Public Property OperateType As Integer
        Public Property AgentNo As String = ""
        Public Property SingleType As Integer
        Public Property CusAgentNo As String = ""
        Public Property VessleCode As String = ""
        Public Property OP1No As String = ""
        Public Property OP2No As String = ""
        Public Property MBLDeliveryType As Integer
        Public Property ArriveDate As Date
        Public Property TrcATDDate As Date
        Public Property QuotoNo As String = ""
        Public Property ShippingDate As Date
        Public Property PortOverDate As Date
        Public Property MBLNote As String = ""
        Public Property OrderBillNote As String = ""
        Public Property MBarCode As String = ""
        Public Property OrderAgentNo As String = ""
        Public Property WebMBLFlag As Integer
        Public Property WebMBLPersonNo As String = ""
        Public Property WebMBLDate As Date
        Public Property TrcMBadNote As String = ""
        Public Property LockFeeFlag As Integer
        Public Property MBLCloseFlag As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property LatestDate As Date
        Public Property LatestPersonNo As String = ""
        Public Property OBLInnerType As Integer
        Public Property WholePartType As Integer
        Public Property OMSLSOrderID As Integer
        Public Property OrderCustomerID As Integer
        Public Property OrderOperateID As Integer
        Public Property OrderShipperID As Integer
        Public Property OrderPortID As Integer
        Public Property OrderStockID As Integer
        Public Property OrderSubQtyID As Integer

        ''' <summary>SaveToDB in the form some pages call it (lFlag -1).</summary>
        Public Overloads Function SaveToDB(ByVal lFlag As Integer) As Boolean
            Return SaveToDB()
        End Function
    End Class
End Namespace
