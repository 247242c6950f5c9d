Namespace Global.Tatium.AWTruckMain
    ''' <summary>
    ''' A cargo item on a car (table TrkTransItem, key TrkTransItemID): what was loaded
    ''' (TransItemQty/WT/Vol), what arrived (TransArri*), what was damaged (TransItemBad*), missing
    ''' or returned (TransItemSmall*) and what the consignee signed for (TransItemSign*).
    ''' </summary>
    Public Class TrkTransItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TrkTransItem", "TrkTransItemID")
        End Sub

        Public Property TrkTransItemID As Integer
        Public Property TrkTransBillID As Integer
        Public Property TrkCargoItemID As Integer
        Public Property TransItemQty As Decimal
        Public Property TransItemWT As Decimal
        Public Property TransItemVol As Decimal
        Public Property TransArriQty As Decimal
        Public Property TransArriWT As Decimal
        Public Property TransArriVol As Decimal
        Public Property TransItemBadQty As Decimal
        Public Property TransItemBadWT As Decimal
        Public Property TransItemBadVol As Decimal
        Public Property TransItemSmallQty As Decimal
        Public Property TransItemSmallWT As Decimal
        Public Property TransItemSmallVol As Decimal
        Public Property TransItemSignQty As Decimal
        Public Property TransItemSignWT As Decimal
        Public Property TransItemSignVol As Decimal

        ''' <summary>
        ''' Packages of transport item lTrkTransItemID go back at unloading: the returned quantity,
        ''' weight and volume are added to what it has returned or missed (TransItemSmall*), and its
        ''' cargo item takes the sum over its transport items (CargoItemSmall*).
        ''' </summary>
        Public Function MakeUnpacking(ByVal lTrkTransItemID As Integer, ByVal dQty As Decimal, ByVal dWT As Decimal, ByVal dVol As Decimal) As Boolean
            If Not LoadFromDB(lTrkTransItemID) Then Return False
            TransItemSmallQty += dQty
            TransItemSmallWT += dWT
            TransItemSmallVol += dVol
            If Not SaveToDB() Then Return False
            Return SumToCargoItem(TrkCargoItemID)
        End Function

        ''' <summary>
        ''' The fees of car bill lTrkCarBillID for the orders it carries, each on its net weight on the
        ''' car (loaded less damaged and missing) and its loaded pieces and volume: lType 0 the payables of the car's cost fee group
        ''' (CostFeeGrpNo) to its carrier, 1 each order's receivables (TrkOrderBill.GenerateOrderBillFee).
        ''' False (and ErrorMessage) at the first order that fails.
        ''' </summary>
        Public Function MakeCarBillFee(ByVal lTrkCarBillID As Integer, ByVal lType As Integer) As Boolean
            ErrorMessage = ""
            Dim oCar As DataTable = m_objService.DB_CmdTable("Select coalesce(CostFeeGrpNo,''), coalesce(TruckCarrierNo,'') From TrkCarBill Where TrkCarBillID=?", lTrkCarBillID)
            If oCar.Rows.Count = 0 Then
                ErrorMessage = "找不到运单Key=" & lTrkCarBillID
                Return False
            End If
            For Each oRow As DataRow In m_objService.DB_CmdTable("Select OrderBillID, Sum(coalesce(TransBillWT,0)-coalesce(TansBillBadWT,0)-coalesce(TransBillSmallWT,0)), Sum(coalesce(TransBillQty,0)), Sum(coalesce(TransBillVol,0)) From TrkTransBill Where TrkCarBillID=? Group By OrderBillID Order By OrderBillID", lTrkCarBillID).Rows
                If lType = 0 Then
                    ErrorMessage = TrkOrderBill.MakeOrderFee(m_objService, CInt(oRow(0)), lTrkCarBillID, 0, CStr(oCar.Rows(0)(0)), CDec(m_objService.SB_MyVal(oRow(2))), CDec(m_objService.SB_MyVal(oRow(1))), CDec(m_objService.SB_MyVal(oRow(3))), CStr(oCar.Rows(0)(1)))
                Else
                    Dim oOrder As New TrkOrderBill
                    oOrder.SetService(m_objService)
                    If Not oOrder.GenerateOrderBillFee(CInt(oRow(0)), CDec(m_objService.SB_MyVal(oRow(1)))) Then ErrorMessage = oOrder.ErrorMessage
                End If
                If ErrorMessage.Length > 0 Then Return False
            Next
            Return True
        End Function

        ''' <summary>Cargo item lTrkCargoItemID takes the damaged and missing amounts of all its transport items, and the transport bills carrying it their totals.</summary>
        Friend Function SumToCargoItem(ByVal lTrkCargoItemID As Integer) As Boolean
            Try
                m_objService.DB_CmdTable("Update TrkCargoItem Set CargoItemBadQty=t.BQ, CargoItemBadWT=t.BW, CargoItemBadVol=t.BV, CargoItemSmallQty=t.SQ, CargoItemSmallWT=t.SW, CargoItemSmallVol=t.SV From (Select Sum(coalesce(TransItemBadQty,0)) BQ, Sum(coalesce(TransItemBadWT,0)) BW, Sum(coalesce(TransItemBadVol,0)) BV, Sum(coalesce(TransItemSmallQty,0)) SQ, Sum(coalesce(TransItemSmallWT,0)) SW, Sum(coalesce(TransItemSmallVol,0)) SV From TrkTransItem Where TrkCargoItemID=?) t Where TrkCargoItemID=?",
                                         lTrkCargoItemID, lTrkCargoItemID)
                For Each oRow As DataRow In m_objService.DB_CmdTable("Select Distinct TrkTransBillID From TrkTransItem Where TrkCargoItemID=?", lTrkCargoItemID).Rows
                    TrkTransBill.MakeSum(m_objService, CInt(oRow(0)))
                Next
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
