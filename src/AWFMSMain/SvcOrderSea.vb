Namespace Global.AWFMSMain
    ''' <summary>The sea part of an order (table SvcOrderSea, key OrderSeaID): its containers.</summary>
    Public Class SvcOrderSea
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderSea", "OrderSeaID")
        End Sub

        Public Property OrderSeaID As Integer
        Public Property ContainerCount As Decimal
        Public Property AllContainerChar As String = ""
    End Class
End Namespace
