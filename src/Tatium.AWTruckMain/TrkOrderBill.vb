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
    End Class
End Namespace
