Namespace Global.AWFMSMain
    ''' <summary>The port part of a freight order or house bill (table SvcOrderPort, key OrderPortID).</summary>
    Public Class SvcOrderPort
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderPort", "OrderPortID")
        End Sub

        Public Property OrderPortID As Integer
        ''' <summary>
        ''' LoadingPortNo and DeliveryPortNo have no initializer and start as Nothing, while every
        ''' String from LoadProvinceNo on starts as an empty string.
        ''' </summary>
        Public Property LoadingPortNo As String
        Public Property DeliveryPortNo As String
        Public Property LoadProvinceNo As String = ""
        Public Property LoadCityNo As String = ""
        Public Property LoadAreaNo As String = ""
        Public Property DestProvinceNo As String = ""
        Public Property DestCityNo As String = ""
        Public Property DestAreaNo As String = ""
        Public Property CargoSource As String = ""
        Public Property Destination As String = ""

        ''' <summary>
        ''' The port names are kept beside the port numbers above. Nothing here fills one from the
        ''' other, so they keep whatever each was set to.
        ''' </summary>
        Public Property LoadingPortName As String = ""
        Public Property DeliveryPortName As String = ""
        Public Property MiddlePortNo As String = ""
        Public Property MiddlePort1No As String = ""
        Public Property MiddlePort2No As String = ""
        Public Property PortRegionNo As String = ""
        Public Property PreCarriage As String = ""
    End Class
End Namespace
