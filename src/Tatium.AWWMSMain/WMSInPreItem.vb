Namespace Global.Tatium.AWWMSMain
    ''' <summary>A line of an inbound pre-receipt (WMSInPreMain): table WMSInPreItem, key InPreItemID.</summary>
    Public Class WMSInPreItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSInPreItem", "InPreItemID")
        End Sub

        Public Property InPreItemID As Integer
        Public Property InPreMainID As Integer
    End Class
End Namespace
