Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>A system value (table SystemSet), numbered by the SetIndex the code reads it by.</summary>
    Public Class SystemSet
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SystemSet", "SetIndex")
        End Sub

        Public Property SetIndex As Integer
        Public Property SetDescription As String
        Public Property SetValue As String
        Public Property EditFlag As Integer
    End Class
End Namespace
