Namespace Global.Tatium.AWWMSMain
    ''' <summary>A pallet counted in a stock-taking (table WMSInventoryPallet, key InventoryPalletID; InventoryID is the stock-taking).</summary>
    Public Class WMSInventoryPallet
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSInventoryPallet", "InventoryPalletID")
        End Sub

        Public Property InventoryPalletID As Integer
        Public Property InventoryID As Integer
    End Class
End Namespace
