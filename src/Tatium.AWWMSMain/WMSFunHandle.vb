Namespace Global.Tatium.AWWMSMain
    ''' <summary>
    ''' Takes the handheld requests HandleOperate gets other than the login (which the page does
    ''' itself). No page names such an operation, so each is answered with Result 0.
    ''' </summary>
    Public Class WMSFunHandle
        Protected m_objService As AWSysBase.SysServer

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        Public Function HandlePrcMain(ByVal oRecv As SysPrtTemplet.SysHandle.SysHandleRecv, ByVal oSend As SysPrtTemplet.SysHandle.SysHandleSend) As Boolean
            oSend.Result = False
            oSend.ErrMsg = "Unknown OPType " & oRecv.OPType & "!"
            Return False
        End Function
    End Class
End Namespace
