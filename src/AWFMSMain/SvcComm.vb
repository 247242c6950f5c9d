Namespace Global.AWFMSMain
    ''' <summary>The numbering of freight documents, each by its flow-number rule (SysFlowNo).</summary>
    Public Class SvcComm
        ''' <summary>Flow-number rule of logistics order codes (OMSLSOrder.LSOrderCode).</summary>
        Public Const LSCodeFlowNoIndex As Integer = 8701
        ''' <summary>Flow-number rule of warehouse receipt numbers (WMSInMain.InMainFlowNo).</summary>
        Public Const InMainFlowNoIndex As Integer = 8702

        ''' <summary>The next logistics order code.</summary>
        Public Shared Function MakeLSCode(ByVal oService As AWSysBase.SysServer) As String
            Return oService.FL_GenerateFlowNo(LSCodeFlowNoIndex)
        End Function

        ''' <summary>The next warehouse receipt number.</summary>
        Public Shared Function MakeInMainFlowNo(ByVal oService As AWSysBase.SysServer) As String
            Return oService.FL_GenerateFlowNo(InMainFlowNoIndex)
        End Function
    End Class
End Namespace
