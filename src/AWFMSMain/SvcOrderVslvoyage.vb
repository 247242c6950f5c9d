Namespace Global.AWFMSMain
    ''' <summary>The voyage of a house bill (table SvcOrderVslvoyage, key OrderVslvoyageID): sea or air, export or import.</summary>
    Public Class SvcOrderVslvoyage
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderVslvoyage", "OrderVslvoyageID")
        End Sub

        Public Property OrderVslvoyageID As Integer
        Public Property AirSeaType As Integer
        Public Property ImExType As Integer
    End Class
End Namespace
