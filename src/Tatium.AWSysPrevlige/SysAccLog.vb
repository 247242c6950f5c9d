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
        Public Property AccountID As Integer
        Public Property ObjectNo As String
        Public Property AccLogType As Integer
        Public Property OrderBillID As Integer
        Public Property TrkCarBillID As Integer

        ''' <summary>Logs a change of a fee account: the account, its order bill (as ObjectNo) and the note,
        ''' by the logged-in user, now.</summary>
        Public Shared Sub OblAccountLog(ByVal oService As AWSysBase.SysServer, ByVal lAccountID As Integer, ByVal lOrderBillID As Integer, ByVal strNote As String)
            Dim oLog As New SysAccLog
            oLog.SetService(oService)
            oLog.AccountID = lAccountID
            oLog.ObjectNo = CStr(lOrderBillID)
            oLog.OperateDate = Now
            oLog.OperatePersonNo = oService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            oLog.OperateNote = strNote
            oLog.SaveToDB()
        End Sub

    End Class
End Namespace
