Namespace Global.Fennoza.AWTruckMain
    ''' <summary>A cargo line of a truck order (table TrkCargoItem, key TrkCargoItemID).</summary>
    Public Class TrkCargoItem
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Hands the base class the table name and key column.
        ''' </summary>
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
        Public Property CargoItemType As Integer
        Public Property TrkCargoName As String = ""
        Public Property CargoItemRow As Decimal
        Public Property CargoItemPerVol As Decimal
        Public Property CargoItemPkgQty As Decimal
        Public Property CargoItemPackage As String = ""
        Public Property CargoItemPerWT As Decimal
        Public Property CargoItemLen As Decimal
        Public Property CargoItemWid As Decimal
        Public Property CargoItemHei As Decimal
        Public Property CargoItemNote As String = ""
        Public Property CargoItemStyleNo As String = ""
        Public Property CargoItemPri As Decimal
        Public Property CargoItemAmount As Decimal
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property DangerousLevel As Integer
        Public Property PageNumber As Decimal
        Public Property UnNo As String = ""
        Public Property CargoItemPlanQty As Decimal
        Public Property MaterialNumbers As String = ""
        Public Property ItemShipper As String = ""
        Public Property ItemActShipperName As String = ""
        Public Property ItemShipperTel As String = ""
        Public Property Consignee As String = ""
        Public Property ActConsignee As String = ""
        Public Property ConsigneeTel As String = ""
        Public Property RailWayStationDate As Date
        Public Property CargoItemGetQty As Decimal
        Public Property CargoItemSignQty As Decimal
        Public Property CargoItemSignWT As Decimal
        Public Property CargoItemSignVol As Decimal
        Public Property CargoItemSignDate As Date

        ''' <summary>
        ''' Logs an edit of a cargo item (SysAccLog, on its order, by the login, now): each field whose
        ''' value oNew changed from oOld, as "field: old → new". Nothing is logged when none changed.
        ''' </summary>
        Public Function AddLog1(ByVal oOld As TrkCargoItem, ByVal oNew As TrkCargoItem) As Boolean
            Dim aChanges As New List(Of String)
            ' GetProperties() with no flags returns public properties; the filter then drops those
            ' inherited from the base class and any without a setter, so every auto-property
            ' declared above is compared.
            For Each oProp As Reflection.PropertyInfo In GetType(TrkCargoItem).GetProperties()
                If oProp.DeclaringType IsNot GetType(TrkCargoItem) OrElse Not oProp.CanWrite Then Continue For
                ' Both oOld and oNew must be non-null, since reading an instance property on
                ' Nothing throws. Values are compared as text from CStr, so dates and decimals
                ' count as changed when their string forms differ.
                Dim strOld As String = CStr(oProp.GetValue(oOld, Nothing)), strNew As String = CStr(oProp.GetValue(oNew, Nothing))
                ' For example, CargoItemQty going from 5 to 8 adds "CargoItemQty: 5 → 8".
                If strOld <> strNew Then aChanges.Add(oProp.Name & ": " & strOld & " → " & strNew)
            Next
            ' With no differences, no log row is written and the call still reports success.
            If aChanges.Count = 0 Then Return True
            Dim oLog As New Tatium.AWSysPrevlige.SysAccLog
            ' The log uses the service of the object AddLog1 is called on, not that of oOld or
            ' oNew.
            oLog.SetService(m_objService)
            oLog.OperateDate = Now
            oLog.OperatePersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            ' The entry is filed under oNew's order and item ID, so oNew must already carry the
            ' saved IDs.
            oLog.OrderBillID = oNew.OrderBillID
            oLog.ObjectNo = CStr(oNew.TrkCargoItemID)
            ' All changes go into one note after a fixed prefix, joined by "; ", e.g.
            ' "CargoItemQty: 5 → 8; CargoItemWT: 100 → 120".
            oLog.OperateNote = "货物明细修改 " & String.Join("; ", aChanges)
            If oLog.SaveToDB() Then Return True
            ' On a failed save, the log's error text is copied here so the caller reads it from
            ' this object.
            ErrorMessage = oLog.ErrorMessage
            Return False
        End Function
    End Class
End Namespace
