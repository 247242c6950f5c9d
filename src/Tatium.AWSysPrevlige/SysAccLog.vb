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

        ''' <summary>Empties the object for a new line; bKeepKey keeps AccLogID.</summary>
        Public Sub ClearData(ByVal bKeepKey As Boolean)
            If Not bKeepKey Then AccLogID = 0
            OperateDate = Date.MinValue : OperatePersonNo = "" : OperateNote = "" : CRMAgreementNo = ""
            ErrorMessage = ""
            ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew
        End Sub
    End Class
End Namespace
