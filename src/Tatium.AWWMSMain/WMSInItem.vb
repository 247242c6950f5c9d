Namespace Global.Tatium.AWWMSMain
    ''' <summary>A goods line of a warehouse receipt (table WMSInItem, key InItemID; InMainID is the receipt).</summary>
    Public Class WMSInItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSInItem", "InItemID")
        End Sub

        Public Property InItemID As Integer
        Public Property InMainID As Integer
        Public Property InItemCargoNo As String = ""
        Public Property InItemMatch1No As String = ""
        Public Property InItemStyleNo As String = ""
        Public Property InItemCodeNo As String = ""
        Public Property ItemLock As Integer
        Public Property ConfirmFlag As Integer
        Public Property InPackageQty As Decimal
        Public Property InItemQty As Decimal
        Public Property InQtyPerPackage As Decimal
        Public Property InItemStatus As Integer
        Public Property InItemLength As Decimal
        Public Property InItemWidth As Decimal
        Public Property InItemHeight As Decimal
        Public Property InItemWeight As Decimal
        Public Property InItemAmount As Decimal
        Public Property InItemPri As Decimal
        Public Property InItemHSCode As String = ""
        Public Property InItemNote As String = ""
        Public Property ProductionDate As Date
        Public Property InItemColor As String = ""
        Public Property InItemCargoName As String = ""
        Public Property InItemCode As String = ""
        Public Property InItemAllocateQty As Decimal
        Public Property InItemVolumn As Decimal
        Public Property InItemTolVol As Decimal
        Public Property LocationNote As String = ""
        Public Property PackageName As String = ""
        Public Property OverDate As Date
        Public Property OverPersonNo As String = ""
        Public Property ExpiryDate As Date

        ''' <summary>
        ''' Splits dSepQty pieces of line lItemID off into a new line of the same receipt (a copy of
        ''' the line; strProductionDate, when a date, is the new line's production date). Both lines'
        ''' amounts become pieces times price, and weight and packages go with the pieces in proportion.
        ''' Returns the new line's InItemID, 0 when the line can't give that many pieces.
        ''' </summary>
        Public Function MakeInItemSeperate(ByVal lSepType As Integer, ByVal lItemID As Integer, ByVal dSepQty As Decimal,
                                           ByVal strPara1 As String, ByVal strPara2 As String, ByVal strPara3 As String,
                                           ByVal lPara As Integer, ByVal strProductionDate As String,
                                           ByVal strPara4 As String, ByVal strPara5 As String, ByVal lPara2 As Integer) As Integer
            If Not LoadFromDB(lItemID) Then Return 0
            If dSepQty <= 0 OrElse dSepQty >= InItemQty Then
                ErrorMessage = "拆分数量须大于0且小于原数量 (" & InItemQty & ")"
                Return 0
            End If
            Dim dRate As Decimal = dSepQty / InItemQty
            Dim dWeight As Decimal = Math.Round(InItemWeight * dRate, 4), dPkg As Decimal = Math.Round(InPackageQty * dRate, 4)
            InItemQty -= dSepQty : InItemWeight -= dWeight : InPackageQty -= dPkg : InItemAmount = InItemQty * InItemPri
            If Not SaveToDB() Then Return 0
            InItemID = 0 : ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew
            InItemQty = dSepQty : InItemWeight = dWeight : InPackageQty = dPkg : InItemAmount = InItemQty * InItemPri
            If IsDate(strProductionDate) Then ProductionDate = CDate(strProductionDate)
            If Not SaveToDB() Then Return 0
            Return InItemID
        End Function

        Public Property HBillID As Integer
        Public Property HBillCode As String = ""
        Public Property InItemWt As Decimal
        Public Property InItemVol As Decimal
        Public Property LocationNo As String = ""
        Public Property PackageNo As String = ""
        Public Property PackageNote As String = ""
        Public Property BadQtyCount As Decimal
        Public Property BadQtyNote As String = ""
        Public Property WarehouseSize As String = ""
        Public Property WHDescNote As String = ""
        Public Property SuckerDate As Date

        ''' <summary>The house bill whose job number (SvcHBill.MasterCode) is strHBillCode, -1 when there is none.</summary>
        Public Function SetItemHBLID(ByVal strHBillCode As String) As Integer
            If Trim(strHBillCode & "").Length = 0 Then Return -1
            Dim oRows As DataTable = m_objService.DB_CmdTable("Select HBillID From SvcHBill Where MasterCode=? Order By HBillID", Trim(strHBillCode))
            If oRows.Rows.Count = 0 Then Return -1
            Return CInt(oRows.Rows(0)(0))
        End Function

        ''' <summary>
        ''' After a goods line of receipt lInMainID changed: house bill lHBillID's goods in the warehouse (its
        ''' quantity part OrderSubQtyID, made when missing) become the sums of its lines, and the receipt takes the
        ''' house bill's order. Nothing for a house bill below 1.
        ''' </summary>
        Public Function UpdateInfo(ByVal lHBillID As Integer, ByVal lInMainID As Integer) As Boolean
            If lHBillID < 1 Then Return False
            Dim oHBL As DataTable = m_objService.DB_CmdTable("Select Coalesce(OrderSubQtyID,0), Coalesce(OrderBillID,0) From SvcHBill Where HBillID=?", lHBillID)
            If oHBL.Rows.Count = 0 Then Return False
            Dim lSubQtyID As Integer = CInt(oHBL.Rows(0)(0))
            If lSubQtyID <= 0 Then
                lSubQtyID = CInt(m_objService.DB_CmdTable("Insert Into SvcOrderQuantity (QuantityCount) Values (0) Returning OrderQuantityID").Rows(0)(0))
                m_objService.DB_CmdTable("Update SvcHBill Set OrderSubQtyID=? Where HBillID=?", lSubQtyID, lHBillID)
            End If
            m_objService.DB_CmdTable("Update SvcOrderQuantity Set QuantityCount=s.q, WeightCount=s.w, VolumnCount=s.v From (Select Coalesce(Sum(InItemQty),0) q, " &
                "Coalesce(Sum(InItemWt),0) w, Coalesce(Sum(InItemVol),0) v From WMSInItem Where HBillID=?) s Where OrderQuantityID=?", lHBillID, lSubQtyID)
            m_objService.DB_CmdTable("Update WMSInMain Set OrderBillID=? Where InMainID=?", CInt(oHBL.Rows(0)(1)), lInMainID)
            Return True
        End Function
    End Class
End Namespace
