Namespace Global.Tatium.AWTruckMain
    ''' <summary>The appointments of car bills with the suppliers' factories (the appointment pages hand it their service).</summary>
    Public Class EDIReserve
        Protected m_objService As AWSysBase.SysServer

        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub
    End Class
End Namespace
