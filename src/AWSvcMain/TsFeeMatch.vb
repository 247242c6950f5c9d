Namespace Global.AWSvcMain
    ''' <summary>A fee match rule (table TsFeeMatch, key FeeMatchID): its name and type.</summary>
    Public Class TsFeeMatch
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TsFeeMatch", "FeeMatchID")
        End Sub

        Public Property FeeMatchID As Integer
        Public Property FeeMatchNameC As String
        Public Property FeeMatchType As Integer
    End Class
End Namespace
