Namespace Global.AWFMSMain
    ''' <summary>The voyage an order's goods are discharged from (table SvcOrderDisVslvoyage, key OrderDisVslvoyageID).</summary>
    Public Class SvcOrderDisVslvoyage
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderDisVslvoyage", "OrderDisVslvoyageID")
        End Sub

        Public Property OrderDisVslvoyageID As Integer
        Public Property DischargePortName As String = ""
    End Class
End Namespace
