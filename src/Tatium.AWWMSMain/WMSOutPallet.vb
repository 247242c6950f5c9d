Namespace Global.Tatium.AWWMSMain
    ''' <summary>A pallet (box) made up for an outbound shipment (table WMSOutPallet, key OutPalletID).</summary>
    Public Class WMSOutPallet
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSOutPallet", "OutPalletID")
        End Sub

        Public Property OutPalletID As Integer
        Public Property OutPalletFlowCode As String = ""
        Public Property LocationNo As String = ""
        Public Property OutPalletBoxBarCode As String = ""
        Public Property OutPalletPcsQty As Decimal
    End Class
End Namespace
