Namespace Global.Tatium.AWWMSMain
    ''' <summary>An outbound pre-order of a customer's goods from a warehouse (table WMSOutPreMain, key OutPreMainID); its lines are WMSOutPreItem.</summary>
    Public Class WMSOutPreMain
        Inherits AWSysBase.SysBusinessObject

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
        Public Property OutMainID As Integer
    End Class
End Namespace
