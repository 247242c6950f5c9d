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
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property OPNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property SectionNo As String = ""
        Public Property OBLInnerType As Integer
        Public Property WholePartType As Integer
        Public Property StatusOrderBillType As Integer
        Public Property LockFeeFlag As Integer
        Public Property DRCode As String = ""
        Public Property SubOrderBillCode As String = ""
        Public Property ClassNo As String = ""
        Public Property MBarCode As String = ""
        Public Property MBLNote As String = ""
        Public Property MBLDeliveryType As Integer
        Public Property ShippingDate As Date
        Public Property CarrierNo As String = ""
        Public Property VessleNo As String = ""
        Public Property VessleCode As String = ""
        Public Property VessleName As String = ""
        Public Property Voyage As String = ""
        Public Property OP1No As String = ""
        Public Property OP2No As String = ""
        Public Property OP3No As String = ""
        Public Property OP4No As String = ""
        Public Property OP5No As String = ""
        Public Property HBillID As Integer
        Public Property OrderCustomerID As Integer
        Public Property OrderShipperID As Integer
        Public Property OrderStockID As Integer
        Public Property OrderPortID As Integer
        Public Property OrderCustomID As Integer
        Public Property OrderAirID As Integer
        Public Property OrderTruckID As Integer
        Public Property OrderSeaID As Integer
        Public Property OrderSubQtyID As Integer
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
