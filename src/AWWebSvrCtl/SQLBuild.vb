Namespace Global.AWWebSvrCtl
    ''' <summary>Builds the conditions of list SQL; its levels say whose rows a list shows by default.</summary>
    Public Class SQLBuild
        Public Enum EnuSQLDefaultSecurityLevel
            None = 0
            User = 1
            UserGroup = 2
            User_UserGroup = 3
        End Enum
    End Class
End Namespace
