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
    End Class
End Namespace
