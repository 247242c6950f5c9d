Namespace Global.Tatium.AWWMSMain
    ''' <summary>A group of warehouse workers by kind of work (table MTWorkerGroup, key WorkerGroupNo).</summary>
    Public Class MTWorkerGroup
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' The key is the text group number, not a generated integer.
            MyBase.New("MTWorkerGroup", "WorkerGroupNo")
        End Sub

        ''' <summary>
        ''' Strings start empty, so a new group's number is an empty string until one is set.
        ''' </summary>
        Public Property WorkerGroupNo As String = ""
        Public Property WorkerGroupNameC As String = ""
        Public Property WorkerGroupNameE As String = ""
        Public Property RemberCode As String = ""
        Public Property ValidFlag As Integer
        Public Property DeleteFlag As Integer
        Public Property Note As String = ""
        Public Property SubLevel As Integer
        ''' <summary>
        ''' FatherNo and SubLevel are plain stored values; nothing in this class checks or builds
        ''' any parent link.
        ''' </summary>
        Public Property FatherNo As String = ""
        Public Property StandarCode As String = ""
        Public Property DepartmentNo As String = ""
        Public Property SectionNo As String = ""
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property ClassNo As String = ""

        ''' <summary>Reads the worker group whose number is strWorkerGroupNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strWorkerGroupNo As String) As Boolean
            ' The overload lets a group be read by its text number through LoadFromDBKey.
            Return LoadFromDBKey(strWorkerGroupNo)
        End Function
    End Class
End Namespace
