Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>A line of the operation log (table SysAccLog, key AccLogID): who changed what, when.</summary>
    Public Class SysAccLog
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SysAccLog", "AccLogID")
        End Sub

        Public Property AccLogID As Integer
        Public Property OperateDate As Date
        Public Property OperatePersonNo As String
        Public Property OperateNote As String
        Public Property CRMAgreementNo As String

    End Class
End Namespace
