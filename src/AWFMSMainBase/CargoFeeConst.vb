Namespace Global.AWFMSMainBase
    ''' <summary>Constants of the fee and billing pages.</summary>
    Public Class CargoFeeConst
        ''' <summary>Kinds of billing document numbers (SvcCheckNote.FlowNo: flow-number rule 18000 + kind).</summary>
        Public Enum NewFlowChar
            ChkNote = 1
        End Enum
    End Class
End Namespace
