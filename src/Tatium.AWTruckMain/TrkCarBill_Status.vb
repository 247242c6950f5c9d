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

        ''' <summary>Shares the payables of car bill lTrkCarBillID out to the orders it carries, by their weight on it (TrkTransItem.MakeCarBillFee, payables).</summary>
        Public Function ShareCarBillFee(ByVal lTrkCarBillID As Integer) As Boolean
            Dim oItem As New TrkTransItem
            oItem.SetService(m_objService)
            If oItem.MakeCarBillFee(lTrkCarBillID, 0) Then Return True
            ErrorMessage = oItem.ErrorMessage
            Return False
        End Function

        ''' <summary>Sets order lOrderBillID to status lStatus.</summary>
        Public Function SubMakeOrderBillStatus(ByVal lOrderBillID As Integer, ByVal lStatus As Integer) As Boolean
            ErrorMessage = ""
            Try
                m_objService.DB_CmdTable("Update SvcOrderBill Set StatusOrderBillType=? Where OrderBillID=?", lStatus, lOrderBillID)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Tells the operators (OPNo) of the orders car bill lTrkCarBillID carries what happened to
        ''' it, as a sent notice (MsgMessage, MainID the car bill) to each: lType 0 made, 1 loaded,
        ''' 2 left, 3 arrived or done, 4 signed for; strDate when.
        ''' </summary>
        Public Function PushCarBillnotification(ByVal lTrkCarBillID As Integer, ByVal lType As Integer, ByVal strDate As String) As Boolean
            ErrorMessage = ""
            Dim aWhat() As String = {"已生成", "已装车", "已发车", "已到达", "已签收"}
            Try
                Dim oBill As DataTable = m_objService.DB_CmdTable("Select CarBillFlowNo, CarCode From TrkCarBill Where TrkCarBillID=?", lTrkCarBillID)
                If oBill.Rows.Count = 0 Then
                    ErrorMessage = "找不到运单Key=" & lTrkCarBillID
                    Return False
                End If
                Dim oMsg As New AWSvcMain.OAMessage
                oMsg.SetService(m_objService)
                oMsg.MakingPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
                oMsg.MakingDate = Now
                oMsg.Substract = "运单" & m_objService.SB_MyTrim(oBill.Rows(0)(0)) & If(lType >= 0 AndAlso lType < aWhat.Length, aWhat(lType), "状态变更")
                oMsg.Content = oMsg.Substract & " " & m_objService.SB_MyTrim(oBill.Rows(0)(1)) & " " & strDate
                oMsg.MainID = lTrkCarBillID
                oMsg.ValidFlag = 1
                oMsg.MSGStatus = 1
                oMsg.ValidFromDate = Now
                oMsg.ValidToDate = Now.AddDays(7)
                If Not oMsg.SaveToDB() Then
                    ErrorMessage = oMsg.ErrorMessage
                    Return False
                End If
                For Each oRow As DataRow In m_objService.DB_CmdTable("Select Distinct SvcOrderBill.OPNo From TrkTransBill Inner Join SvcOrderBill On TrkTransBill.OrderBillID=SvcOrderBill.OrderBillID Where TrkTransBill.TrkCarBillID=? And coalesce(SvcOrderBill.OPNo,'')<>''", lTrkCarBillID).Rows
                    Dim oTo As New AWSvcMain.OAMsgTo
                    oTo.SetService(m_objService)
                    oTo.MessageID = oMsg.MessageID
                    oTo.ToPersonNo = m_objService.SB_MyTrim(oRow(0))
                    oTo.SaveToDB()
                Next
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
