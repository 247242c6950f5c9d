Namespace Global.AWFMSMain
    ''' <summary>A goods line of a customs bill (table SvcCusDetail, key CusDetailID, bill CusBillID, order OMSLSOrderID); one taken from a
    ''' logistics order line names it in OMSOrderItemID.</summary>
    Public Class SvcCusDetail
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Binds the object to table SvcCusDetail with key CusDetailID, so the inherited load, save
        ''' and delete calls work on one customs line by that key.
        ''' </summary>
        Public Sub New()
            MyBase.New("SvcCusDetail", "CusDetailID")
        End Sub

        Public Property CusDetailID As Integer
        Public Property CusBillID As Integer
        Public Property OMSLSOrderID As Integer
        ''' <summary>
        ''' OMSLSOrderItem.ChkShippedQty matches this field against the item's own OMSLSOrderItemID,
        ''' not its OMSOrderItemID, so a line taken from a logistics order line must hold that
        ''' line's OMSLSOrderItemID here.
        ''' </summary>
        Public Property OMSOrderItemID As Integer
        Public Property POSONo As String
        Public Property MatnrNo As String
        Public Property CargoNo As String
        ''' <summary>
        ''' Summed per OMSOrderItemID to lower the item's NoTransQty. For example, an item of 100
        ''' with two lines of 30 and 20 is left at 50.
        ''' </summary>
        Public Property OrderQty As Decimal
        Public Property OrderNetWT As Decimal
        Public Property UnitType As Integer
        Public Property CurrencyType As Integer
        Public Property UnitPrice As Decimal
        Public Property Amount As Decimal
        Public Property RalUnitPrice As Decimal
        Public Property TolAmount As Decimal
        Public Property UNo As String
        Public Property CargoNameE As String
        Public Property CargoName As String
        Public Property GRemarks As String
        Public Property PackageNo As String
        Public Property OrgCountryNo As String
        Public Property classNo As String
        Public Property OrderVol As Decimal
        Public Property DNSNNo As String
        Public Property InvoCode As String
        Public Property Exemption As String
        Public Property tariff As String
        Public Property increment As String
        Public Property certificate As String
    End Class
End Namespace
