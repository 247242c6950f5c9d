Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>A right group (role): here the object types its holders may see.</summary>
    Public Class SysPrevilige
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SysPrevilige", "PreviligeID")
        End Sub

        Public Property PreviligeID As Integer
        Public Property ObjTypePrv As Integer
    End Class
End Namespace
