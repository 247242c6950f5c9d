Namespace Global.Tatium.AWWMSMain
    ''' <summary>A worker of a worker group and the prices of the work (table TsUseWorker, key UseWorkerID).</summary>
    Public Class TsUseWorker
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TsUseWorker", "UseWorkerID")
        End Sub

        Public Property UseWorkerID As Integer
        Public Property WorkerGroupNo As String = ""
        Public Property TsWorkType As Integer
        Public Property UnitPrice As Decimal
        Public Property TsPrice As Decimal
        Public Property BasePrice As Decimal
        Public Property WorkPersonNo As String = ""
        Public Property TsWorkNote As String = ""
        Public Property RoleType As Integer
    End Class
End Namespace
