Namespace Global.AWFMSMain
    ''' <summary>A container of a freight order or house bill (table SvcConBill, key ConBillID): its type, numbers
    ''' and seal, and what it holds; the goods packed into it from an order are its details (SvcConDetail).</summary>
    Public Class SvcConBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcConBill", "ConBillID")
        End Sub

        Public Property ConBillID As Integer
        Public Property OrderBillID As Integer
        Public Property HBillID As Integer
        Public Property TruckBillID As Integer
        Public Property ContainerTypeNo As String = ""
        Public Property ConBillStatus As Integer
        Public Property CargoName As String = ""
        Public Property ContainerCode As String = ""
        Public Property SealCode As String = ""
        Public Property TotalQty As Decimal
        Public Property TotalWt As Decimal
        Public Property TotalVol As Decimal
        Public Property NetWT As Decimal
        Public Property ConWt As Decimal
        Public Property Package As Integer
        Public Property SOCFlag As Integer
        Public Property SPRemarks As String = ""
        Public Property TempratureF As String = ""
        Public Property TempratureC As String = ""
        Public Property ConObjNo As String = ""

        ''' <summary>The tare weight of container type strContainerTypeNo (MTContainerType.ConWeight); 0 for an unknown type.</summary>
        Public Function GetConWT(ByVal strContainerTypeNo As String) As Decimal
            Dim oRows As DataTable = m_objService.DB_CmdTable("Select ConWeight From MTContainerType Where ContainerTypeNo=?", If(strContainerTypeNo, ""))
            If oRows.Rows.Count = 0 Then Return 0
            Return CDec(m_objService.SB_MyVal(oRows.Rows(0)(0)))
        End Function

        ''' <summary>What of order lOrderBillID is not yet packed into containers: the order's quantity, weight and
        ''' volume (SvcOrderQuantity) less those of its container details.</summary>
        Public Sub GetTMSTodoPWV(ByVal lOrderBillID As Integer, ByRef dQty As Decimal, ByRef dWt As Decimal, ByRef dVol As Decimal)
            Dim oRows As DataTable = m_objService.DB_CmdTable("Select Coalesce(q.QuantityCount,0) - Coalesce(d.q,0), Coalesce(q.WeightCount,0) - Coalesce(d.w,0), " &
                "Coalesce(q.VolumnCount,0) - Coalesce(d.v,0) From SvcOrderBill b Left Join SvcOrderQuantity q On q.OrderQuantityID=b.OrderQuantityID " &
                "Left Join (Select Sum(ConQty) q, Sum(ConWt) w, Sum(ConVol) v From SvcConDetail Where OrderBillID=?) d On 1=1 Where b.OrderBillID=?", lOrderBillID, lOrderBillID)
            dQty = 0 : dWt = 0 : dVol = 0
            If oRows.Rows.Count = 0 Then Return
            dQty = CDec(m_objService.SB_MyVal(oRows.Rows(0)(0)))
            dWt = CDec(m_objService.SB_MyVal(oRows.Rows(0)(1)))
            dVol = CDec(m_objService.SB_MyVal(oRows.Rows(0)(2)))
        End Sub

        ''' <summary>Packs part of order lOrderBillID into container lConBillID: a detail with its quantity, weight,
        ''' volume, HS code and cargo name; the container's totals become the sums of its details. Refused when the
        ''' container is unknown, the quantity is not above 0 or more than the order has left to pack.</summary>
        Public Function AddTMSDetail(ByVal lConBillID As Integer, ByVal lOrderBillID As Integer, ByVal lDetailType As Integer,
                                     ByVal dQty As Decimal, ByVal dWt As Decimal, ByVal dVol As Decimal,
                                     ByVal strHSCode As String, ByVal strCargoNameC As String) As Boolean
            ErrorMessage = ""
            If Not LoadFromDB(lConBillID) Then Return False
            Dim dTodoQty, dTodoWt, dTodoVol As Decimal
            GetTMSTodoPWV(lOrderBillID, dTodoQty, dTodoWt, dTodoVol)
            If dQty <= 0 OrElse dQty > dTodoQty Then
                ErrorMessage = "装箱件数须大于0且不超过未装件数 (" & dTodoQty & ")"
                Return False
            End If
            m_objService.DB_CmdTable("Insert Into SvcConDetail (ConBillID, OrderBillID, DetailType, ConQty, ConWt, ConVol, HSCode, CargoNameC) Values (?,?,?,?,?,?,?,?)",
                                     lConBillID, lOrderBillID, lDetailType, dQty, dWt, dVol, If(strHSCode, ""), If(strCargoNameC, ""))
            m_objService.DB_CmdTable("Update SvcConBill Set TotalQty=d.q, TotalWt=d.w, TotalVol=d.v From (Select Sum(ConQty) q, Sum(ConWt) w, Sum(ConVol) v " &
                                     "From SvcConDetail Where ConBillID=?) d Where ConBillID=?", lConBillID, lConBillID)
            Return True
        End Function
    End Class
End Namespace
