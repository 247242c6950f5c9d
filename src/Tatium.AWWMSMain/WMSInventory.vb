Namespace Global.Tatium.AWWMSMain
    ''' <summary>A stock-taking of a customer's goods in a warehouse (table WMSInventory, key InventoryID).</summary>
    Public Class WMSInventory
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSInventory", "InventoryID")
        End Sub

        Public Property InventoryID As Integer
        Public Property InventoryBarCode As String = ""
        Public Property WareHouseNo As String = ""
        Public Property CustomerNo As String = ""
        Public Property Note As String = ""
    End Class
End Namespace
