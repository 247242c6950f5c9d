Namespace Global.AWFMSMain
    ''' <summary>A house bill (table SvcHBill, key HBillID) of a freight order (OrderBillID); its customer and ports are parts of their own (OrderCustomerID, OrderPortID).</summary>
    Public Class SvcHBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcHBill", "HBillID")
        End Sub

        Public Property HBillID As Integer
        Public Property OrderBillID As Integer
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
        Public Property ETDDate As Date
        Public Property ETADate As Date
        Public Property AirSeaType As Integer
        Public Property ImExType As Integer
        Public Property CustomRelFlag As Integer
        Public Property EDISendDate As Date
        Public Property CustomRelPerNo As String
        Public Property CustomRelDate As Date
        Public Property CustomsNote As String
        Public Property DepartmentNo As String
        Public Property DeleteFlag As Integer

        ''' <summary>Writes the rows of strSQL into a new sheet strSheet of oWork under the captions
        ''' strCaptions (comma separated, one per column); oWork becomes Nothing when strSQL gives no row.</summary>
        Public Sub ImPortExcel(ByVal strSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook, ByVal strCaptions As String, ByVal strSheet As String)
            Dim dt As DataTable = m_objService.DB_ExecSelectSQLTable(strSQL, False)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then oWork = Nothing : Return
            Dim oSheet As NPOI.SS.UserModel.ISheet = oWork.CreateSheet(strSheet)
            Dim aCap() As String = Split(strCaptions & "", ",")
            Dim oHead As NPOI.SS.UserModel.IRow = oSheet.CreateRow(0)
            For c As Integer = 0 To dt.Columns.Count - 1
                oHead.CreateCell(c).SetCellValue(If(c < aCap.Length, aCap(c), dt.Columns(c).ColumnName))
            Next
            For r As Integer = 0 To dt.Rows.Count - 1
                Dim oRow As NPOI.SS.UserModel.IRow = oSheet.CreateRow(r + 1)
                For c As Integer = 0 To dt.Columns.Count - 1
                    Dim o As Object = dt.Rows(r)(c)
                    If TypeOf o Is Decimal OrElse TypeOf o Is Double OrElse TypeOf o Is Integer OrElse TypeOf o Is Long Then
                        oRow.CreateCell(c).SetCellValue(CDbl(o))
                    Else
                        oRow.CreateCell(c).SetCellValue(If(TypeOf o Is Date, Format(o, "yyyy-MM-dd HH:mm:ss"), m_objService.SB_MyTrim(o)))
                    End If
                Next
            Next
        End Sub
    End Class
End Namespace
