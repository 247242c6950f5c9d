Namespace Global.Tatium.AWTruckMain
    ''' <summary>A stock movement line of a stock item (table TrkStockDetail, key TrkStockDetailID).</summary>
    Public Class TrkStockDetail
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TrkStockDetail", "TrkStockDetailID")
        End Sub

        Public Property TrkStockDetailID As Integer
        Public Property TrkStockID As Integer
        Public Property TrkStockItemID As Integer
        Public Property StickDtlSmallQty As Decimal
        Public Property StockDtlSmallWT As Decimal
        Public Property StockDtlSmallVol As Decimal
    End Class
End Namespace
