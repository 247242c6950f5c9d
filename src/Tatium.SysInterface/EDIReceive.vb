Namespace Global.Tatium.SysInterface
    ''' <summary>An EDI call: the method (SysEDIOpMTType.EDIOpMethod), its data and keys, and a note of where it came from.</summary>
    Public Class EDIReceive
        Private m_objService As AWSysBase.SysServer

        Public Property Method As String = ""
        Public Property DataContent As String = ""
        Public Property MainKey As String = ""
        Public Property FlowNo As String = ""
        Public Property Note As String = ""
        ''' <summary>The number of the interface the call goes to, and the client (login) that makes it.</summary>
        Public Property KeyID As Integer
        Public Property ClientNo As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub
    End Class
End Namespace
