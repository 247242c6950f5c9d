Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>An employee, who is also a user of the system (table MTEmployee, key EmployeeNo).</summary>
    Public Class MTEmployee
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>Login parameters (SysServer.LG_GetParaStr) as the fee pages name them.</summary>
        Public Enum EnmPara
            ptDepartmentNo = 100
            ptUserID = 101
        End Enum

        Public Sub New()
            MyBase.New("MTEmployee", "EmployeeNo")
        End Sub

        Public Property EmployeeNo As String
        Public Property EmployeeNameC As String
        Public Property PreviligeID As Integer
        Public Property ValidFlag As Integer
        Public Property EmployeeNameE As String
        Public Property RemberCode As String
        Public Property StandarCode As String
        Public Property DepartmentNo As String
        Public Property ClassNo As String
        Public Property MTCustomerNo As String
        Public Property Mobile As String
        Public Property Tel As String
        Public Property EMail As String
        Public Property IDCode As String
        Public Property EmployeeType As Integer
        Public Property UserType As Integer
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date

        ''' <summary>Reads the employee whose number is strEmployeeNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strEmployeeNo As String) As Boolean
            Return LoadFromDBKey(strEmployeeNo)
        End Function
    End Class
End Namespace
