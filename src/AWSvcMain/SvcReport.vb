Namespace Global.AWSvcMain
    ''' <summary>A customer's logistics booking report (table SvcReport, key ReportID): shipment, parties, ports,
    ''' dates and goods. TimeType is its row version: each save raises it, so a page can tell that the row
    ''' changed since it was read; WorkState 1 closes it.</summary>
    Public Class SvcReport
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The base constructor ties the class to table SvcReport with key field ReportID; while
        ''' the status is new, a ReportID of 0 makes the save insert and take the database's key.
        ''' </summary>
        Public Sub New()
            MyBase.New("SvcReport", "ReportID")
        End Sub

        Public Property ReportID As Integer
        ''' <summary>
        ''' TimeType is loaded with the row like any column. The base save writes it along with the
        ''' other columns, so the raise below reaches the row in the same statement.
        ''' </summary>
        Public Property TimeType As Integer
        Public Property WorkState As Integer
        Public Property WWLNO As String = ""
        Public Property PONO As String = ""
        Public Property ShipmentNO As String = ""
        Public Property ShipmentModelType As Integer
        Public Property ShipmentType As String = ""
        Public Property BLType As Integer
        Public Property IncotermType As Integer
        ''' <summary>
        ''' COONO is a Date even though its name suggests a number; left unset it is written as
        ''' NULL.
        ''' </summary>
        Public Property COONO As Date
        Public Property Carrier As String = ""
        Public Property CarrierNO As String = ""
        Public Property CarrierNumber As String = ""
        Public Property RGType As Integer
        Public Property POL As String = ""
        Public Property POD As String = ""
        Public Property POLName As String = ""
        Public Property PODName As String = ""
        Public Property RETD As Date
        Public Property RETA As Date
        Public Property ComodityType As Integer
        Public Property DGClassfication As String = ""
        Public Property UNCode As String = ""
        Public Property ContainerType As String = ""
        Public Property TempConNote As String = ""
        ''' <summary>
        ''' For a numeric column a Decimal value is passed unchanged, so weights and volume keep
        ''' their exact digits; other numeric types go through SB_MyVal first.
        ''' </summary>
        Public Property GW As Decimal
        Public Property NW As Decimal
        Public Property Volume As Decimal
        Public Property CargoReadyDate As Date
        Public Property ReceiveBKGDate As Date
        Public Property InputDate As Date
        Public Property RecBillDate As Date
        Public Property ImExType As Integer
        Public Property AirSeaType As Integer
        Public Property CusSpType As Integer
        Public Property PLTCustomerNo As String = ""
        Public Property PLTForwarderNo As String = ""
        Public Property PLTCustomNo As String = ""
        Public Property PLTTruckNo As String = ""
        Public Property PLTWareHouseNo As String = ""
        Public Property ZCReMark As String = ""
        Public Property ShprNo As String = ""
        Public Property ConsiGneeNo As String = ""
        Public Property FATName As String = ""
        Public Property FATDutyCode As String = ""
        Public Property OriCountryName As String = ""
        Public Property OutCountryName As String = ""
        Public Property SalesNo As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property OPNo As String = ""

        ''' <summary>Saves the report with its row version raised by one.</summary>
        Public Overrides Function SaveToDB() As Boolean
            ' The raise comes before the write so that the stored row carries the new version. For
            ' example, a report loaded with TimeType 3 is written with 4.
            TimeType += 1
            ' The base save updates the loaded row, or inserts when the object is new, and clears
            ' ErrorMessage first; on success the object keeps the raised value, matching the row.
            If MyBase.SaveToDB() Then Return True
            ' If the write fails, TimeType goes back, for example from 4 to 3, so the object again
            ' matches the row it was read from. A retry then raises from the same number instead
            ' of skipping one.
            TimeType -= 1
            Return False
        End Function
    End Class
End Namespace
