Namespace Global.AWFMSMain
    ''' <summary>
    ''' Goods of an order packed into a container (table SvcConDetail, key ConDetailID); the
    ''' container's (SvcConBill) totals are the sums of its details.
    ''' </summary>
    Public Class SvcConDetail
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcConDetail", "ConDetailID")
        End Sub

        Public Property ConDetailID As Integer
        Public Property ConBillID As Integer
        Public Property OrderBillID As Integer
        Public Property ConVanID As Integer
        Public Property ConQty As Decimal
        Public Property ConWt As Decimal
        Public Property ConVol As Decimal

        ''' <summary>Takes detail lConDetailID out of its container, whose totals follow.</summary>
        Public Function Delete(ByVal lConDetailID As Integer) As Boolean
            If Not LoadFromDB(lConDetailID) OrElse Not DeleteFromDB() Then Return False
            Dim oConBill As New SvcConBill
            oConBill.SetService(m_objService)
            oConBill.MakeTotals(ConBillID)
            Return True
        End Function
    End Class
End Namespace
