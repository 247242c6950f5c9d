Namespace Global.AWSysBase
    ''' <summary>Named numbers of the login parameters (SysServer.LG_GetParaStr).</summary>
    Public Class LgcConst
        Public Enum SysParaConst
            Sys_EmployeeNO = 101
        End Enum
    End Class
End Namespace
