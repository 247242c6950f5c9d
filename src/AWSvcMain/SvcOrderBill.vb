Namespace Global.AWSvcMain
    ''' <summary>A freight order (table SvcOrderBill, key OrderBillID): sea or air, import or export, its salesman; its quantity is a part of its own (OrderQuantityID).</summary>
    Public Class SvcOrderBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderBill", "OrderBillID")
        End Sub

        Public Property OrderBillID As Integer
        Public Property OrderQuantityID As Integer
        Public Property AirSeaType As Integer
        Public Property ImExType As Integer
        Public Property SalesNo As String
        Public Property OrderBillCode As String
        Public Property SubOrderBillCode As String = ""
        Public Property StatusOrderBillType As Integer
        Public Property ClassNo As String = ""
        Public Property SubDepNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property OPDepNo As String = ""
        Public Property SectionNo As String = ""
        Public Property VANType As Integer
        Public Property OPNo As String = ""
        Public Property SubPayModeType As Integer
        Public Property OperateType As Integer
        Public Property AgentNo As String = ""
        Public Property SingleType As Integer
        Public Property CusAgentNo As String = ""
        Public Property VessleCode As String = ""
        Public Property OP1No As String = ""
        Public Property OP2No As String = ""
        Public Property MBLDeliveryType As Integer
        Public Property ArriveDate As Date
        Public Property TrcATDDate As Date
        Public Property QuotoNo As String = ""
        Public Property ShippingDate As Date
        Public Property PortOverDate As Date
        Public Property MBLNote As String = ""
        Public Property OrderBillNote As String = ""
        Public Property MBarCode As String = ""
        Public Property OrderAgentNo As String = ""
        Public Property WebMBLFlag As Integer
        Public Property WebMBLPersonNo As String = ""
        Public Property WebMBLDate As Date
        Public Property TrcMBadNote As String = ""
        Public Property LockFeeFlag As Integer
        Public Property MBLCloseFlag As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property LatestDate As Date
        Public Property LatestPersonNo As String = ""
        Public Property OBLInnerType As Integer
        Public Property WholePartType As Integer
        Public Property OMSLSOrderID As Integer
        Public Property OrderCustomerID As Integer
        Public Property OrderOperateID As Integer
        Public Property OrderShipperID As Integer
        Public Property OrderPortID As Integer
        Public Property OrderStockID As Integer
        Public Property OrderSubQtyID As Integer

        ''' <summary>The row version: each save raises it (see SaveToDB).</summary>
        Public Property EditTimeStamp As Integer
        Public Property DRCode As String = ""
        Public Property AirCarrierCode As String = ""
        Public Property VessleNo As String = ""
        Public Property VessleName As String = ""
        Public Property WearHouseNo As String = ""
        Public Property CarrierNo As String = ""
        Public Property FCLFlag As Integer
        Public Property MstPayModeType As Integer
        Public Property PreQty As Decimal
        Public Property PreWT As Decimal
        Public Property PreVol As Decimal
        Public Property PreFeeWeightCount As Decimal
        Public Property PreFlag As Integer
        Public Property BookingAgentNo As String = ""
        Public Property CusLinkManNo As String = ""
        Public Property CusAgentTel As String = ""
        Public Property CusAgentQQ As String = ""
        Public Property CusAgentMail As String = ""
        Public Property OPAgentNo As String = ""
        Public Property OPLinkManNo As String = ""
        Public Property OPAgentTel As String = ""
        Public Property OPAgentQQ As String = ""
        Public Property OPAgentMail As String = ""
        Public Property OBLFeeNote As String = ""
        Public Property ATDDate As Date
        Public Property ATADate As Date
        Public Property TurnoffNo As String = ""
        Public Property TransModeType As Integer
        Public Property IOType As Integer
        Public Property AllContainerChar As String = ""

        ''' <summary>Saves the order with its row version (EditTimeStamp) raised by one.</summary>
        Public Overrides Function SaveToDB() As Boolean
            EditTimeStamp += 1
            If MyBase.SaveToDB() Then Return True
            EditTimeStamp -= 1
            Return False
        End Function

        ''' <summary>1 when the forecast quantity, weight and volume agree with the sums of the forecasts of the
        ''' order's house bills, else 0.</summary>
        Public Function ChkPreFlag(ByVal lOrderBillID As Integer, ByVal dPreQty As Decimal, ByVal dPreWT As Decimal, ByVal dPreVol As Decimal) As Integer
            Dim oRows As DataTable = m_objService.DB_CmdTable("Select Coalesce(Sum(PreQty),0), Coalesce(Sum(PreWT),0), Coalesce(Sum(PreVol),0) From SvcHBill Where OrderBillID=?", lOrderBillID)
            Dim oRow As DataRow = oRows.Rows(0)
            Return If(CDec(oRow(0)) = dPreQty AndAlso CDec(oRow(1)) = dPreWT AndAlso CDec(oRow(2)) = dPreVol, 1, 0)
        End Function

        ''' <summary>False (with ErrorMessage) when another order of the same kind (air or sea) than lOrderBillID has
        ''' the master bill number strDRCode; an empty number is never a repeat.</summary>
        Public Function ISRepeat(ByVal lAirSeaType As Integer, ByVal strDRCode As String, ByVal lOrderBillID As Integer) As Boolean
            ErrorMessage = ""
            If Trim(strDRCode & "").Length = 0 Then Return True
            If m_objService.DB_CmdTable("Select OrderBillID From SvcOrderBill Where AirSeaType=? And DRCode=? And OrderBillID<>?", lAirSeaType, Trim(strDRCode), lOrderBillID).Rows.Count = 0 Then Return True
            ErrorMessage = "主单号 " & strDRCode & " 已存在!"
            Return False
        End Function

        ''' <summary>Writes a line of order lOrderBillID's change log (SvcOrderBillLog): what changed, who, when.</summary>
        Public Shared Sub OrderbillLog(ByVal oService As AWSysBase.SysServer, ByVal lOrderBillID As Integer, ByVal strNote As String)
            oService.DB_CmdTable("Insert Into SvcOrderBillLog (OrderBillID, LogNote, LogPersonNo, LogDate) Values (?,?,?,?)",
                                 lOrderBillID, strNote & "", oService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp), Now)
        End Sub
        Public Property Voyage As String = ""
        Public Property OP3No As String = ""
        Public Property OP4No As String = ""
        Public Property OP5No As String = ""
        Public Property HBillID As Integer
        Public Property OrderCustomID As Integer
        Public Property OrderAirID As Integer
        Public Property OrderTruckID As Integer
        Public Property OrderSeaID As Integer
        Public Property OrderProfitID As Integer
        Public Property OrderCargoNameID As Integer
        Public Property OrderDisVslvoyageID As Integer
        ''' <summary>Set on a new order: saving it (SvcCBWholeBill) makes its trucking order (SvcTruckBill).</summary>
        Public Property SysInitTruckBill As Boolean
        Public Property SysInitTruckWithOBLID As Boolean
        ''' <summary>The business head of the order's flow numbers (GetImExHead).</summary>
        Public Property SysFlowAtt As String = ""

        ''' <summary>
        ''' Billing of order lOrderBillID: every fee line of the order (SvcOrderFee) with an amount and
        ''' no account yet becomes an account line (SvcAccount) of the same object, fee type, side,
        ''' currency and amount, and the fee line takes its AccountID. strAttSQL ("And ...") narrows the
        ''' fee lines. False (and ErrorMessage) when a line fails.
        ''' </summary>
        Public Function MakingAccount(ByVal lOrderBillID As Integer, ByVal strAttSQL As String) As Boolean
            ErrorMessage = ""
            Try
                Dim oFees As DataTable = m_objService.DB_CmdTable("Select OrderFeeID From SvcOrderFee Where OrderBillID=? And coalesce(AccountID,0)=0 And FeeAmount<>0 " & strAttSQL & " Order By OrderFeeID", lOrderBillID)
                For Each oRow As DataRow In oFees.Rows
                    Dim oAcc As DataTable = m_objService.DB_CmdTable("Insert Into SvcAccount (OrderBillID, HBillID, FeeObjectNo, FeeTypeNo, AccountType, CreditDebitType, CurrencyType, " &
                        "ExchangeRate, Unit, UnitPrice, TotalFeeAmount, OverFeeAmount, TaxRateType, TaxAmount, DepartmentNo, MakingDate, MakingPersonNo) " &
                        "Select OrderBillID, HBillID, FeeObjectNo, FeeTypeNo, AccountType, CreditDebitType, CurrencyType, ExchangeRate, Unit, UnitPrice, FeeAmount, 0, " &
                        "TaxRateType, TaxAmount, DepartmentNo, MakingDate, MakingPersonNo From SvcOrderFee Where OrderFeeID=? Returning AccountID", oRow(0))
                    m_objService.DB_CmdTable("Update SvcOrderFee Set AccountID=? Where OrderFeeID=?", oAcc.Rows(0)(0), oRow(0))
                Next
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
