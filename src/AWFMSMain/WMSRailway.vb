Namespace Global.AWFMSMain
    ''' <summary>A rail shipment of stock (WMSRailway): what the carrier made good for it, when and who recorded that.</summary>
    Public Class WMSRailway
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSRailway", "RailwayID")
        End Sub

        Public Property RailwayID As Integer
        Public Property CompensateCount As Decimal
        Public Property CompensateDate As Date
        Public Property CompensatePersonNo As String = ""
        Public Property GoodsTrafficRecordCode As String = ""
        Public Property GoodsTrafficRecordUnit As String = ""
        Public Property GoodsTrafficRecordPersonNo As String = ""
        Public Property GoodsTrafficRecordDate As Date
        Public Property TraceNote As String = ""
        Public Property TracePersonNo As String = ""
        Public Property TraceDate As Date
    End Class
End Namespace
