Namespace Global.Tatium.AWWMSMain
    ''' <summary>A line of an inbound pre-receipt (WMSInPreMain): table WMSInPreItem, key InPreItemID.</summary>
    Public Class WMSInPreItem
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSInPreItem", "InPreItemID")
        End Sub

        Public Property InPreItemID As Integer
        Public Property InPreMainID As Integer
        Public Property OrderBillID As Integer
        Public Property InPreItemCargoNo As String = ""
        Public Property InPreItemCargoName As String = ""
        Public Property InPreItemCode As String = ""
        Public Property InPreItemCodeNo As String = ""
        Public Property InPreItemStyleNo As String = ""
        Public Property InPreItemColor As String = ""
        Public Property InPreItemCargoModel As String = ""
        Public Property InPreItemHSCode As String = ""
        ''' <summary>
        ''' MakeDefFromMaterial multiplies InPreItemQty by the price, so this quantity must be set
        ''' before that call. InPreItemPlanQty is not used there.
        ''' </summary>
        Public Property InPreItemQty As Decimal
        Public Property InPreItemPlanQty As Decimal
        Public Property InPreItemPri As Decimal
        Public Property InPreItemAmount As Decimal
        Public Property InPreItemLength As Decimal
        Public Property InPreItemWidth As Decimal
        Public Property InPreItemHeight As Decimal
        Public Property InPreItemVolumn As Decimal
        Public Property InPreItemWeight As Decimal
        Public Property InPreItemTolWt As Decimal
        Public Property InPreItemTolVol As Decimal
        Public Property InPreItemNetWt As Decimal
        ''' <summary>
        ''' The package count and pieces a package are kept apart from InPreItemQty. Nothing in this
        ''' class multiplies them into it, unlike CheckTotal on the outbound line.
        ''' </summary>
        Public Property InPrePackageQty As Decimal
        Public Property InPreQtyPerPackage As Decimal
        Public Property InPrePCSPerPallet As Decimal
        Public Property InPreItemStatus As Integer
        Public Property PackageName As String = ""
        Public Property LocationNote As String = ""
        Public Property InPreItemNote As String = ""
        Public Property InPreItemMatch1No As String = ""
        Public Property InPreItemMatch2No As String = ""
        Public Property InPreItemMatch3No As String = ""
        Public Property InPreItemMatch4No As String = ""
        Public Property InPreItemMatch5No As String = ""

        ''' <summary>A new line takes its goods' name, codes, HS code, price and pieces a pallet from the
        ''' material (MTMaterial) of InPreItemCargoNo; its amount is pieces times that price.</summary>
        Public Function MakeDefFromMaterial() As Boolean
            ' The material object is given this line's service, so its load goes through the same
            ' service as the line.
            Dim oMat As New MTMaterial
            oMat.SetService(m_objService)
            ' A cargo number with no material returns False before any field is touched, so the
            ' line keeps its previous values.
            If Not oMat.LoadFromDB(InPreItemCargoNo) Then Return False
            InPreItemCargoName = oMat.MaterialNameC
            InPreItemCodeNo = oMat.CargoCodeNo
            InPreItemStyleNo = oMat.CargoStyleNo
            InPreItemHSCode = oMat.MatHSCode
            ' The price and pieces a pallet are converted with CDec to fit the Decimal properties.
            InPreItemPri = CDec(oMat.UnitPrice)
            InPrePCSPerPallet = CDec(oMat.PCSPerPallet)
            ' This uses the quantity already on the line: 10 pieces at a price of 2.5 give 25.
            ' With no quantity yet, the amount is 0.
            InPreItemAmount = InPreItemQty * InPreItemPri
            ' Only the object in memory changes; saving it is up to the caller.
            Return True
        End Function
    End Class
End Namespace
