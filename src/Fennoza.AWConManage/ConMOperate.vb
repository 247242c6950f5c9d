Namespace Global.Fennoza.AWConManage
    ''' <summary>
    ''' The operation a managed container waits for (table ConMOperate, key ConOperateID), and how it
    ''' was finished (OverOperate).
    ''' </summary>
    Public Class ConMOperate
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("ConMOperate", "ConOperateID")
        End Sub

        Public Property ConOperateID As Integer
        Public Property ConMConID As Integer
        Public Property OpStatusType As Integer
        Public Property OverFlag As Integer
        Public Property OverType As Integer
        Public Property OverNote As String
        Public Property OverPlace As String
        Public Property OverCarNo As String
        Public Property OverDriver As String
        Public Property OverQty As Integer
        Public Property OverPersonNo As String
        Public Property OverDate As Date

        ''' <summary>
        ''' Finishes (bOver) or reopens operation lConOperateID: how (lOverType, strOverNote), where,
        ''' with which car and driver, how many; by the login, now (bNow) or keeping the first time.
        ''' </summary>
        Public Function OverOperate(ByVal bOver As Boolean, ByVal lConOperateID As Integer, ByVal lOverType As Integer, ByVal strOverNote As String,
                                    ByVal bNow As Boolean, ByVal strOverPlace As String, ByVal strOverCarNo As String, ByVal strOverDriver As String,
                                    ByVal lOverQty As Integer) As Boolean
            If Not LoadFromDB(lConOperateID) Then Return False
            OverFlag = If(bOver, 1, 0)
            OverType = lOverType
            OverNote = strOverNote & ""
            OverPlace = strOverPlace & ""
            OverCarNo = strOverCarNo & ""
            OverDriver = strOverDriver & ""
            OverQty = lOverQty
            OverPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            If bNow OrElse OverDate = Date.MinValue Then OverDate = Now
            Return SaveToDB()
        End Function
    End Class
End Namespace
