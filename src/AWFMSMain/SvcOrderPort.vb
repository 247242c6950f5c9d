Namespace Global.AWFMSMain
    ''' <summary>The port part of a freight order or house bill (table SvcOrderPort, key OrderPortID).</summary>
    Public Class SvcOrderPort
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderPort", "OrderPortID")
        End Sub

        Public Property OrderPortID As Integer
        Public Property LoadingPortNo As String
        Public Property DeliveryPortNo As String
        Public Property PortRegionNo As String = ""
        Public Property PreCarriage As String = ""
    End Class
End Namespace
