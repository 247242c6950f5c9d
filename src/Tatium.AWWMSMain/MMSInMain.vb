Namespace Global.Tatium.AWWMSMain
    ''' <summary>
    ''' A stock receipt of the trading stock (JXC): who receives what for which customer into which
    ''' warehouse. Its quantity and amount are the totals of its items (MMSInItem keeps them).
    ''' </summary>
    Public Class MMSInMain
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MMSInMain", "InMainID")
        End Sub

        Public Property InMainID As Integer
        Public Property InMainCode As String = ""
        Public Property InMainType As Integer
        Public Property InMainDate As Date
        Public Property InMainNote As String = ""
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property InPersonNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property InMainFlowNo As String = ""
        Public Property WareHouseNo As String = ""
        Public Property VenderNo As String = ""
        Public Property InCustomerNo As String = ""
        Public Property CustomerContactor As String = ""
        Public Property CustomerTel As String = ""
        Public Property CustomerFax As String = ""
        Public Property CustomerEmail As String = ""
        Public Property CustomerCode As String = ""
        Public Property InMainAmount As Decimal
        Public Property InMainQty As Decimal
        Public Property CommitFlag As Integer
        Public Property ConfirmFlag As Integer
    End Class
End Namespace
