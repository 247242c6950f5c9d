Namespace Global.AWFMSMain
    ''' <summary>A house bill (table SvcHBill, key HBillID) of a freight order (OrderBillID); its customer and ports are parts of their own (OrderCustomerID, OrderPortID).</summary>
    Public Class SvcHBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcHBill", "HBillID")
        End Sub

        Public Property HBillID As Integer
        Public Property OrderBillID As Integer
        ''' <summary>
        ''' SvcCBPartBill loads the customer part by this key only when it is above 0. Its SaveToDB
        ''' overwrites the key with the saved part's key before saving this row; the same holds for
        ''' the other Order...ID part keys.
        ''' </summary>
        Public Property OrderCustomerID As Integer
        Public Property OrderStockID As Integer
        Public Property OrderPortID As Integer
        Public Property OrderCustomID As Integer
        Public Property OMSLSOrderID As Integer
        Public Property MasterCode As String
        Public Property BLCode As String
        Public Property POSONO As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property LatestPersonNo As String
        Public Property LatestDate As Date
        ''' <summary>
        ''' SvcCBWholeBill.DoShipping sets this to the order's ATDDate on every house bill of that
        ''' order.
        ''' </summary>
        Public Property ETDDate As Date
        Public Property ETADate As Date
        Public Property AirSeaType As Integer
        Public Property ImExType As Integer
        ''' <summary>
        ''' In ReFashHBLStatus a value of exactly 1 lifts the status to 3, unless a later step's
        ''' flag is also 1.
        ''' </summary>
        Public Property CustomRelFlag As Integer
        Public Property EDISendDate As Date
        Public Property CustomRelPerNo As String
        Public Property CustomRelDate As Date
        Public Property CustomsNote As String

        Public Property OrderQuantityID As Integer
        Public Property OrderSubQtyID As Integer
        Public Property CusBLCode As String = ""
        Public Property HOPNo As String = ""
        Public Property Mode As Integer
        Public Property VessleName As String = ""
        Public Property Voyage As String = ""
        Public Property CarrierName As String = ""
        Public Property CarrierNo As String = ""
        Public Property MBLCode As String = ""
        Public Property WMCount As Decimal
        Public Property ATADate As Date
        Public Property ChangeDocDate As Date
        Public Property ReservationDate As Date
        Public Property ArrivalNoticeDate As Date
        Public Property BookingDate As Date
        Public Property ShipperNo As String = ""
        Public Property ShipperName As String = ""
        Public Property CustomerName As String = ""
        Public Property CustomerNo As String = ""
        Public Property DSVPIC As String = ""
        Public Property FCLFlag As Integer
        Public Property AgentName As String = ""
        Public Property AgentNo As String = ""
        Public Property ReservationPersonName As String = ""
        Public Property HBillNote As String = ""
        Public Property HBLOverDate As Date
        Public Property OPSessionNo As String = ""
        Public Property OPDepNo As String = ""
        Public Property PreQty As Decimal
        Public Property PreWT As Decimal
        Public Property PreVol As Decimal
        Public Property EMail As String = ""
        Public Property TradeModeType As Integer
        Public Property CargoType As Integer
        Public Property JobOperator As String = ""
        Public Property FullNameShipperName As String = ""
        Public Property FullNameShipperNo As String = ""
        Public Property Channel As Integer
        Public Property JOBOperDate As Date
        Public Property SupplyType As Integer
        Public Property OrderDangerID As Integer
        Public Property AllContainerChar As String = ""
        Public Property HBLConChar As String = ""
        ' The steps of the job: each a flag, when and by whom.
        Public Property StatusHBillType As Integer
        Public Property MatchFlag As Integer
        Public Property MatchDate As Date
        Public Property MatchPersonNo As String = ""
        Public Property ReservationFlag As Integer
        Public Property ReservationPersonNo As String = ""
        Public Property ChangeDocFlag As Integer
        Public Property ChangeDocPersonNo As String = ""
        Public Property AppKPFlag As Integer
        Public Property AppKPDate As Date
        Public Property AppKPName As String = ""
        Public Property KPFlag As Integer
        Public Property KPDate As Date
        Public Property KPPersonNo As String = ""
        Public Property ChkAccFlag As Integer
        Public Property ChkAccDate As Date
        Public Property ChkAccPersonNo As String = ""
        Public Property OPFeeFlag As Integer
        Public Property ReturnFlag As Integer
        Public Property ReturnDate As Date
        Public Property ReturnPersonNo As String = ""
        Public Property FinFlag As Integer
        Public Property FinDate As Date
        Public Property FinPerNo As String = ""
        Public Property PlanFlag As Integer
        ''' <summary>
        ''' Set to 1 by OpDrawSheet. In ReFashHBLStatus it gives status 2.
        ''' </summary>
        Public Property ChFlag As Integer
        Public Property ChDate As Date
        Public Property ChPerNo As String = ""
        Public Property IOType As Integer
        Public Property IODate As Date
        Public Property IOPerNo As String = ""
        Public Property OverFlag As Integer
        Public Property OverDate As Date
        Public Property OverPerNo As String = ""
        Public Property CashFlag As Integer
        Public Property CashDate As Date
        Public Property MBLCloseFlag As Integer
        Public Property MBLCloseDate As Date
        Public Property MBLClosePerNo As String = ""
        Public Property LockFeeFlag As Integer
        Public Property LockFeeDate As Date
        Public Property LockFeePersonNo As String = ""

        ''' <summary>Draws the sheet of house bill lHBillID (ChFlag 1): when (dChDate) and by whom.</summary>
        Public Function OpDrawSheet(ByVal lHBillID As Integer, ByVal dChDate As Date) As Boolean
            ' The load replaces every field of this object with the stored row, so the save below
            ' writes the loaded values plus the three changes.
            If Not LoadFromDB(lHBillID) Then Return False
            ' ChFlag is not checked first, so drawing an already drawn bill again overwrites its
            ' ChDate and ChPerNo.
            ChFlag = 1
            ChDate = dChDate
            ' The drawing person is the current session's employee parameter, not a caller
            ' argument.
            ChPerNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            Return SaveToDB()
        End Function

        ''' <summary>Draws the sheets of the house bills of order lOrderBillID not drawn yet, now.</summary>
        Public Function OpDrawSheet(ByVal lOrderBillID As Integer) As Boolean
            ' Cleared so that a failure reports only the message of the failing load or save.
            ErrorMessage = ""
            ' Only bills whose ChFlag is null or 0 are picked, so bills already drawn keep their
            ' date and person. An order with no such bill returns True with nothing changed.
            For Each oRow As DataRow In m_objService.DB_CmdTable("Select HBillID From SvcHBill Where OrderBillID=? And Coalesce(ChFlag,0)=0", lOrderBillID).Rows
                ' Each call reloads this same object, so it ends holding the last bill handled. A
                ' failure stops the loop, and bills drawn before it stay saved.
                If Not OpDrawSheet(CInt(oRow(0)), Now) Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' The status of house bill lHBillID (StatusHBillType): the furthest step its flags have reached, 1 planned,
        ''' 2 sheet drawn, 3 customs released, 4 in the warehouse, 5 done, 6 passed by finance (0 none); then its
        ''' order's status (SvcOrderBill.StatusOrderBillType), the least of its house bills'.
        ''' </summary>
        Public Sub ReFashHBLStatus(ByVal oService As AWSysBase.SysServer, ByVal lHBillID As Integer)
            ' The first true branch wins, so the furthest step counts. For example, ChFlag 1 with
            ' FinFlag 1 gives 6, not 2. Only flags equal to 1 count; any other value is treated as
            ' unset.
            oService.DB_CmdTable("Update SvcHBill Set StatusHBillType=Case When Coalesce(FinFlag,0)=1 Then 6 When Coalesce(OverFlag,0)=1 Then 5 " &
                "When Coalesce(IOType,0)=1 Then 4 When Coalesce(CustomRelFlag,0)=1 Then 3 When Coalesce(ChFlag,0)=1 Then 2 When Coalesce(PlanFlag,0)=1 Then 1 Else 0 End " &
                "Where HBillID=?", lHBillID)
            ' This must run after the update above, because it reads the new StatusHBillType. For
            ' example, bills at 2, 5 and 3 give the order 2. An unknown lHBillID matches no order,
            ' and nothing changes. Neither update refreshes this object's own properties.
            oService.DB_CmdTable("Update SvcOrderBill Set StatusOrderBillType=(Select Min(Coalesce(StatusHBillType,0)) From SvcHBill h Where h.OrderBillID=SvcOrderBill.OrderBillID) " &
                "Where OrderBillID=(Select OrderBillID From SvcHBill Where HBillID=?)", lHBillID)
        End Sub
        Public Property BLSalesNo As String = ""
        Public Property HDepNo As String = ""
        Public Property ReferenceCode As String = ""
        ''' <summary>
        ''' Keys of the shipper, cargo-name and voyage parts that SvcCBPartBill reads on load and
        ''' sets on save.
        ''' </summary>
        Public Property OrderShipperID As Integer
        Public Property OrderCargoNameID As Integer
        Public Property OrderVslvoyageID As Integer
        Public Property DepartmentNo As String
        Public Property DeleteFlag As Integer

        ''' <summary>Writes the rows of strSQL into a new sheet strSheet of oWork under the captions
        ''' strCaptions (comma separated, one per column); oWork becomes Nothing when strSQL gives no row.</summary>
        Public Sub ImPortExcel(ByVal strSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook, ByVal strCaptions As String, ByVal strSheet As String)
            ' strSQL runs exactly as given.
            Dim dt As DataTable = m_objService.DB_ExecSelectSQLTable(strSQL, False)
            ' With no rows the caller's workbook reference is set to Nothing, so callers must test
            ' oWork before writing it out.
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then oWork = Nothing : Return
            Dim oSheet As NPOI.SS.UserModel.ISheet = oWork.CreateSheet(strSheet)
            ' Appending "" keeps Split working when strCaptions is Nothing.
            Dim aCap() As String = Split(strCaptions & "", ",")
            ' Row 0 holds the captions, so data rows start at 1.
            Dim oHead As NPOI.SS.UserModel.IRow = oSheet.CreateRow(0)
            For c As Integer = 0 To dt.Columns.Count - 1
                ' Columns past the captions fall back to their column name. For example, captions
                ' "No,Name" over three columns make the third header the column's own name.
                oHead.CreateCell(c).SetCellValue(If(c < aCap.Length, aCap(c), dt.Columns(c).ColumnName))
            Next
            For r As Integer = 0 To dt.Rows.Count - 1
                Dim oRow As NPOI.SS.UserModel.IRow = oSheet.CreateRow(r + 1)
                For c As Integer = 0 To dt.Columns.Count - 1
                    Dim o As Object = dt.Rows(r)(c)
                    ' Only Decimal, Double, Integer and Long become numeric cells. Other numeric
                    ' types such as Short or Single go to the text branch.
                    If TypeOf o Is Decimal OrElse TypeOf o Is Double OrElse TypeOf o Is Integer OrElse TypeOf o Is Long Then
                        oRow.CreateCell(c).SetCellValue(CDbl(o))
                    Else
                        ' Dates are written as formatted text, not Excel date cells, so sheets
                        ' sort them as strings. Every other value is written as text through
                        ' SB_MyTrim.
                        oRow.CreateCell(c).SetCellValue(If(TypeOf o Is Date, Format(o, "yyyy-MM-dd HH:mm:ss"), m_objService.SB_MyTrim(o)))
                    End If
                Next
            Next
        End Sub
    End Class
End Namespace
