Namespace Global.Tatium.AWWMSMain
    ''' <summary>Login parameters (SysServer.LG_GetParaInt).</summary>
    Public Enum ParaCodeEnum
        ''' <summary>The object types the right group may use, a bit each (SysPrevilige.ObjTypePrv).</summary>
        PV_WMSMTPackage = 1503
    End Enum
End Namespace
