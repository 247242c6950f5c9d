Namespace Global.Tatium.AWWMSMain
    ''' <summary>What a pallet holds of a received line (table WMSPalletDtl, key PalletDtlID): PalletInCount
    ''' pieces of line InItemID put on pallet PalletID, OutPcsQty of them gone out.</summary>
    Public Class WMSPalletDtl
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSPalletDtl", "PalletDtlID")
        End Sub

        Public Property PalletDtlID As Integer
        Public Property PalletID As Integer
        Public Property InItemID As Integer
        Public Property PalletInCount As Decimal
        Public Property OutPcsQty As Decimal
        Public Property PackageQty As Decimal
        Public Property PalletDtlStatus As Integer
    End Class
End Namespace
