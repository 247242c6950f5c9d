Namespace Global.Fennoza.AWConManage
    ''' <summary>
    ''' A status of a managed container (table ConMStatus, key ConMStatusID): empty or full, good or
    ''' bad, where it is (CurrStatusType 0 in the yard) and what was done (OpStatusType 1 taken out).
    ''' </summary>
    Public Class ConMStatus
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("ConMStatus", "ConMStatusID")
        End Sub

        Public Property ConMStatusID As Integer
        Public Property ConMConID As Integer
        Public Property EmptyFullFlag As Integer
        Public Property GoodBadFlag As Integer
        Public Property ValidFlag As Integer
        Public Property CurrStatusType As Integer
        Public Property OpStatusType As Integer
        Public Property OverRentFlag As Integer
        Public Property OperatePersonNo As String
        Public Property OperateDate As Date
        Public Property OperateTime As String
    End Class
End Namespace
