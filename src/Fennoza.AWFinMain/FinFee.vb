Namespace Global.Fennoza.AWFinMain
    ''' <summary>The fee of a freight or truck order as finance sees it: its account line (Obj_Acc, table
    ''' SvcAccount), loaded by the account's key.</summary>
    Public Class FinFee
        Private m_objService As AWSysBase.SysServer

        Public ReadOnly Property Obj_Acc As New AWFMSMainBase.SvcAccount
        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
            Obj_Acc.SetService(oService)
        End Sub

        Public Function LoadFromDB(ByVal lAccountID As Long) As Boolean
            ErrorMessage = ""
            If Obj_Acc.LoadFromDB(lAccountID) Then Return True
            ErrorMessage = Obj_Acc.ErrorMessage
            Return False
        End Function
    End Class
End Namespace
