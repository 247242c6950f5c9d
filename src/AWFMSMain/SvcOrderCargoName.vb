Namespace Global.AWFMSMain
    ''' <summary>The cargo description and marks of an order or house bill (table SvcOrderCargoName, key OrderCargoNameID).</summary>
    Public Class SvcOrderCargoName
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderCargoName", "OrderCargoNameID")
        End Sub

        Public Property OrderCargoNameID As Integer
        Public Property CargoName As String = ""
        Public Property Mark As String = ""
    End Class
End Namespace
