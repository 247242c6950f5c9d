Namespace Global.AWFMSMain
    ''' <summary>The air part of an order (table SvcOrderAir, key OrderAirID): where it goes (To1, To2) and how its freight weight is paid.</summary>
    Public Class SvcOrderAir
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderAir", "OrderAirID")
        End Sub

        Public Property OrderAirID As Integer
        Public Property To1 As String = ""
        Public Property To2 As String = ""
        Public Property FreightPayType As Integer
    End Class
End Namespace
