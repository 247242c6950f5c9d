Namespace Global.Tatium.AWWMSMain
    ''' <summary>A storage location of a warehouse (table MTLocation, key LocationNo; FatherNo is the warehouse).</summary>
    Public Class MTLocation
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTLocation", "LocationNo")
        End Sub
    End Class
End Namespace
