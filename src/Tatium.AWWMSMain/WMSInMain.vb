Namespace Global.Tatium.AWWMSMain
    ''' <summary>A warehouse receipt (table WMSInMain, key InMainID).</summary>
    Public Class WMSInMain
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' The constructor passes the table and key column to SysBusinessObject. The properties
        ''' below have no attributes or code of their own, so any reading or writing of them goes
        ''' through that base class.
        ''' </summary>
        Public Sub New()
            MyBase.New("WMSInMain", "InMainID")
        End Sub

        ''' <summary>
        ''' This is the integer key. GetInItemID does not read it, so that method can look up the
        ''' lines of any receipt, not only the loaded one.
        ''' </summary>
        Public Property InMainID As Integer
        Public Property InMainFlowNo As String = ""
        Public Property InCustomerNo As String = ""
        Public Property InMainOrder As String = ""
        Public Property InBarCode As String = ""
        Public Property InMainCode As String = ""
        ''' <summary>
        ''' A Date left unset holds Date.MinValue (1 January of year 1), as does every Date property
        ''' here. The time of day is kept apart, as text in InMainTime.
        ''' </summary>
        Public Property InMainDate As Date
        Public Property InPersonNo As String = ""
        Public Property CustomerContactor As String = ""
        Public Property CustomerTel As String = ""
        Public Property CustomerCode As String = ""
        Public Property TransportCode As String = ""

        ''' <summary>
        ''' OrderBillID and HBillID point to other bills by integer key and stay 0 when unset.
        ''' WMSInPreMain and WMSOutMain carry the same OrderBillID field.
        ''' </summary>
        Public Property OrderBillID As Integer
        Public Property HBillID As Integer
        Public Property OBLCode As String = ""
        Public Property WMSInnerType As Integer
        Public Property InOutFlag As Integer
        Public Property DepartmentNo As String = ""
        Public Property WareHouseNo As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date
        Public Property LatestPersonNo As String = ""
        Public Property LatestDate As Date
        Public Property AirSeaType As Integer
        Public Property ImExType As Integer
        Public Property FCLLCLFalg As Integer
        Public Property InMainType As Integer
        Public Property ManifestDate As Date
        Public Property ATADate As Date
        Public Property TotalQty As Decimal
        Public Property TotalWt As Decimal
        Public Property TotalVol As Decimal
        Public Property Mark As String = ""
        Public Property InMainNote As String = ""

        ''' <summary>The first goods line of receipt lInMainID, 0 when it has none.</summary>
        Public Function GetInItemID(ByVal lInMainID As Integer) As Integer
            Dim oRows As DataTable = m_objService.DB_CmdTable("Select Min(InItemID) From WMSInItem Where InMainID=?", lInMainID)
            ' An aggregate with no matching rows still returns one row holding NULL, so the
            ' IsDBNull test is what turns a receipt without lines into 0. The row-count test
            ' covers an empty result table.
            If oRows.Rows.Count = 0 OrElse IsDBNull(oRows.Rows(0)(0)) Then Return 0
            ' The key comes back as a database numeric value and is narrowed with CInt.
            Return CInt(oRows.Rows(0)(0))
        End Function
        ''' <summary>
        ''' InMainStatus, like CommitFlag and ConfirmFlag below, is a plain Integer with no checks
        ''' here, so any value the caller sets is kept.
        ''' </summary>
        Public Property InMainStatus As Integer
        Public Property InMainTime As String = ""
        Public Property InMainQty As Decimal
        Public Property InMainPkgQty As Decimal
        Public Property InMainWT As Decimal
        Public Property InMainVol As Decimal
        Public Property InMainOutQty As Decimal
        Public Property InMainFeeWT As Decimal
        ''' <summary>
        ''' Pallets are an Integer while the quantity, weight and volume totals are Decimal, so only
        ''' whole pallets can be held.
        ''' </summary>
        Public Property InMainPalletCount As Integer
        ''' <summary>
        ''' CommitFlag and ConfirmFlag each have their own date and person fields. Setting a flag
        ''' does not fill them; the caller must do that.
        ''' </summary>
        Public Property CommitFlag As Integer
        Public Property CommitDate As Date
        Public Property CommitPersonNo As String = ""
        Public Property ConfirmFlag As Integer
        Public Property ConfirmDate As Date
        Public Property ConfirmPersonNo As String = ""
        Public Property StatusDate As Date
        Public Property StatusPersonNo As String = ""
        Public Property InContractCode As String = ""
        Public Property InMainPOCode As String = ""
        Public Property InvoiceCode As String = ""
        Public Property InFeeGrpNo As String = ""
        Public Property FeeStartDate As Date
        Public Property InCostGrpNo As String = ""
        Public Property InFeePayType As Integer
        Public Property InMainCarType As Integer
        Public Property InMainCarNum As String = ""
        Public Property InMainDriverName As String = ""
        Public Property InMainDriverTel As String = ""
        Public Property VenderNo As String = ""
        Public Property VenderName As String = ""
        Public Property VenderContactor As String = ""
        Public Property VenderContactorName As String = ""
        Public Property VenderTel As String = ""
        Public Property VenderFax As String = ""
        Public Property VenderEmail As String = ""
        Public Property CustomerFax As String = ""
        Public Property CustomerEmail As String = ""
        Public Property BuyAgentNo As String = ""
        Public Property BuyAgentName As String = ""
        Public Property BuyAgentContactor As String = ""
        Public Property BuyAgentContactorName As String = ""
        Public Property BuyAgentTel As String = ""
        Public Property BuyAgentFax As String = ""
        Public Property BuyAgentEmail As String = ""
        Public Property TruckCompanyName As String = ""

    End Class
End Namespace
