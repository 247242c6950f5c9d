Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>Holds the operations a right allows.</summary>
    Public Class SysPrevligeConst
        ''' <summary>Operations on a form or object, a bit each.</summary>
        Public Enum PrvOptConst
            [ReadOnly] = 1
            Modify = 2
        End Enum
    End Class
End Namespace
