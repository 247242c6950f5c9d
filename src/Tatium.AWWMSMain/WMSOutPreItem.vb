Namespace Global.Tatium.AWWMSMain
    ''' <summary>A goods line of an outbound pre-order (table WMSOutPreItem, key OutPreItemID; OutPreMainID is the order).</summary>
    Public Class WMSOutPreItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSOutPreItem", "OutPreItemID")
        End Sub

        Public Property OutPreItemID As Integer
        Public Property OutPreMainID As Integer
        Public Property OutPreItemCargoNo As String = ""
        Public Property OutPreItemMatch1No As String = ""
        Public Property OutPreItemStyleNo As String = ""
        Public Property OutPreItemCodeNo As String = ""
    End Class
End Namespace
