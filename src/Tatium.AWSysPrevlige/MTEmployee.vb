Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>An employee, who is also a user of the system (table MTEmployee, key EmployeeNo).</summary>
    Public Class MTEmployee
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTEmployee", "EmployeeNo")
        End Sub

        Public Property EmployeeNo As String
        Public Property EmployeeNameC As String
        Public Property PreviligeID As Integer
        Public Property ValidFlag As Integer

        ''' <summary>Reads the employee whose number is strEmployeeNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strEmployeeNo As String) As Boolean
            Return LoadFromDBKey(strEmployeeNo)
        End Function
    End Class
End Namespace
