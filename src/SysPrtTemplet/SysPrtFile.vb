Namespace Global.SysPrtTemplet
    ''' <summary>A print template file (table SysPrtFile, key PrtFileID): TempletData is the template, as CBaseTemplet reads it.</summary>
    Public Class SysPrtFile
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SysPrtFile", "PrtFileID")
        End Sub

        Public Property PrtFileID As Integer
        Public Property PrtFileName As String
        Public Property TempletData As String
    End Class
End Namespace
