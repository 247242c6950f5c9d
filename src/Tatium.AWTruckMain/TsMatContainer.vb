Namespace Global.Tatium.AWTruckMain
    ''' <summary>How many of a material a container (work bin) type holds (table TsMatContainer, key TsMatContainerID).</summary>
    Public Class TsMatContainer
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TsMatContainer", "TsMatContainerID")
        End Sub

        Public Property TsMatContainerID As Integer
        Public Property MaterialNo As String = ""
        Public Property ConQty As Decimal
        Public Property ContainerTypeNo As String = ""
        Public Property ValidFlag As Integer
        Public Property ConditionType As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
    End Class
End Namespace
