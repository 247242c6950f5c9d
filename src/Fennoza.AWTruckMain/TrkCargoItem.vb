Namespace Global.Fennoza.AWTruckMain
    ''' <summary>A cargo line of a truck order (table TrkCargoItem, key TrkCargoItemID).</summary>
    Public Class TrkCargoItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TrkCargoItem", "TrkCargoItemID")
        End Sub

        Public Property TrkCargoItemID As Integer
        Public Property OrderBillID As Integer
        Public Property RailwayID As Integer
        Public Property TrkCargoNo As String = ""
        Public Property CargoItemCodeNo As String = ""
        Public Property CargoItemQty As Decimal
        Public Property CargoItemWT As Decimal
        Public Property CargoItemVol As Decimal
        Public Property CargoItemBadQty As Decimal
        Public Property CargoItemBadWT As Decimal
        Public Property CargoItemBadVol As Decimal
        Public Property CargoItemSmallQty As Decimal
        Public Property CargoItemSmallWT As Decimal
        Public Property CargoItemSmallVol As Decimal
    End Class
End Namespace
