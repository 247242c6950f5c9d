Namespace Global.Tatium.AWWMSMain
    ''' <summary>
    ''' An order to take stock out of the trading stock (JXC): for which customer and buyer from which
    ''' warehouse. Its quantity and amount are the totals of its items (MMSOutPreItem keeps them);
    ''' OutMainID is the outbound record made from it.
    ''' </summary>
    Public Class MMSOutPreMain
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MMSOutPreMain", "OutPreMainID")
        End Sub

        Public Property OutPreMainID As Integer
        Public Property OutPreMainCode As String = ""
        Public Property OutPreMainDate As Date
        Public Property OutPreMainNote As String = ""
        Public Property OutPrePersonNo As String = ""
        Public Property DeparmentNo As String = ""
        Public Property WareHouseNo As String = ""
        Public Property PreBuyerNo As String = ""
        Public Property OutPreMainFlowNo As String = ""
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property PreOutCustomerNo As String = ""
        Public Property CustomerContactor As String = ""
        Public Property CustomerTel As String = ""
        Public Property CustomerFax As String = ""
        Public Property CustomerEmail As String = ""
        Public Property CustomerCode As String = ""
        Public Property OutPreMainQuantity As Decimal
        Public Property OutPreMainAmount As Decimal
        Public Property OrderBillID As Integer
        Public Property OutMainID As Integer
        Public Property PreConfirmFlag As Integer
    End Class
End Namespace
