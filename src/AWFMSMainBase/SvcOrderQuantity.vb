Namespace Global.AWFMSMainBase
    ''' <summary>The quantity part of a freight order (table SvcOrderQuantity, key OrderQuantityID): the goods and how much of them.</summary>
    Public Class SvcOrderQuantity
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderQuantity", "OrderQuantityID")
        End Sub

        Public Property OrderQuantityID As Integer
        Public Property CargoType As Integer
        Public Property QuantityCount As Decimal
        Public Property WeightCount As Decimal
        Public Property VolumnCount As Decimal
        Public Property NewWtCount As Decimal

        Public Property PackageNo As String = ""
        Public Property Package As String = ""
        Public Property FeeWeightCount As Decimal
        Public Property CargoNameC As String = ""
    End Class
End Namespace
