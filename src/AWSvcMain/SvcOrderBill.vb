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
        Public Property OrderCustomerID As Integer
        Public Property OrderOperateID As Integer
        Public Property ShippingDate As Date
        Public Property ArriveDate As Date
    End Class
End Namespace
