Namespace Global.AWSvcMain
    ''' <summary>A goods line of a logistics order (table OMSLogiItem, key LogiItemID, order LogiOrderID).</summary>
    Public Class OMSLogiItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Table OMSLogiItem, key column LogiItemID; LogiOrderID links each line to its order.
            MyBase.New("OMSLogiItem", "LogiItemID")
        End Sub

        Public Property LogiItemID As Integer
        Public Property LogiOrderID As Integer
        Public Property LogiItemType As Integer
        ''' <summary>
        ''' String properties have no initial value, so they are Nothing until set or loaded.
        ''' </summary>
        Public Property LogiItemRow As String
        Public Property LogiItemQty As Decimal
        Public Property LogiItemPri As Decimal
        Public Property LogiItemAmount As Decimal
        Public Property LogiItemCargoNo As String
        Public Property LogiItemStyleNo As String
        Public Property LogiItemCodeNo As String
        Public Property LogiItemCargoModel As String
        Public Property LogiItemDesc As String
        Public Property LogiItemNote As String
        Public Property LogiItemStatus As Integer
        Public Property LogiItemLen As Decimal
        Public Property LogiItemWid As Decimal
        Public Property LogiItemHei As Decimal
        Public Property LogiItemPerVol As Decimal
        Public Property LogiItemPerNetWT As Decimal
        Public Property LogiItemPerWT As Decimal
        Public Property LogiItemWT As Decimal
        Public Property LogiItemVol As Decimal
        Public Property LogiPkgQty As Decimal
        Public Property LogiQtyPerPkg As Decimal
        Public Property LogiItemColor As String
        Public Property LogiItemCode As String
        Public Property LogiItemHSCode As String
        Public Property LocationNote As String
        ''' <summary>
        ''' ProductionDate and ExpiryDate have no initial value and hold Date.MinValue until set;
        ''' SaveToDB does not check them.
        ''' </summary>
        Public Property ProductionDate As Date
        Public Property ExpiryDate As Date
        Public Property LogiItemPackage As String
        Public Property LoadingAddrNo As String
        Public Property DeliveryAddrNo As String
        Public Property LogiItemMatch1No As String
        Public Property LogiItemMatch2No As String
        Public Property LogiItemMatch3No As String
        Public Property LogiItemMatch4No As String
        Public Property LogiItemMatch5No As String
        Public Property LogiItemMatch6No As String
        Public Property LogiItemMatch7No As String

        ''' <summary>Saves the line with its totals worked out from the quantity: amount (quantity x price),
        ''' gross weight and volume (quantity x per-piece weight, volume), and the packages (quantity / pieces a
        ''' package, rounded up) where a per-package count is given.</summary>
        Public Overrides Function SaveToDB() As Boolean
            ' Math.Round on a Decimal rounds midpoints to even. For example, quantity 5 at price
            ' 0.025 gives 0.125, which is saved as 0.12, not 0.13.
            LogiItemAmount = Math.Round(LogiItemQty * LogiItemPri, 2)
            ' Weight and volume are not rounded, and they overwrite whatever the caller set. For
            ' example, 4 pieces at 2.5 each give LogiItemWT 10.0.
            LogiItemWT = LogiItemQty * LogiItemPerWT
            LogiItemVol = LogiItemQty * LogiItemPerVol
            ' Runs only with a positive pieces-per-package count, which also avoids dividing by
            ' zero; otherwise LogiPkgQty keeps its current value. Example: 25 pieces at 12 a
            ' package gives 2.083..., rounded up to 3.
            If LogiQtyPerPkg > 0 Then LogiPkgQty = Math.Ceiling(LogiItemQty / LogiQtyPerPkg)
            ' The totals are assigned before the base save, so they stay on the object even when
            ' it returns False.
            Return MyBase.SaveToDB()
        End Function
    End Class
End Namespace
