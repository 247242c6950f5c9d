Namespace Global.AWFMSMain
    ''' <summary>A goods line of a pre-customs declaration bill (SvcPreCusDetail).</summary>
    Public Class SvcPreCusDetail
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcPreCusDetail", "PreCusDetailID")
        End Sub

        Public Property PreCusDetailID As Integer
        ''' <summary>
        ''' The parent bill's key. Many detail rows may carry the same value, so one bill holds any
        ''' number of goods lines.
        ''' </summary>
        Public Property PreCusBillID As Integer
        Public Property MaterialNo As String
        Public Property MaterialCode As String
        Public Property OrderQty As Decimal
        Public Property PackageNo As String
        Public Property OrderNetWT As Decimal
        ''' <summary>
        ''' Amount is a bare Decimal with its currency kept apart in CurrencyType. Nothing here
        ''' converts it.
        ''' </summary>
        Public Property Amount As Decimal
        Public Property CurrencyType As String
        ''' <summary>
        ''' CountryOfOrigin and InvoiceCode also exist on SvcPreCusBill, and nothing here copies
        ''' them from the bill, so a line can differ from its bill.
        ''' </summary>
        Public Property CountryOfOrigin As String
        Public Property UnitType As String
        Public Property InvoiceCode As String
        Public Property AttDocument As String
        Public Property FactoryPickUp As String
        Public Property MaterialNameE As String
        Public Property MaterialNameC As String
        Public Property Note As String
    End Class
End Namespace
