Namespace Global.AWSvcMain
    ''' <summary>A vehicle of the fleet (table MTVehicle, key VehicleNo).</summary>
    Public Class MTVehicle
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Table MTVehicle, key column VehicleNo, a string read by the LoadFromDB overload
            ' below.
            MyBase.New("MTVehicle", "VehicleNo")
        End Sub

        ''' <summary>
        ''' Every String property of this class starts as "", so none is Nothing on a new vehicle;
        ''' Integer and Decimal ones start at 0.
        ''' </summary>
        Public Property VehicleNo As String = ""
        Public Property ValidFlag As Integer
        Public Property VehicleNameC As String = ""
        Public Property VehicleNameE As String = ""
        Public Property RemberCode As String = ""
        Public Property Note As String = ""
        Public Property DepartmentNo As String = ""
        Public Property LicenseCode As String = ""
        ''' <summary>
        ''' Date properties have no initial value, so an unset one holds Date.MinValue rather than
        ''' Nothing; code testing for a missing date must compare with that value.
        ''' </summary>
        Public Property BuyDate As Date
        Public Property StatusVehicle As Integer
        Public Property ModelName As String = ""
        Public Property MakeCompany As String = ""
        Public Property VehicleBarCode As String = ""
        Public Property VehicleSubType As Integer
        Public Property VehicleBrand As String = ""
        Public Property VehicleCode As String = ""
        Public Property EngineType As String = ""
        ''' <summary>
        ''' Measurements and weights are Decimal; the class stores no unit with them and does no
        ''' conversion between them.
        ''' </summary>
        Public Property EnginePower As Decimal
        Public Property RedirectorType As Integer
        Public Property TractionWt As Decimal
        Public Property Qualification As String = ""
        Public Property WheelBase As Decimal
        Public Property AxlesCount As Integer
        Public Property TurnRadius As Decimal
        Public Property FrontGauge As Decimal
        Public Property LiftHeight As Decimal
        Public Property RearTrck As Decimal
        Public Property LiftWeight As Decimal
        Public Property VehiWidth As Decimal
        Public Property VehiHeight As Decimal
        ''' <summary>
        ''' UseSectionNo is a plain string; nothing here checks it against MTSection or against
        ''' DepartmentNo.
        ''' </summary>
        Public Property UseSectionNo As String = ""
        Public Property ProductDate As Date
        Public Property IssueDate As Date
        Public Property ExaminedDate As Date
        Public Property ExaminedNextDate As Date
        Public Property VehicleType As Integer
        Public Property UnderCode As String = ""
        Public Property EngineCode As String = ""
        Public Property DriveName As String = ""
        Public Property FuelType As Integer
        Public Property RedirectorPos As String = ""
        Public Property TotalPrice As Decimal
        Public Property ColorType As Integer
        Public Property TotalKgs As Decimal
        Public Property MaxLoadWt As Decimal
        Public Property EmptyWt As Decimal
        Public Property VehiLength As Decimal
        ''' <summary>
        ''' Each axle position has a count (Integer) and a spec (String), set independently; nothing
        ''' here ties a zero count to an empty spec.
        ''' </summary>
        Public Property FrontTyreCount As Integer
        Public Property FrontTyreSpec As String = ""
        Public Property MiddleTyreCount As Integer
        Public Property MiddleTyreSpec As String = ""
        Public Property BackTyreCount As Integer
        Public Property BackTyreSpec As String = ""
        Public Property OilPerKM As Decimal
        Public Property SecMTDate As Date
        Public Property SecMTOverDate As Date
        Public Property InSureCorpNo As String = ""
        ''' <summary>
        ''' InSureCode is an Integer while InSureCorpNo is a String, so they are set and compared as
        ''' different types.
        ''' </summary>
        Public Property InSureCode As Integer
        Public Property InSureDate As Date
        Public Property SubLevel As Integer

        ''' <summary>Reads the vehicle whose number is strVehicleNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strVehicleNo As String) As Boolean
            ' Passes strVehicleNo unchanged to LoadFromDBKey and returns its Boolean.
            Return LoadFromDBKey(strVehicleNo)
        End Function
    End Class
End Namespace
