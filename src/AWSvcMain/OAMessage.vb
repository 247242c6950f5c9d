Namespace Global.AWSvcMain
    ''' <summary>An internal notice (table MsgMessage, key MessageID); its recipients are rows of MsgToPerson.</summary>
    Public Class OAMessage
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MsgMessage", "MessageID")
        End Sub

        Public Property MessageID As Integer
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property Substract As String = ""
        Public Property Content As String = ""
        Public Property LevelCount As Integer
        Public Property MessageType As Integer
        Public Property MsgNote As String = ""
        Public Property HTMLLink As String = ""
        Public Property ValidFlag As Integer
        Public Property AutoDelFlag As Integer
        ''' <summary>0 draft, 1 sent.</summary>
        Public Property MSGStatus As Integer
        Public Property ValidFromDate As Date
        Public Property ValidToDate As Date
        ''' <summary>The bill the notice is about (the freight order a handheld reply answers).</summary>
        Public Property MainID As Integer
    End Class
End Namespace
