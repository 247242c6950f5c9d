Namespace Global.Tatium.AWWMSMain
    ''' <summary>A warehouse receipt (table WMSInMain, key InMainID). Its columns join with the pages that use them.</summary>
    Public Class WMSInMain
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSInMain", "InMainID")
        End Sub

        Public Property InMainID As Integer
        Public Property InMainFlowNo As String = ""
        Public Property InCustomerNo As String = ""
        Public Property InMainOrder As String = ""
        Public Property InBarCode As String = ""
        Public Property InMainCode As String = ""
        Public Property InMainDate As Date
        Public Property InPersonNo As String = ""
        Public Property CustomerContactor As String = ""
        Public Property CustomerTel As String = ""
        Public Property CustomerCode As String = ""
        Public Property TransportCode As String = ""
    End Class
End Namespace
