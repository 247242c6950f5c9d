Namespace Global.Tatium.AWTruckMain
    ''' <summary>
    ''' The goods of an order held at a site (table TrkStock, key TrkStockID): the site
    ''' (StockSiteNo, of type StockSiteType), the order (OrderBillID); its cargo items are
    ''' TrkStockItem rows, every movement in or out a TrkStockDetail line.
    ''' </summary>
    Public Class TrkStock
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TrkStock", "TrkStockID")
        End Sub

        Public Property TrkStockID As Integer
        Public Property StockSiteNo As String = ""
        Public Property StockSiteType As Integer
        Public Property OrderBillID As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""

        ''' <summary>
        ''' Transport item lTrkTransItemID arrives at site strSiteNo (of type lSiteType): it takes the
        ''' arrived amounts and the damaged (Bad) and missing (Small) ones, its cargo item the sums of
        ''' those over its transport items, and what arrived whole (arrived less damaged and missing)
        ''' goes into the order's stock at the site (made when missing) as an in line
        ''' (StockDtlInOutType 1). An item that has arrived already is refused (False and ErrorMessage).
        ''' </summary>
        Public Function MakeStkInTransItem(ByVal strSiteNo As String, ByVal lSiteType As Integer, ByVal lTrkTransItemID As Integer,
                                           ByVal dQty As Decimal, ByVal dWT As Decimal, ByVal dVol As Decimal,
                                           ByVal dBadQty As Decimal, ByVal dBadWT As Decimal, ByVal dBadVol As Decimal,
                                           ByVal dSmallQty As Decimal, ByVal dSmallWT As Decimal, ByVal dSmallVol As Decimal) As Boolean
            ErrorMessage = ""
            Dim oItem As New TrkTransItem
            oItem.SetService(m_objService)
            If Not oItem.LoadFromDB(lTrkTransItemID) Then
                ErrorMessage = oItem.ErrorMessage
                Return False
            End If
            Try
                If m_objService.DB_CmdTable("Select TrkStockDetailID From TrkStockDetail Where TrkTransItemID=? And StockDtlInOutType=1", lTrkTransItemID).Rows.Count > 0 Then
                    ErrorMessage = "该货物已到站！"
                    Return False
                End If
                oItem.TransArriQty = dQty : oItem.TransArriWT = dWT : oItem.TransArriVol = dVol
                oItem.TransItemBadQty = dBadQty : oItem.TransItemBadWT = dBadWT : oItem.TransItemBadVol = dBadVol
                oItem.TransItemSmallQty = dSmallQty : oItem.TransItemSmallWT = dSmallWT : oItem.TransItemSmallVol = dSmallVol
                If Not oItem.SaveToDB() OrElse Not oItem.SumToCargoItem(oItem.TrkCargoItemID) Then
                    ErrorMessage = oItem.ErrorMessage
                    Return False
                End If
                Dim lOrderBillID As Integer = CInt(m_objService.SB_MyVal(m_objService.DB_CmdTable("Select OrderBillID From TrkTransBill Where TrkTransBillID=?", oItem.TrkTransBillID).Rows(0)(0)))
                Dim oStock As DataTable = m_objService.DB_CmdTable("Select TrkStockID From TrkStock Where StockSiteNo=? And OrderBillID=? Order By TrkStockID", strSiteNo, lOrderBillID)
                If oStock.Rows.Count > 0 Then
                    LoadFromDB(CInt(oStock.Rows(0)(0)))
                Else
                    ClearData()
                    StockSiteNo = strSiteNo : StockSiteType = lSiteType : OrderBillID = lOrderBillID
                    MakingDate = Now : MakingPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
                    If Not SaveToDB() Then Return False
                End If
                Dim dInQty As Decimal = dQty - dBadQty - dSmallQty, dInWT As Decimal = dWT - dBadWT - dSmallWT, dInVol As Decimal = dVol - dBadVol - dSmallVol
                Dim oStockItem As DataTable = m_objService.DB_CmdTable("Select TrkStockItemID From TrkStockItem Where TrkStockID=? And TrkCargoItemID=?", TrkStockID, oItem.TrkCargoItemID)
                If oStockItem.Rows.Count = 0 Then
                    oStockItem = m_objService.DB_CmdTable("Insert Into TrkStockItem (TrkStockID, TrkCargoItemID, StockItemInQty, StockItemInWT, StockItemInVol, StockItemOutQty, StockItemOutWT, StockItemOutVol) Values (?, ?, 0, 0, 0, 0, 0, 0) Returning TrkStockItemID", TrkStockID, oItem.TrkCargoItemID)
                End If
                Dim lStockItemID As Integer = CInt(oStockItem.Rows(0)(0))
                m_objService.DB_CmdTable("Update TrkStockItem Set StockItemInQty=coalesce(StockItemInQty,0)+?, StockItemInWT=coalesce(StockItemInWT,0)+?, StockItemInVol=coalesce(StockItemInVol,0)+? Where TrkStockItemID=?", dInQty, dInWT, dInVol, lStockItemID)
                m_objService.DB_CmdTable("Insert Into TrkStockDetail (TrkStockID, TrkStockItemID, TrkTransItemID, StockDtlInOutType, StockDtlQty, StockDtlWT, StockDtlVol, StockDtlDate) Values (?, ?, ?, 1, ?, ?, ?, ?)",
                                         TrkStockID, lStockItemID, lTrkTransItemID, dInQty, dInWT, dInVol, Now)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
