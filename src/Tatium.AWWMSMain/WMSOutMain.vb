Namespace Global.Tatium.AWWMSMain
    ''' <summary>
    ''' A warehouse issue (table WMSOutMain, key OutMainID): a customer's goods leaving a warehouse,
    ''' reviewed (CommitFlag) and confirmed (ConfirmFlag); its lines are WMSOutItem, and the
    ''' pre-issue it was made from (WMSOutPreMain) holds its OutMainID.
    ''' </summary>
    Public Class WMSOutMain
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The constructor hands the table and key to SysBusinessObject. Every String field starts
        ''' empty, numeric ones start at 0 and dates start at Date.MinValue.
        ''' </summary>
        Public Sub New()
            MyBase.New("WMSOutMain", "OutMainID")
        End Sub

        ''' <summary>
        ''' WMSOPOutSale also carries an OutMainID, holding this value to refer to the issue.
        ''' </summary>
        Public Property OutMainID As Integer
        Public Property OutMainFlowNo As String = ""
        Public Property OutMainCode As String = ""
        Public Property OutMainOrder As String = ""
        Public Property OutBarCode As String = ""
        ''' <summary>
        ''' The date and time are kept apart, with the time held as text in OutMainTime.
        ''' </summary>
        Public Property OutMainDate As Date
        Public Property OutMainTime As String = ""
        Public Property OutMainType As Integer
        Public Property OutMainStatus As Integer
        Public Property OutMainNote As String = ""
        Public Property OutPersonNo As String = ""
        Public Property OutCustomerNo As String = ""
        Public Property BuyerNo As String = ""
        Public Property BuyerName As String = ""
        Public Property OutContractCode As String = ""
        Public Property SendAddr As String = ""
        ''' <summary>
        ''' The quantity is OutMainQuantity here but OutPreMainQuantity on the pre-issue and
        ''' InMainQty on the receipt, so copying by name misses it.
        ''' </summary>
        Public Property OutMainQuantity As Decimal
        Public Property OutMainPkgQty As Decimal
        Public Property OutMainWT As Decimal
        Public Property OutMainVol As Decimal
        Public Property OutMainFeeWT As Decimal
        ''' <summary>
        ''' Pallets are counted as an Integer while the other totals are Decimal.
        ''' </summary>
        Public Property OutMainPalletCount As Integer
        Public Property OutMainCarType As Integer
        Public Property OutMainCarNum As String = ""
        ''' <summary>
        ''' The driver fields use Drive, as on WMSInPreMain, while WMSOutPreMain uses Driver, so
        ''' values from the pre-issue must be mapped by hand.
        ''' </summary>
        Public Property OutMainDriveName As String = ""
        Public Property OutMainDriveTel As String = ""
        Public Property OutFeePayType As Integer
        Public Property OutFeeGrpNo As String = ""
        ''' <summary>
        ''' The commit and confirm flags each carry their own date and person fields. The class does
        ''' not fill them when a flag changes, and it does not require commit before confirm.
        ''' </summary>
        Public Property CommitFlag As Integer
        Public Property CommitDate As Date
        Public Property CommitPersonNo As String = ""
        Public Property ConfirmFlag As Integer
        Public Property ConfirmDate As Date
        Public Property ConfirmPersonNo As String = ""
        Public Property CustomerCode As String = ""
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
        Public Property WMSInnerType As Integer
        ''' <summary>
        ''' OrderBillID and WMSInnerType match fields of the same name on WMSInMain and
        ''' WMSOutPreMain.
        ''' </summary>
        Public Property OrderBillID As Integer
        Public Property WareHouseNo As String = ""
    End Class
End Namespace
