Namespace Global.AWSvcMain
    ''' <summary>A repair item of the vehicles (table MTRepairItem, key RepairItemNo).</summary>
    Public Class MTRepairItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Table MTRepairItem, key column RepairItemNo, a string read by the LoadFromDB
            ' overload below.
            MyBase.New("MTRepairItem", "RepairItemNo")
        End Sub

        ''' <summary>
        ''' Strings start as ""; Decimal and Integer fields start at 0 and MakingDate at
        ''' Date.MinValue, until set or loaded.
        ''' </summary>
        Public Property RepairItemNo As String = ""
        Public Property RemberCode As String = ""
        Public Property StandarCode As String = ""
        Public Property RepairItemNameC As String = ""
        Public Property RepairItemNameE As String = ""
        Public Property ValidFlag As Integer
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property DepartmentNo As String = ""
        ''' <summary>
        ''' RepairHour and UnitPrice are Decimal, so sums and products of them keep exact decimal
        ''' fractions.
        ''' </summary>
        Public Property RepairHour As Decimal
        Public Property Note As String = ""
        Public Property TruckType As Integer
        Public Property UnitPrice As Decimal

        ''' <summary>Reads the repair item whose number is strRepairItemNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strRepairItemNo As String) As Boolean
            ' Passes strRepairItemNo unchanged to LoadFromDBKey and returns its Boolean.
            Return LoadFromDBKey(strRepairItemNo)
        End Function
    End Class
End Namespace
