Namespace Global.AWFMSMain
    ''' <summary>A voyage or flight of a freight order (table SvcOrderFlightInfo, key FlightInfoID): vessel, voyage
    ''' number, ports and arrival; an order has at most one of each voyage type (VoyageType).</summary>
    Public Class SvcOrderFlightInfo
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderFlightInfo", "FlightInfoID")
        End Sub

        Public Property FlightInfoID As Integer
        Public Property OrderBillID As Integer
        Public Property VessleName As String = ""
        Public Property VoyageNumber As String = ""
        Public Property ArriveDate As Date
        Public Property VoyageType As Integer
        Public Property LoadingPortNo As String = ""
        Public Property DeliveryPortNo As String = ""
        Public Property VoyageSituation As Integer
        Public Property VoyageNote As String = ""
        Public Property LatestPersonNo As String = ""
        Public Property LatestDate As Date

        ''' <summary>True when order lOrderBillID has no voyage of type lVoyageType other than lFlightInfoID.</summary>
        Public Function ISVType(ByVal lOrderBillID As Integer, ByVal lVoyageType As Integer, ByVal lFlightInfoID As Integer) As Boolean
            ErrorMessage = ""
            Dim oRows As DataTable = m_objService.DB_CmdTable("Select FlightInfoID From SvcOrderFlightInfo Where OrderBillID=? And VoyageType=? And FlightInfoID<>?",
                                                              lOrderBillID, lVoyageType, lFlightInfoID)
            If oRows.Rows.Count = 0 Then Return True
            ErrorMessage = "该订单已有此类航程信息!"
            Return False
        End Function
    End Class
End Namespace
