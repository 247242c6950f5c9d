Namespace Global.Tatium.AWTruckMain
    ''' <summary>
    ''' A truck order: the order bill (Obj_OrderBill, table SvcOrderBill) with its customer, port,
    ''' quantity, shipper and stock parts. Only the parts the joined pages call are written.
    ''' </summary>
    Public Class TrkOrderBill
        Protected m_objService As AWSysBase.SysServer

        ''' <summary>The order bill row of the truck order.</summary>
        Public Class OrderBillPart
            Inherits AWSysBase.SysBusinessObject

            Public Sub New()
                MyBase.New("SvcOrderBill", "OrderBillID")
            End Sub

            Public Property OrderBillID As Integer
            Public Property OrderBillCode As String = ""
            Public Property StatusOrderBillType As Integer
            Public Property PortOverDate As Date
        End Class

        Public Property Obj_OrderBill As New OrderBillPart
        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
            Obj_OrderBill.SetService(oService)
        End Sub

        ''' <summary>Loads the order bill lKeyID; False (and ErrorMessage) when there is none.</summary>
        Public Function LoadFromDB(ByVal lKeyID As Integer) As Boolean
            Obj_OrderBill.ClearData()
            If Obj_OrderBill.LoadFromDB(lKeyID) Then Return True
            ErrorMessage = Obj_OrderBill.ErrorMessage
            Return False
        End Function

        ''' <summary>Writes the order bill back; False (and ErrorMessage) on failure.</summary>
        Public Function SaveToDB() As Boolean
            If Obj_OrderBill.SaveToDB() Then Return True
            ErrorMessage = Obj_OrderBill.ErrorMessage
            Return False
        End Function

        ''' <summary>Order lOrderBillID leaves for the long haul: status 50 (on the way), never moving a later status back.
        ''' oConn (the caller's open transaction, Nothing for none) is not needed: each move is one statement.</summary>
        Public Function MakeStatusLongDepart(ByVal lOrderBillID As Integer, ByVal oConn As Object) As Boolean
            Return SetStatus(lOrderBillID, 50, "Update SvcOrderBill Set StatusOrderBillType=? Where OrderBillID=? And coalesce(StatusOrderBillType,0)<?")
        End Function

        ''' <summary>Order lOrderBillID is signed for in full: status 200, arrival (PortOverDate) now unless already set.</summary>
        Public Function MakeStatusSendSignAll(ByVal lOrderBillID As Integer, ByVal oConn As Object) As Boolean
            Return SetStatus(lOrderBillID, 200, "Update SvcOrderBill Set StatusOrderBillType=?, PortOverDate=coalesce(PortOverDate, now()) Where OrderBillID=? And coalesce(StatusOrderBillType,0)<?")
        End Function

        Private Function SetStatus(ByVal lOrderBillID As Integer, ByVal lStatus As Integer, ByVal strSql As String) As Boolean
            ErrorMessage = ""
            Try
                m_objService.DB_CmdTable(strSql, lStatus, lOrderBillID, lStatus)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
