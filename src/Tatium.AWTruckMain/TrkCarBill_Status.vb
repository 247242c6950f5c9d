Namespace Global.Tatium.AWTruckMain
    ''' <summary>Status moves of a car bill and of the orders it carries (through TrkTransBill).</summary>
    Public Class TrkCarBill_Status
        Protected m_objService As AWSysBase.SysServer

        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>Sets StatusOrderBillType = lStatus on every order that car bill lTrkCarBillID carries.</summary>
        Public Function UpDateOrderStatus(ByVal lTrkCarBillID As Integer, ByVal lStatus As Integer) As Boolean
            ErrorMessage = ""
            Try
                m_objService.DB_CmdTable("Update SvcOrderBill Set StatusOrderBillType=? Where OrderBillID In (Select OrderBillID From TrkTransBill Where TrkCarBillID=?)", lStatus, lTrkCarBillID)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
