Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>One EDI operation done: its type, the data sent and what the partner answered.</summary>
    Public Class SysEDIOpHis
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SysEDIOpHis", "EDIOpHisID")
        End Sub

        Public Property EDIOpHisID As Integer
        Public Property EDIOpTypeIdx As Integer
        Public Property HisData As String = ""
        Public Property ResultData As String = ""
        Public Property ExecDate As Date
    End Class
End Namespace
