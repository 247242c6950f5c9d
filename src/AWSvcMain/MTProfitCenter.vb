Namespace Global.AWSvcMain
    ''' <summary>A profit centre of a department (table MTProfitCenter, key ProfitCenterNo).</summary>
    Public Class MTProfitCenter
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Table MTProfitCenter, key column ProfitCenterNo, read by the string LoadFromDB
            ' overload below.
            MyBase.New("MTProfitCenter", "ProfitCenterNo")
        End Sub

        ''' <summary>
        ''' Unlike MTPallet, these properties have no initial values: code reading a string property
        ''' before a load gets Nothing, not "".
        ''' </summary>
        Public Property ProfitCenterNo As String
        Public Property ProfitCenterNameC As String
        Public Property ProfitCenterNameE As String
        Public Property RemberCode As String
        Public Property StandarCode As String
        Public Property DepartmentNo As String
        Public Property Note As String
        Public Property ValidFlag As Integer
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date

        ''' <summary>Reads the profit centre whose number is strProfitCenterNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strProfitCenterNo As String) As Boolean
            ' Passes strProfitCenterNo unchanged to LoadFromDBKey and returns its Boolean.
            Return LoadFromDBKey(strProfitCenterNo)
        End Function
    End Class
End Namespace
