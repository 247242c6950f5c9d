Namespace Global.Tatium.SysInterface
    ''' <summary>Status values the pages set on a record; a flag (0/1) set to Audited marks the record as done and checked.</summary>
    Public Class StatusEnum
        Public Enum CommitStatus
            Audited = 1
        End Enum
    End Class
End Namespace
