Namespace Global.Tatium.AWTruckMain
    ''' <summary>
    ''' A truck order: the order bill (Obj_OrderBill, table SvcOrderBill) with its customer, shipper,
    ''' port, quantity and stock parts, each a row whose key the order bill holds. Its goods are its
    ''' cargo items (TrkCargoItem); the cars carry them as transport items (TrkTransItem).
    ''' </summary>
    Public Class TrkOrderBill
        Inherits AWFMSMain.SvcCompositeBill

        Public ReadOnly Property Obj_OrderBill As New AWSvcMain.SvcOrderBill
        Public ReadOnly Property Obj_Customer As New AWFMSMainBase.SvcOrderCustomer
        Public ReadOnly Property Obj_Shipper As New AWFMSMain.SvcOrderShipper
        Public ReadOnly Property Obj_Port As New AWFMSMain.SvcOrderPort
        Public ReadOnly Property Obj_Quantity As New AWFMSMainBase.SvcOrderQuantity
        Public ReadOnly Property Obj_Stock As New AWFMSMain.SvcOrderStock

        Public Sub New()
            SetMain(Obj_OrderBill)
            AddPart("OrderCustomerID", Obj_Customer)
            AddPart("OrderShipperID", Obj_Shipper)
            AddPart("OrderPortID", Obj_Port)
            AddPart("OrderQuantityID", Obj_Quantity)
            AddPart("OrderStockID", Obj_Stock)
        End Sub

        ''' <summary>
        ''' Accepts order lKeyID (status Init to Accepted) and leaves it loaded. An order that is
        ''' missing or past Init is refused (False and ErrorMessage).
        ''' </summary>
        Public Function MakeStatusCommit(ByVal lKeyID As Integer) As Boolean
            If Not LoadFromDB(lKeyID) Then Return False
            If Obj_OrderBill.StatusOrderBillType <> AWSysBase.SysConst.StatusOrderBillType.Init Then
                ErrorMessage = "当前状态不为初始，不能修改为受理"
                Return False
            End If
            Obj_OrderBill.StatusOrderBillType = AWSysBase.SysConst.StatusOrderBillType.Accepted
            Return SaveToDB()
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

        ''' <summary>
        ''' Makes the receivable fees of order lOrderBillID from its fee group (CusAgentNo) for dUnitWT
        ''' tons (a negative dUnitWT: the order's own weight) and its pieces and volume, charged to its
        ''' customer unless a rule names another; they replace the order's receivable fees made before
        ''' and not yet confirmed.
        ''' </summary>
        Public Function GenerateOrderBillFee(ByVal lOrderBillID As Integer, ByVal dUnitWT As Decimal) As Boolean
            If Not LoadFromDB(lOrderBillID) Then Return False
            If dUnitWT < 0 Then dUnitWT = Obj_Quantity.WeightCount
            ErrorMessage = MakeOrderFee(m_objService, lOrderBillID, 0, 1, Obj_OrderBill.CusAgentNo, Obj_Quantity.QuantityCount, dUnitWT, Obj_Quantity.VolumnCount, Obj_Customer.CustomerNo)
            Return ErrorMessage.Length = 0
        End Function

        ''' <summary>
        ''' The truck fees (FinFee, account InnerType 100) of order lOrderBillID on car bill
        ''' lTrkCarBillID (0: the order's own), receivable (lCreditDebit 1) or payable (0), from the rules
        ''' of that kind of fee group strFeeGroupNo (TsInputFee): the quantity a rule charges by is its
        ''' unit's (constant type 9000702, as FunMakeFee counts them: 10 dQty pieces, 11 dVol, 12 and 13
        ''' the weight dWT, else 1); a rule applies when the quantity lies in its range (StkFromDayCount to
        ''' StkToDayCount, 0 open); the fee is unit price × quantity, at least MinFee, charged to the
        ''' rule's party or strObjectNo. The fees of that kind made before and not yet confirmed go.
        ''' Returns the error, "" when none.
        ''' </summary>
        Friend Shared Function MakeOrderFee(ByVal oService As AWSysBase.SysServer, ByVal lOrderBillID As Integer, ByVal lTrkCarBillID As Integer, ByVal lCreditDebit As Integer,
                                            ByVal strFeeGroupNo As String, ByVal dQty As Decimal, ByVal dWT As Decimal, ByVal dVol As Decimal, ByVal strObjectNo As String) As String
            If strFeeGroupNo.Trim().Length = 0 Then Return "没有费用模板，订单ID=" & lOrderBillID
            Try
                Dim oRules As DataTable = oService.DB_CmdTable("Select FeeTypeNo, DefObjectNo, CurrencyType, UnitPrice, UnitType, MinFee, coalesce(StkFromDayCount,0), coalesce(StkToDayCount,0), DepartmentNo From TsInputFee Where FeeGroupNo=? And CreditDebitType=? Order By InputFeeID", strFeeGroupNo, lCreditDebit)
                If oRules.Rows.Count = 0 Then Return "费用模板" & strFeeGroupNo & "没有费用"
                For Each oRow As DataRow In oService.DB_CmdTable("Select f.AccountID From SvcOrderFee f Inner Join SvcAccount a On f.AccountID=a.AccountID Where f.OrderBillID=? And coalesce(f.TrkCarBillID,0)=? And a.CreditDebitType=? And a.InnerType=100 And coalesce(a.ConfirmFlag,0)=0", lOrderBillID, lTrkCarBillID, lCreditDebit).Rows
                    oService.DB_CmdTable("Delete From SvcOrderFee Where AccountID=?", CInt(oRow(0)))
                    oService.DB_CmdTable("Delete From SvcAccount Where AccountID=?", CInt(oRow(0)))
                Next
                Dim oFee As New Fennoza.AWFinMain.FinFee
                oFee.SetService(oService)
                For Each oRule As DataRow In oRules.Rows
                    Dim lUnitType As Integer = CInt(oService.SB_MyVal(oRule(4)))
                    Dim dUnit As Decimal
                    Select Case lUnitType
                        Case Fennoza.AWFinMain.FunMakeFee.UnitTypeConst.Pieces : dUnit = dQty
                        Case Fennoza.AWFinMain.FunMakeFee.UnitTypeConst.Volume : dUnit = dVol
                        Case Fennoza.AWFinMain.FunMakeFee.UnitTypeConst.Weight, Fennoza.AWFinMain.FunMakeFee.UnitTypeConst.ChargeWeight : dUnit = dWT
                        Case Else : dUnit = 1
                    End Select
                    Dim dFrom As Double = oService.SB_MyVal(oRule(6)), dTo As Double = oService.SB_MyVal(oRule(7))
                    If dUnit < dFrom OrElse (dTo > 0 AndAlso dUnit > dTo) Then Continue For
                    oFee.ClearData()
                    With oFee.Obj_Acc
                        .OrderBillID = lOrderBillID
                        .FeeTypeNo = oService.SB_MyTrim(oRule(0))
                        .FeeObjectNo = If(oService.SB_MyTrim(oRule(1)).Length > 0, oService.SB_MyTrim(oRule(1)), strObjectNo)
                        .CreditDebitType = lCreditDebit
                        .CurrencyType = CInt(oService.SB_MyVal(oRule(2)))
                        .ExchangeRate = 1
                        .UnitPrice = oService.SB_MyVal(oRule(3))
                        .Unit = dUnit
                        .UnitType = lUnitType
                        .TotalFeeAmount = Math.Max(Math.Round(.UnitPrice * dUnit, 2), oService.SB_MyVal(oRule(5)))
                        .InnerType = 100
                        .DepartmentNo = oService.SB_MyTrim(oRule(8))
                        .MakingDate = Now
                        .MakingPersonNo = oService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
                    End With
                    oFee.Obj_Fee.TrkCarBillID = lTrkCarBillID
                    If Not oFee.SaveToDB() Then Return oFee.ErrorMessage
                Next
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary>
        ''' Totals what the cars signed for order lOrderBillID: each of its cargo items takes the
        ''' signed quantity, weight and volume of its transport items (CargoItemSign*), each of its
        ''' transport bills the signed amounts of its items (TransBillSign*), each car the signed
        ''' weight of its transport bills (CarBillSignWT), and the order's signed quantity part
        ''' (Obj_SubQty, OrderSubQtyID, made when missing) the signed amounts of the whole order.
        ''' </summary>
        Public Function MakeTotal(ByVal lOrderBillID As Integer) As Boolean
            ErrorMessage = ""
            Try
                m_objService.DB_CmdTable("Update TrkCargoItem Set CargoItemSignQty=t.Qty, CargoItemSignWT=t.WT, CargoItemSignVol=t.Vol From (Select TrkCargoItemID, Sum(coalesce(TransItemSignQty,0)) As Qty, Sum(coalesce(TransItemSignWT,0)) As WT, Sum(coalesce(TransItemSignVol,0)) As Vol From TrkTransItem Group By TrkCargoItemID) t Where t.TrkCargoItemID=TrkCargoItem.TrkCargoItemID And TrkCargoItem.OrderBillID=?", lOrderBillID)
                m_objService.DB_CmdTable("Update TrkTransBill Set TransBillSignQty=t.Qty, TransBillSignWT=t.WT, TransBillSignVol=t.Vol From (Select TrkTransBillID, Sum(coalesce(TransItemSignQty,0)) As Qty, Sum(coalesce(TransItemSignWT,0)) As WT, Sum(coalesce(TransItemSignVol,0)) As Vol From TrkTransItem Group By TrkTransBillID) t Where t.TrkTransBillID=TrkTransBill.TrkTransBillID And TrkTransBill.OrderBillID=?", lOrderBillID)
                m_objService.DB_CmdTable("Update TrkCarBill Set CarBillSignWT=(Select Sum(coalesce(TransBillSignWT,0)) From TrkTransBill b Where b.TrkCarBillID=TrkCarBill.TrkCarBillID) Where TrkCarBillID In (Select TrkCarBillID From TrkTransBill Where OrderBillID=?)", lOrderBillID)
                Dim oTotal As DataTable = m_objService.DB_CmdTable("Select coalesce(Sum(CargoItemSignQty),0), coalesce(Sum(CargoItemSignWT),0), coalesce(Sum(CargoItemSignVol),0) From TrkCargoItem Where OrderBillID=?", lOrderBillID)
                Dim oBill As DataTable = m_objService.DB_CmdTable("Select OrderSubQtyID From SvcOrderBill Where OrderBillID=?", lOrderBillID)
                If oBill.Rows.Count = 0 Then
                    ErrorMessage = "找不到订单信息Key=" & lOrderBillID
                    Return False
                End If
                Dim oSubQty As New AWFMSMainBase.SvcOrderQuantity
                oSubQty.SetService(m_objService)
                Dim lSubQtyID As Integer = CInt(m_objService.SB_MyVal(oBill.Rows(0)(0)))
                If lSubQtyID > 0 Then oSubQty.LoadFromDB(lSubQtyID)
                oSubQty.QuantityCount = CDec(oTotal.Rows(0)(0))
                oSubQty.WeightCount = CDec(oTotal.Rows(0)(1))
                oSubQty.VolumnCount = CDec(oTotal.Rows(0)(2))
                If Not oSubQty.SaveToDB() Then
                    ErrorMessage = oSubQty.ErrorMessage
                    Return False
                End If
                m_objService.DB_CmdTable("Update SvcOrderBill Set OrderSubQtyID=? Where OrderBillID=?", oSubQty.OrderQuantityID, lOrderBillID)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
