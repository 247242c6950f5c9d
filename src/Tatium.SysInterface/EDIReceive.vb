Namespace Global.Tatium.SysInterface
    ''' <summary>An EDI call: the method (SysEDIOpMTType.EDIOpMethod), its data and keys, and a note of where it came from.</summary>
    Public Class EDIReceive
        Private m_objService As AWSysBase.SysServer

        Public Property Method As String = ""
        Public Property DataContent As String = ""
        Public Property MainKey As String = ""
        Public Property FlowNo As String = ""
        Public Property Note As String = ""
        Public Property KeyID As String = ""
        Public Property ClientNo As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub
    End Class
End Namespace
