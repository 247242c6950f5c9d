Namespace Global.Tatium.AWWMSMain
    ''' <summary>An outbound pre-order of a customer's goods from a warehouse (table WMSOutPreMain, key OutPreMainID); its lines are WMSOutPreItem.</summary>
    Public Class WMSOutPreMain
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The constructor passes the table and key to SysBusinessObject. String fields start
        ''' empty, numbers at 0 and dates at Date.MinValue.
        ''' </summary>
        Public Sub New()
            MyBase.New("WMSOutPreMain", "OutPreMainID")
        End Sub

        Public Property OutPreMainID As Integer
        Public Property OutPreMainFlowNo As String = ""
        Public Property PreOutCustomerNo As String = ""
        Public Property CustomerCode As String = ""
        Public Property OutPreBarCode As String = ""
        Public Property WareHouseNo As String = ""
        Public Property OrderBillID As Integer
        ''' <summary>
        ''' OutMainID is 0 until the caller records the WMSOutMain issue made from this pre-order;
        ''' nothing in this class sets it.
        ''' </summary>
        Public Property OutMainID As Integer
        Public Property OutPreMainCode As String = ""
        Public Property OutPreMainOrder As String = ""
        ''' <summary>
        ''' The date and time are held apart, with the time kept as text.
        ''' </summary>
        Public Property OutPreMainDate As Date
        Public Property OutPreMainTime As String = ""
        Public Property OutPreMainType As Integer
        Public Property OutPreMainStatus As Integer
        Public Property OutPreMainNote As String = ""
        Public Property OutPrePersonNo As String = ""
        Public Property PreBuyerNo As String = ""
        Public Property PreBuyerName As String = ""
        Public Property OutPreContractCode As String = ""
        Public Property PreSendAddr As String = ""
        Public Property OrderOutDate As Date
        ''' <summary>
        ''' These totals are not summed from the WMSOutPreItem lines here. CheckTotal works on a
        ''' single line, so the caller must keep the totals in step.
        ''' </summary>
        Public Property OutPreMainQuantity As Decimal
        Public Property OutPreMainPkgQty As Decimal
        Public Property OutPreMainWT As Decimal
        Public Property OutPreMainVol As Decimal
        Public Property OutPreMainFeeWT As Decimal
        ''' <summary>
        ''' The pallet count is an Integer, while the other totals are Decimal.
        ''' </summary>
        Public Property OutPreMainPalletCount As Integer
        Public Property OutPreMainCarType As Integer
        Public Property OutPreMainCarNum As String = ""
        ''' <summary>
        ''' The driver fields are spelled Driver here but Drive on WMSOutMain, so a name-based copy
        ''' to the issue misses them.
        ''' </summary>
        Public Property OutPreMainDriverName As String = ""
        Public Property OutPreMainDriverTel As String = ""
        Public Property OutFeePayType As Integer
        Public Property OutFeeGrpNo As String = ""
        ''' <summary>
        ''' The Pre commit and confirm flags each pair with a date and person that the caller must
        ''' fill. No order between them is enforced here.
        ''' </summary>
        Public Property PreCommitFlag As Integer
        Public Property PreCommitDate As Date
        Public Property PreCommitPersonNo As String = ""
        Public Property PreConfirmFlag As Integer
        Public Property PreConfirmDate As Date
        Public Property PreConfirmPersonNo As String = ""
        ''' <summary>
        ''' Picking uses PickingPerson, not a PersonNo field like the other steps.
        ''' </summary>
        Public Property PickingFlag As Integer
        Public Property PickingDate As Date
        Public Property PickingPerson As String = ""
        ''' <summary>
        ''' SelectBillStatus is a bare Integer with no checks in this class.
        ''' </summary>
        Public Property SelectBillStatus As Integer
        Public Property CustomerContactor As String = ""
        Public Property CustomerTel As String = ""
        Public Property CustomerFax As String = ""
        Public Property CustomerEmail As String = ""
        Public Property VenderContactor As String = ""
        Public Property VenderContactorName As String = ""
        Public Property VenderTel As String = ""
        Public Property VenderFax As String = ""
        Public Property VenderEmail As String = ""
        Public Property BuyAgentNo As String = ""
        Public Property BuyAgentName As String = ""
        Public Property BuyAgentContactor As String = ""
        Public Property BuyAgentContactorName As String = ""
        Public Property BuyAgentTel As String = ""
        Public Property BuyAgentFax As String = ""
        Public Property BuyAgentEmail As String = ""
        Public Property TruckCompanyName As String = ""
        Public Property TransportCode As String = ""
        Public Property InvoiceCode As String = ""
        Public Property DepartmentNo As String = ""
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        ''' <summary>
        ''' WMSInnerType and OrderBillID have the same names on WMSOutMain, so these two copy across
        ''' directly.
        ''' </summary>
        Public Property WMSInnerType As Integer

    End Class
End Namespace
