Namespace Global.AWSvcMain
    ''' <summary>One recipient of a notice (table MsgToPerson, key ToPersonID) and whether he has read it.</summary>
    Public Class OAMsgTo
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MsgToPerson", "ToPersonID")
        End Sub

        Public Property ToPersonID As Integer
        Public Property MessageID As Integer
        Public Property ToPersonNo As String = ""
        ''' <summary>0 unread, 1 read.</summary>
        Public Property ReadFlag As Integer
        Public Property ReadDate As Date
    End Class
End Namespace
