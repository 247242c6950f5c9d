Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>Holds the right kinds pages check (Imports ...SysPrevligeClass).</summary>
    Public Class SysPrevligeClass
        ''' <summary>A right a page checks; as a form or object index, 0 is one that every login holds.</summary>
        Public Enum SysEmPrvConstType
            E_PREVLIGE_READ = 0
        End Enum
    End Class
End Namespace
