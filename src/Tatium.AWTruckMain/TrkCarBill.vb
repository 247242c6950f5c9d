Namespace Global.Tatium.AWTruckMain
    ''' <summary>A dispatch car bill (TrkCarBill): its status and when the car actually left.</summary>
    Public Class TrkCarBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TrkCarBill", "TrkCarBillID")
        End Sub

        Public Property TrkCarBillID As Integer
        Public Property CarBillStatus As Integer
        Public Property CarActDepartDate As Date
        Public Property CarTypeNo As String = ""
        Public Property ReceiptCode As String = ""
        Public Property ReceiptPersonNo As String = ""
        Public Property ReceiptDate As Date
        Public Property ReceiptNote As String = ""
        Public Property CarBillFlowNo As String = ""
        Public Property CarBillType As Integer
        Public Property CarBillOpType As Integer
        Public Property LocLoadNo As String = ""
        Public Property CarBillCode As String = ""
        Public Property CarCode As String = ""
        Public Property TruckCarrierNo As String = ""
        Public Property DriverName1 As String = ""
        Public Property DriverName2 As String = ""
        Public Property DriverMobile As String = ""
        Public Property LoadAddress As String = ""
        Public Property DestAddress As String = ""
        Public Property CarPreDepartDate As Date
        Public Property DepartmentNo As String = ""
        Public Property DistanceStd As Decimal
        Public Property DistanceReal As Decimal
        Public Property MeterStart As Decimal
        Public Property MeterEnd As Decimal
        Public Property OilStd As Decimal
        Public Property OilReal As Decimal
        Public Property CarBillNote As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property MakingDate As Date

        ''' <summary>The name (MTSite.SiteNameC) of site strSiteNo; "" when there is none.</summary>
        Public Function SubSiteNamec(ByVal strSiteNo As String) As String
            Dim oRows As DataTable = m_objService.DB_CmdTable("Select SiteNameC From MTSite Where SiteNo=?", If(strSiteNo, ""))
            If oRows.Rows.Count = 0 OrElse IsDBNull(oRows.Rows(0)(0)) Then Return ""
            Return CStr(oRows.Rows(0)(0))
        End Function

        Public Property CarType As Integer
        Public Property OpNo As String = ""
        Public Property OPDate As Date
        Public Property OPNote As String = ""

        ''' <summary>Flow-number rule of dispatch car bill numbers (CarBillFlowNo).</summary>
        Public Const FlowNoIndex As Integer = 8703

        ''' <summary>The next dispatch car bill number.</summary>
        Public Function MakeTrkCode() As String
            Return m_objService.FL_GenerateFlowNo(FlowNoIndex)
        End Function
    End Class
End Namespace
