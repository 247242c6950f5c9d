Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>One schedule line of a system task (table SysTaskDetail).</summary>
    Public Class SysTaskDetail
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The base object is given the table name and the column TaskDetailID as the row's key.
        ''' </summary>
        Public Sub New()
            MyBase.New("SysTaskDetail", "TaskDetailID")
        End Sub

        Public Property TaskDetailID As Integer
        Public Property TaskID As Integer
        Public Property PeroidType As Integer
        Public Property DailyType As Integer
        Public Property DailyTime As String
        Public Property TimeUnitType As Integer
        Public Property Interval As Integer
        Public Property PlugInName As String
        ''' <summary>
        ''' LastRunDate and NextRunDate are plain Date values, so an unset one holds Date's default
        ''' value rather than a database null.
        ''' </summary>
        Public Property LastRunDate As Date
        Public Property NextRunDate As Date
        Public Property ResultFlag As Integer
        Public Property ValidFlag As Integer
        Public Property ErrorNote As String
    End Class
End Namespace
