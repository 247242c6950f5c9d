Namespace Global.Tatium.AWWMSMain
    ''' <summary>
    ''' An inbound pre-receipt (table WMSInPreMain, key InPreMainID): the goods a customer announces
    ''' for a warehouse, made from an order (OrderBillID); InMainID is the receipt that took them in.
    ''' Its lines are WMSInPreItem.
    ''' </summary>
    Public Class WMSInPreMain
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The constructor sets the object up for its table and key. All String fields start as
        ''' empty text, and Integers and Decimals start at 0.
        ''' </summary>
        Public Sub New()
            MyBase.New("WMSInPreMain", "InPreMainID")
        End Sub

        Public Property InPreMainID As Integer
        Public Property OrderBillID As Integer
        ''' <summary>
        ''' This is a plain Integer left at 0 until the caller records the WMSInMain receipt here;
        ''' nothing in this class fills it.
        ''' </summary>
        Public Property InMainID As Integer
        Public Property InPreMainCode As String = ""
        Public Property InPreMainFlowNo As String = ""
        Public Property InPreMainNote As String = ""
        Public Property InPreMainType As Integer
        ''' <summary>
        ''' MakingDate and OrderInDate are Date values that read Date.MinValue when never set, not
        ''' Nothing.
        ''' </summary>
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property WareHouseNo As String = ""
        ''' <summary>
        ''' The vendor, customer and buying agent each have a number plus contact, phone, fax and
        ''' e-mail fields. This is the same set WMSInMain and WMSOutMain carry, so values can be
        ''' copied field by field.
        ''' </summary>
        Public Property PreVenderNo As String = ""
        Public Property PreVenderName As String = ""
        Public Property VenderContactor As String = ""
        Public Property VenderContactorName As String = ""
        Public Property VenderTel As String = ""
        Public Property VenderFax As String = ""
        Public Property VenderEmail As String = ""
        Public Property InPreCustomerNo As String = ""
        Public Property CustomerCode As String = ""
        Public Property CustomerContactor As String = ""
        Public Property CustomerTel As String = ""
        Public Property CustomerFax As String = ""
        Public Property CustomerEmail As String = ""
        Public Property InPreContractCode As String = ""
        Public Property OrderInDate As Date
        Public Property BuyAgentNo As String = ""
        Public Property BuyAgentName As String = ""
        Public Property BuyAgentContactor As String = ""
        Public Property BuyAgentContactorName As String = ""
        Public Property BuyAgentTel As String = ""
        Public Property BuyAgentFax As String = ""
        Public Property BuyAgentEmail As String = ""
        Public Property TruckCompanyName As String = ""
        Public Property TransportCode As String = ""
        Public Property InPreMainOrder As String = ""
        Public Property InPreBarCode As String = ""
        Public Property InvoiceCode As String = ""
        ''' <summary>
        ''' The driver name and phone are spelled Drive here but Driver on WMSInMain
        ''' (InMainDriverName), so matching fields by name misses them.
        ''' </summary>
        Public Property InPreMainDriveName As String = ""
        Public Property InPreMainDriveTel As String = ""
        Public Property InPreMainCarNum As String = ""
        Public Property InPreMainCarType As Integer
        ''' <summary>
        ''' This is a Decimal fee weight, followed by the fee group, cost group and pay type.
        ''' WMSInMain keeps the same three under the same names.
        ''' </summary>
        Public Property InPreMainFeeWT As Decimal
        Public Property InFeeGrpNo As String = ""
        Public Property InCostGrpNo As String = ""
        Public Property InFeePayType As Integer
    End Class
End Namespace
