Namespace Global.Tatium.AWTruckMain
    ''' <summary>The appointments of car bills with the suppliers' factories (the appointment pages hand it their service).</summary>
    Public Class EDIReserve
        Protected m_objService As AWSysBase.SysServer

        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>
        ''' Cancels the appointment of car bill lTrkCarBillID: the bill holds none any more (ReserveFlag 0,
        ''' its date, person, note, code and count cleared). False (and ErrorMessage) for a bill that is
        ''' not there or holds no appointment.
        ''' </summary>
        Public Function MakeEDICanReserver(ByVal lTrkCarBillID As Integer) As Boolean
            ErrorMessage = ""
            Try
                Dim oRows As DataTable = m_objService.DB_CmdTable("Select Coalesce(ReserveFlag,0) From TrkCarBill Where TrkCarBillID=?", lTrkCarBillID)
                If oRows.Rows.Count = 0 Then ErrorMessage = "找不到运单Key=" & lTrkCarBillID : Return False
                If CInt(oRows.Rows(0)(0)) <> 1 Then ErrorMessage = "运单未预约" : Return False
                m_objService.DB_CmdTable("Update TrkCarBill Set ReserveFlag=0, ReserveDate=Null, ReservePersonNo='', ReserveNote='', ReserveCode='', ReserveNum=0 Where TrkCarBillID=?", lTrkCarBillID)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
