Namespace Global.Tatium.AWTruckMain
    ''' <summary>A cargo item held in a truck stock (table TrkStockItem, key TrkStockItemID).</summary>
    Public Class TrkStockItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TrkStockItem", "TrkStockItemID")
        End Sub

        Public Property TrkStockItemID As Integer
        Public Property TrkStockID As Integer
        Public Property TrkCargoItemID As Integer
        Public Property StockItemInQty As Decimal
        Public Property StockItemInWT As Decimal
        Public Property StockItemInVol As Decimal
        Public Property StockItemOutQty As Decimal
        Public Property StockItemOutWT As Decimal
        Public Property StockItemOutVol As Decimal

        ''' <summary>
        ''' The wagon of stock item lStockItemID arrived: its cargo item takes the arrived quantity,
        ''' weight and volume, the small-unit and damaged quantities, and is marked arrived; the stock
        ''' takes the arrival in as a detail line (StockDtlInOutType 1) dated dtArrive. An item that is
        ''' already in, or a negative amount, is refused (False and ErrorMessage).
        ''' </summary>
        Public Function MakeUpCargoItem(ByVal lStockItemID As Integer, ByVal dQty As Decimal, ByVal dWT As Decimal, ByVal dVol As Decimal,
                                        ByVal dSmallQty As Decimal, ByVal dBadQty As Decimal, ByVal dBadWT As Decimal, ByVal dBadVol As Decimal,
                                        ByVal dtArrive As Date) As Boolean
            ErrorMessage = ""
            If dQty < 0 OrElse dWT < 0 OrElse dVol < 0 OrElse dSmallQty < 0 OrElse dBadQty < 0 OrElse dBadWT < 0 OrElse dBadVol < 0 Then
                ErrorMessage = "数量不能为负！"
                Return False
            End If
            If Not LoadFromDB(lStockItemID) Then Return False
            Try
                If m_objService.DB_CmdTable("Select TrkStockDetailID From TrkStockDetail Where TrkStockItemID=? And StockDtlInOutType=1", lStockItemID).Rows.Count > 0 Then
                    ErrorMessage = "该货物已到站入库！"
                    Return False
                End If
                m_objService.DB_CmdTable("Update TrkCargoItem Set CargoItemQty=?, CargoItemWT=?, CargoItemVol=?, CargoItemSmallQty=?, CargoItemBadQty=?, CargoItemBadWT=?, CargoItemBadVol=?, CargoItemWagonArriveType=1 Where TrkCargoItemID=?",
                                         dQty, dWT, dVol, dSmallQty, dBadQty, dBadWT, dBadVol, TrkCargoItemID)
                m_objService.DB_CmdTable("Insert Into TrkStockDetail (TrkStockID, TrkStockItemID, StockDtlInOutType, StockDtlQty, StockDtlWT, StockDtlVol, StickDtlSmallQty, StockDtlDate) Values (?, ?, 1, ?, ?, ?, ?, ?)",
                                         TrkStockID, lStockItemID, dQty, dWT, dVol, dSmallQty, dtArrive)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
