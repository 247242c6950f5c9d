Namespace Global.Tatium.AWTruckMain
    ''' <summary>A dispatch car bill (TrkCarBill): its status and when the car actually left.</summary>
    Public Class TrkCarBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' The base object is given the table name and TrkCarBillID as the row's key.
            MyBase.New("TrkCarBill", "TrkCarBillID")
        End Sub

        Public Property TrkCarBillID As Integer
        ''' <summary>
        ''' CarBillStatus holds the integer of a SysConst.TMSCarBillStatus value, as
        ''' SubMakeCarBillStatusChg writes it.
        ''' </summary>
        Public Property CarBillStatus As Integer
        ''' <summary>
        ''' CarActDepartDate is when the car actually left, kept apart from CarPreDepartDate, the
        ''' planned time.
        ''' </summary>
        Public Property CarActDepartDate As Date
        Public Property CarTypeNo As String = ""
        Public Property ReceiptCode As String = ""
        Public Property ReceiptPersonNo As String = ""
        Public Property ReceiptDate As Date
        Public Property ReceiptNote As String = ""
        Public Property CarBillFlowNo As String = ""
        Public Property CarBillType As Integer
        Public Property CarBillOpType As Integer
        Public Property LocLoadNo As String = ""
        Public Property CarBillCode As String = ""
        Public Property CarCode As String = ""
        Public Property TruckCarrierNo As String = ""
        Public Property DriverName1 As String = ""
        Public Property DriverName2 As String = ""
        Public Property DriverMobile As String = ""
        Public Property LoadAddress As String = ""
        Public Property DestAddress As String = ""
        Public Property CarPreDepartDate As Date
        Public Property DepartmentNo As String = ""
        Public Property DistanceStd As Decimal
        Public Property DistanceReal As Decimal
        Public Property MeterStart As Decimal
        Public Property MeterEnd As Decimal
        Public Property OilStd As Decimal
        Public Property OilReal As Decimal
        Public Property CarBillNote As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property LocDestNo As String = ""
        ''' <summary>The car bill's own order (its fees' order, OBLInnerType 800); 0 when it has none.</summary>
        Public Property OrderBillID As Integer
        Public Property CarBillSiteNo As String = ""
        Public Property CarBillInnerType As Integer
        Public Property CarAirSeaType As Integer
        Public Property CarOverFlag As Integer
        Public Property CarOverDate As Date
        Public Property CarOverPersonNo As String = ""
        Public Property CarBillBarCode As String = ""
        Public Property CarBillLinerNo As String = ""
        Public Property CarBillLinerType As Integer
        Public Property TruckContact As String = ""
        Public Property TruckTel As String = ""
        Public Property TruckEmail As String = ""
        Public Property CarBodyCode As String = ""
        Public Property CarSealCode As String = ""
        Public Property DriverNo As String = ""
        Public Property SubDriverNo As String = ""
        Public Property EscortNo As String = ""
        Public Property CarPreOutStkDate As Date
        Public Property GPSLocation As String = ""
        Public Property CarPreArrDate As Date
        ''' <summary>
        ''' CarPreArrDate and CarActArrDate follow the same planned-then-actual pairing as the
        ''' departure dates.
        ''' </summary>
        Public Property CarActArrDate As Date
        Public Property TimeLimitCount As Decimal
        Public Property CarTotalQty As Decimal
        Public Property CarTotalWT As Decimal
        Public Property CarTotalVol As Decimal
        Public Property CarTotalPkg As Decimal
        ''' <summary>
        ''' StowageFlag, StowagePersonNo and StowageDate are what MakeStatusStowage sets, all in one
        ''' update.
        ''' </summary>
        Public Property StowageFlag As Integer
        Public Property StowagePersonNo As String = ""
        Public Property StowageDate As Date
        Public Property UseHourCount As Decimal
        Public Property CostFeeGrpNo As String = ""
        Public Property ReceiptType As Integer
        Public Property CarRoadType As Integer
        ''' <summary>The appointment with the factory (EDIReserve): made (1) or not, when, by whom, its code and how many.</summary>
        Public Property ReserveFlag As Integer
        Public Property ReserveDate As Date
        Public Property ReservePersonNo As String = ""
        Public Property ReserveNote As String = ""
        Public Property ReserveCode As String = ""
        Public Property ReserveNum As Integer

        ''' <summary>The name (MTSite.SiteNameC) of site strSiteNo; "" when there is none.</summary>
        Public Function SubSiteNamec(ByVal strSiteNo As String) As String
            ' A Nothing site number is sent as "", so the query always gets a string parameter; a
            ' missing row and a null name both return "" below, before CStr is reached.
            Dim oRows As DataTable = m_objService.DB_CmdTable("Select SiteNameC From MTSite Where SiteNo=?", If(strSiteNo, ""))
            If oRows.Rows.Count = 0 OrElse IsDBNull(oRows.Rows(0)(0)) Then Return ""
            Return CStr(oRows.Rows(0)(0))
        End Function

        ''' <summary>
        ''' Car bill lTrkCarBillID takes status eStatus as of dtDate, which its trace keeps (TrkTrace,
        ''' CurrCBLStatus); bOrders: the orders it carries take the status too.
        ''' </summary>
        Public Function SubMakeCarBillStatusChg(ByVal lTrkCarBillID As Integer, ByVal eStatus As AWSysBase.SysConst.TMSCarBillStatus, ByVal dtDate As Date, ByVal bOrders As Boolean) As Boolean
            ' ErrorMessage is cleared first, so the caller reads an error only from this call.
            ErrorMessage = ""
            Try
                ' The enum is stored as its integer, the same value that the trace's CurrCBLStatus
                ' and, with bOrders, the orders' StatusOrderBillType receive.
                m_objService.DB_CmdTable("Update TrkCarBill Set CarBillStatus=? Where TrkCarBillID=?", CInt(eStatus), lTrkCarBillID)
                Dim oTrace As New TrkTrace
                oTrace.SetService(m_objService)
                oTrace.TrkCarBillID = lTrkCarBillID
                oTrace.CurrCBLStatus = CInt(eStatus)
                ' ShowDate is the caller's dtDate, when the status took effect, while MakingDate
                ' is when the trace was written.
                oTrace.ShowDate = dtDate
                oTrace.MakingDate = Now
                oTrace.MakingPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
                ' The trace text is the status's display name from the service's constant
                ' conversion followed by dtDate in 24-hour yyyy-MM-dd HH:mm:ss form, so a time of
                ' 2:07:09 pm appears as 14:07:09.
                oTrace.TraceAddress = "运单状态 " & m_objService.CO_ConvertToString(CType(9001906, AWSysBase.SysConst.AllConstants), CInt(eStatus)) & " " & dtDate.ToString("yyyy-MM-dd HH:mm:ss")
                If Not oTrace.SaveToDB() Then
                    ErrorMessage = oTrace.ErrorMessage
                    Return False
                End If
                ' Orders are reached through the transport bills on this car, so an order carried
                ' in two bills is updated once, and a car with no bills changes no order.
                If bOrders Then m_objService.DB_CmdTable("Update SvcOrderBill Set StatusOrderBillType=? Where OrderBillID In (Select OrderBillID From TrkTransBill Where TrkCarBillID=?)", CInt(eStatus), lTrkCarBillID)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>Logs strNote on order lOrderBillID and car bill lTrkCarBillID (SysAccLog, by the login, now).</summary>
        Public Sub MakeG_MakeLogTMSOrderBill(ByVal oService As AWSysBase.SysServer, ByVal strNote As String, ByVal lOrderBillID As Integer, ByVal lTrkCarBillID As Integer)
            ' The log uses the oService passed in, not this object's service, both for its service
            ' and for the person it records.
            Dim oLog As New Tatium.AWSysPrevlige.SysAccLog
            oLog.SetService(oService)
            oLog.OperateDate = Now
            oLog.OperatePersonNo = oService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            oLog.OperateNote = strNote
            oLog.OrderBillID = lOrderBillID
            oLog.TrkCarBillID = lTrkCarBillID
            oLog.SaveToDB()
        End Sub

        ''' <summary>Loads all that is left of stock lTrkStockID (each item's in less out) onto car bill lTrkCarBillID (MakeStowageStockItem); False when nothing is left.</summary>
        Public Function MakeStowageStock(ByVal lTrkCarBillID As Integer, ByVal lTrkStockID As Integer, ByVal strNote As String) As Boolean
            ErrorMessage = ""
            ' Only items still holding stock (in above out) are read, in key order, each with what
            ' remains; in 10 and out 4 gives 6.
            Dim oItems As DataTable = m_objService.DB_CmdTable("Select TrkStockItemID, coalesce(StockItemInQty,0)-coalesce(StockItemOutQty,0) From TrkStockItem Where TrkStockID=? And coalesce(StockItemInQty,0)>coalesce(StockItemOutQty,0) Order By TrkStockItemID", lTrkStockID)
            If oItems.Rows.Count = 0 Then
                ErrorMessage = "库存为空"
                Return False
            End If
            For Each oRow As DataRow In oItems.Rows
                ' Each item goes on with its whole remainder as dQty and -1 for weight and volume,
                ' so MakeStowageStockItem derives those as the matching share of the stock's; the
                ' first failure returns False at once.
                If Not MakeStowageStockItem(lTrkCarBillID, CInt(oRow(0)), strNote, -1, CDec(oRow(1)), -1) Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' Loads dQty of stock item lTrkStockItemID onto car bill lTrkCarBillID: the car carries its
        ''' order in a transport bill (made when missing; TransBillType 10 on a short-haul car, else
        ''' 12) and the cargo as a transport item of dQty, dWT and dVol (a negative weight or volume:
        ''' the stock's share for dQty); the stock takes it out (an out line, StockDtlInOutType 2).
        ''' More than the stock holds, or nothing, is refused (False and ErrorMessage).
        ''' </summary>
        Public Function MakeStowageStockItem(ByVal lTrkCarBillID As Integer, ByVal lTrkStockItemID As Integer, ByVal strNote As String, ByVal dWT As Decimal, ByVal dQty As Decimal, ByVal dVol As Decimal) As Boolean
            ErrorMessage = ""
            Try
                ' CarBillType is read here both to check that the bill exists and to choose the
                ' transport bill type below.
                Dim oCar As DataTable = m_objService.DB_CmdTable("Select CarBillType From TrkCarBill Where TrkCarBillID=?", lTrkCarBillID)
                If oCar.Rows.Count = 0 Then
                    ErrorMessage = "找不到运单Key=" & lTrkCarBillID
                    Return False
                End If
                ' One row carries what the item still holds (quantity, weight and volume, each in
                ' less out), its stock and cargo item, the cargo's order, and that order's
                ' customer number, which comes back as "" when the order or customer row is
                ' missing.
                Dim oItem As DataTable = m_objService.DB_CmdTable("Select i.TrkStockID, i.TrkCargoItemID, coalesce(i.StockItemInQty,0)-coalesce(i.StockItemOutQty,0), coalesce(i.StockItemInWT,0)-coalesce(i.StockItemOutWT,0), coalesce(i.StockItemInVol,0)-coalesce(i.StockItemOutVol,0), c.OrderBillID, coalesce(oc.CustomerNo,'') From TrkStockItem i Inner Join TrkCargoItem c On i.TrkCargoItemID=c.TrkCargoItemID Left Join SvcOrderBill o On c.OrderBillID=o.OrderBillID Left Join SvcOrderCustomer oc On o.OrderCustomerID=oc.OrderCustomerID Where i.TrkStockItemID=?", lTrkStockItemID)
                If oItem.Rows.Count = 0 Then
                    ErrorMessage = "找不到库存Key=" & lTrkStockItemID
                    Return False
                End If
                Dim oRow As DataRow = oItem.Rows(0)
                ' lOrderBillID is the cargo item's order, and the transport bill below is found or
                ' made by it.
                Dim dLeftQty As Decimal = CDec(oRow(2)), lOrderBillID As Integer = CInt(m_objService.SB_MyVal(oRow(5)))
                ' dQty must be above 0 and at most the remainder, so with 6 left, 6 passes while 0
                ' or 6.5 is refused.
                If dQty <= 0 OrElse dQty > dLeftQty Then
                    ErrorMessage = "配载数量超出库存数量" & dLeftQty
                    Return False
                End If
                ' A negative weight takes the same share of the remaining weight as dQty is of the
                ' remaining quantity, rounded to 4 places; with 6 left weighing 120, loading 2
                ' gives 120 × 2 / 6 = 40. The divisor is above 0 here, because dQty passed the
                ' check above.
                If dWT < 0 Then dWT = Math.Round(CDec(oRow(3)) * dQty / dLeftQty, 4)
                If dVol < 0 Then dVol = Math.Round(CDec(oRow(4)) * dQty / dLeftQty, 4)
                ' There is one transport bill per car and order: the oldest existing one is
                ' reused, and otherwise a new one is made.
                Dim oTrans As DataTable = m_objService.DB_CmdTable("Select TrkTransBillID From TrkTransBill Where TrkCarBillID=? And OrderBillID=? Order By TrkTransBillID", lTrkCarBillID, lOrderBillID)
                Dim lTransBillID As Integer
                If oTrans.Rows.Count > 0 Then
                    lTransBillID = CInt(oTrans.Rows(0)(0))
                Else
                    ' A new transport bill takes the car, the order and the order's customer
                    ' number, and is stamped with the login and the current time.
                    Dim oBill As New TrkTransBill
                    oBill.SetService(m_objService)
                    oBill.TrkCarBillID = lTrkCarBillID
                    oBill.OrderBillID = lOrderBillID
                    oBill.CustomerNo = m_objService.SB_MyTrim(oRow(6))
                    ' CarBillType 1 gives TransBillType 10, and any other value gives 12.
                    oBill.TransBillType = If(m_objService.SB_MyVal(oCar.Rows(0)(0)) = 1, 10, 12)
                    oBill.MakingDate = Now
                    oBill.MakingPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
                    If Not oBill.SaveToDB() Then
                        ErrorMessage = oBill.ErrorMessage
                        Return False
                    End If
                    ' The key is read from the saved object, so the new bill's TrkTransBillID is
                    ' the one the item insert uses.
                    lTransBillID = oBill.TrkTransBillID
                End If
                ' The transport item's new key comes back from Returning and links the stock out
                ' line below to this item.
                Dim lTransItemID As Integer = CInt(m_objService.DB_CmdTable("Insert Into TrkTransItem (TrkTransBillID, TrkCargoItemID, TransItemQty, TransItemWT, TransItemVol) Values (?, ?, ?, ?, ?) Returning TrkTransItemID",
                                                                             lTransBillID, CInt(oRow(1)), dQty, dWT, dVol).Rows(0)(0))
                ' The out totals are added to, with nulls counted as 0, so repeated loads of one
                ' item accumulate; out 4 plus 2 makes 6.
                m_objService.DB_CmdTable("Update TrkStockItem Set StockItemOutQty=coalesce(StockItemOutQty,0)+?, StockItemOutWT=coalesce(StockItemOutWT,0)+?, StockItemOutVol=coalesce(StockItemOutVol,0)+? Where TrkStockItemID=?", dQty, dWT, dVol, lTrkStockItemID)
                ' The out line (StockDtlInOutType 2) records the same quantity, weight and volume
                ' as the item update, linked to the stock, the stock item and the transport item,
                ' and dated now.
                m_objService.DB_CmdTable("Insert Into TrkStockDetail (TrkStockID, TrkStockItemID, TrkTransItemID, StockDtlInOutType, StockDtlQty, StockDtlWT, StockDtlVol, StockDtlDate) Values (?, ?, ?, 2, ?, ?, ?, ?)",
                                         CInt(oRow(0)), lTrkStockItemID, lTransItemID, dQty, dWT, dVol, Now)
                ' TrkTransBill.MakeSum runs on that transport bill after each item is added,
                ' whether the bill was found or newly made.
                TrkTransBill.MakeSum(m_objService, lTransBillID)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>Car bill lTrkCarBillID is stowed: StowageFlag 1, by the login, now.</summary>
        Public Function MakeStatusStowage(ByVal lTrkCarBillID As Integer) As Boolean
            ' One update sets the flag, time and person together; a bill that does not exist
            ' updates no row and still returns True.
            ErrorMessage = ""
            Try
                m_objService.DB_CmdTable("Update TrkCarBill Set StowageFlag=1, StowageDate=?, StowagePersonNo=? Where TrkCarBillID=?", Now, m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp), lTrkCarBillID)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' CarType, OpNo, OPDate and OPNote are plain fields that no method here reads or writes.
        ''' </summary>
        Public Property CarType As Integer
        Public Property OpNo As String = ""
        Public Property OPDate As Date
        Public Property OPNote As String = ""

        ''' <summary>Flow-number rule of dispatch car bill numbers (CarBillFlowNo).</summary>
        Public Const FlowNoIndex As Integer = 8703

        ''' <summary>The next dispatch car bill number.</summary>
        Public Function MakeTrkCode() As String
            ' MakeTrkCode only returns the generated string, so storing it in CarBillFlowNo is
            ' left to the caller.
            Return m_objService.FL_GenerateFlowNo(FlowNoIndex)
        End Function
    End Class
End Namespace
