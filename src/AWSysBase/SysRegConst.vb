Namespace Global.AWSysBase.SysReg
    ''' <summary>Login parameters by group (SysServer.LG_GetParaStr).</summary>
    Public Class SysParaConstants
        Public Enum RegPara
            PERSON = 101
        End Enum
    End Class

    ''' <summary>Captions by group (SysCaption.CaptionIndex).</summary>
    Public Class SysFieldConst
        Public Enum RegField
            FIELD_REG_SAVE = 7004008
            FIELD_REG_SAVEREP = 7004009
        End Enum
    End Class
End Namespace
