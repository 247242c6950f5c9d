Namespace Global.AWFMSMain
    ''' <summary>A house bill (table SvcHBill, key HBillID) of a freight order (OrderBillID); its customer and ports are parts of their own (OrderCustomerID, OrderPortID).</summary>
    Public Class SvcHBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcHBill", "HBillID")
        End Sub

        Public Property HBillID As Integer
        Public Property OrderBillID As Integer
        Public Property OrderCustomerID As Integer
        Public Property OrderStockID As Integer
        Public Property OrderPortID As Integer
        Public Property OrderCustomID As Integer
        Public Property OMSLSOrderID As Integer
        Public Property MasterCode As String
        Public Property BLCode As String
        Public Property POSONO As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property LatestPersonNo As String
        Public Property LatestDate As Date
        Public Property ETDDate As Date
        Public Property ETADate As Date
        Public Property AirSeaType As Integer
        Public Property ImExType As Integer
        Public Property CustomRelFlag As Integer
        Public Property EDISendDate As Date
        Public Property CustomRelPerNo As String
        Public Property CustomRelDate As Date
        Public Property CustomsNote As String
        Public Property BLSalesNo As String = ""
        Public Property HDepNo As String = ""
        Public Property MBLCode As String = ""
        Public Property ReferenceCode As String = ""
        Public Property OrderShipperID As Integer
        Public Property OrderQuantityID As Integer
        Public Property OrderCargoNameID As Integer
        Public Property OrderVslvoyageID As Integer
    End Class
End Namespace
