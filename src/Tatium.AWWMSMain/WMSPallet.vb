Namespace Global.Tatium.AWWMSMain
    ''' <summary>A pallet in a warehouse location (table WMSPallet, key PalletID); PalletPcsQty pieces put on it, OutPcsQty of them gone out.</summary>
    Public Class WMSPallet
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSPallet", "PalletID")
        End Sub

        Public Property PalletID As Integer
        Public Property PalletFlowCode As String = ""
        Public Property LocationNo As String = ""
        Public Property PalletBarCode As String = ""
        Public Property PalletPcsQty As Decimal
        Public Property OutPcsQty As Decimal
    End Class
End Namespace
