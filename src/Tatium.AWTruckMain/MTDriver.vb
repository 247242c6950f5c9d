Namespace Global.Tatium.AWTruckMain
    ''' <summary>A driver (table MTDriver, key DriverNo).</summary>
    Public Class MTDriver
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Passes the table name and DriverNo, the string key column, to the base object.
            MyBase.New("MTDriver", "DriverNo")
        End Sub

        Public Property DriverNo As String = ""
        Public Property RemberCode As String = ""
        Public Property ValidFlag As Integer
        ''' <summary>
        ''' ValidFlag and DeleteFlag are separate integers and both start at 0 on a new driver;
        ''' nothing in this class links one to the other.
        ''' </summary>
        Public Property DeleteFlag As Integer
        Public Property ObjectNo As String = ""
        Public Property DriverNameC As String = ""
        Public Property DriverNameE As String = ""
        Public Property DepartmentNo As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property StandarCode As String = ""
        Public Property EmployeeNo As String = ""
        Public Property SectionNo As String = ""
        Public Property Note As String = ""
        Public Property IDCode As String = ""
        Public Property Mobile As String = ""
        Public Property Address As String = ""
        Public Property EMail As String = ""
        Public Property IDAddress As String = ""
        ''' <summary>
        ''' WorkDate and BirthDate, like MakingDate, start at Date's default value rather than a
        ''' database null.
        ''' </summary>
        Public Property WorkDate As Date
        Public Property BirthDate As Date
        Public Property MarrigeType As Integer
        Public Property Profession As String = ""
        Public Property Tel As String = ""

        ''' <summary>Reads the driver whose number is strDriverNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strDriverNo As String) As Boolean
            ' Passes the driver number straight to LoadFromDBKey and returns its Boolean; the
            ' String parameter matches DriverNo, the key column.
            Return LoadFromDBKey(strDriverNo)
        End Function
    End Class
End Namespace
