Namespace Global.Tatium.SysInterface.[Const]
    ''' <summary>Indexes of the login values (SysServer.LG_GetParaStr) by name.</summary>
    Public Enum GSysSharedMemoryVarID
        strCurrentDepartmentNo = 100
        strCurrentUserNo = 101
    End Enum
End Namespace
