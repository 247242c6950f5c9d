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
        Public Property InventoryCode As String = ""
        ''' <summary>
        ''' InventoryDate and the dates below read Date.MinValue until set.
        ''' </summary>
        Public Property InventoryDate As Date
        Public Property InventoryPersonNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        ''' <summary>
        ''' OverFlag has its own date and person fields, which are not filled when the flag is set;
        ''' the caller sets all three.
        ''' </summary>
        Public Property OverFlag As Integer
        Public Property OverDate As Date
        Public Property OverPersonNo As String = ""
        ''' <summary>
        ''' InventoryType is a bare Integer with no checks in this class.
        ''' </summary>
        Public Property InventoryType As Integer
    End Class
End Namespace
