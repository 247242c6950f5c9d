Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Global.Tatium.AWWMSMain
    ''' <summary>
    ''' The check sheets of an outbound pre-order for the warehouse (WMSExcelCheckNote, by EDIType): the
    ''' plain one (WMSFunReport), one with the goods' names and packing, one for yarn by batch and colour,
    ''' and one with the pallet locations the goods were allocated from.
    ''' </summary>
    Public Class FunCheckReport
        Inherits WMSFunReport

        Public Function MakeCheckReportNew(ByRef bk As HSSFWorkbook, ByVal lOutPreMainID As Integer, ByVal iEDIType As Integer, ByRef strOutFileName As String) As Boolean
            ' WriteSheet writes one cell per selected column, not per head, so the eight heads
            ' must stay in step with the eight selected columns. The goods name comes from
            ' MTMaterial when that material exists, else from the item's own name. The left join
            ' keeps items that have no material row.
            Return MakeSheet(bk, lOutPreMainID, iEDIType, strOutFileName, {"出库预约单号", "货物编号", "货物名称", "款号", "编码", "件数", "箱数", "每箱件数"},
                "Select m.OutPreMainFlowNo, i.OutPreItemCargoNo, coalesce(t.MaterialNameC, i.OutPreItemCargoName), i.OutPreItemStyleNo, i.OutPreItemCodeNo, " &
                "i.OutPreItemQty, i.OutPrePackageQty, i.OutPreQtyPerPackage From WMSOutPreItem i Inner Join WMSOutPreMain m On m.OutPreMainID=i.OutPreMainID " &
                "Left Join MTMaterial t On t.MaterialNo=i.OutPreItemCargoNo Where i.OutPreMainID=? Order By i.OutPreItemID")
        End Function

        Public Function MakeCheckReportMiansha(ByRef bk As HSSFWorkbook, ByVal lOutPreMainID As Integer, ByVal iEDIType As Integer, ByRef strOutFileName As String) As Boolean
            ' Ordering by batch number first, then item ID, keeps the lines of one batch together
            ' on the sheet.
            Return MakeSheet(bk, lOutPreMainID, iEDIType, strOutFileName, {"货物编号", "货物名称", "批号", "颜色", "件数", "箱数"},
                "Select i.OutPreItemCargoNo, coalesce(t.MaterialNameC, i.OutPreItemCargoName), i.OutPreItemMatch1No, i.OutPreItemColor, i.OutPreItemQty, i.OutPrePackageQty " &
                "From WMSOutPreItem i Left Join MTMaterial t On t.MaterialNo=i.OutPreItemCargoNo Where i.OutPreMainID=? Order By i.OutPreItemMatch1No, i.OutPreItemID")
        End Function

        Public Function MakeCheckReportNewLOG(ByRef bk As HSSFWorkbook, ByVal lOutPreMainID As Integer, ByVal iEDIType As Integer, ByRef strOutFileName As String) As Boolean
            ' The left joins run through item detail, pallet detail and pallet. An item allocated
            ' from several pallets gives one row per detail, with its own quantity repeated on
            ' each. An item with no detail gives one row with an empty location and location
            ' quantity.
            Return MakeSheet(bk, lOutPreMainID, iEDIType, strOutFileName, {"货物编号", "货物名称", "件数", "库位", "库位件数"},
                "Select i.OutPreItemCargoNo, coalesce(t.MaterialNameC, i.OutPreItemCargoName), i.OutPreItemQty, p.LocationNo, d.OutPreItemDtlQty " &
                "From WMSOutPreItem i Left Join MTMaterial t On t.MaterialNo=i.OutPreItemCargoNo Left Join WMSOutPreItemDtl d On d.OutPreItemID=i.OutPreItemID " &
                "Left Join WMSPalletDtl pd On pd.PalletDtlID=d.PalletDtlID Left Join WMSPallet p On p.PalletID=pd.PalletID Where i.OutPreMainID=? Order By i.OutPreItemID, p.LocationNo")
        End Function

        Private Function MakeSheet(ByRef bk As HSSFWorkbook, ByVal lOutPreMainID As Integer, ByVal iEDIType As Integer, ByRef strOutFileName As String,
                                   ByVal aHead() As String, ByVal strSQL As String) As Boolean
            Dim oMain As New WMSOutPreMain
            oMain.SetService(m_objService)
            oMain.LoadFromDB(lOutPreMainID)
            ' The name falls back to the numeric ID when the flow number is empty. For example,
            ' order 57 with no flow number and EDI type 2 gives Check_57_2.xls.
            strOutFileName = "Check_" & If(oMain.OutPreMainFlowNo = "", CStr(lOutPreMainID), oMain.OutPreMainFlowNo) & "_" & iEDIType & ".xls"
            ' bk is ByRef, so the caller receives this new workbook and any workbook passed in is
            ' replaced.
            bk = New HSSFWorkbook()
            ' The order ID is bound to the single ? placeholder that each of the three queries
            ' has.
            WriteSheet(bk, "Check", aHead, m_objService.DB_CmdTable(strSQL, lOutPreMainID))
            ' Once it gets here the result is always True; exceptions from loading or querying are
            ' not caught and reach the caller.
            Return True
        End Function

        ''' <summary>A sheet of a workbook: the heads in row 0, then a row per table row (numbers as numbers).</summary>
        Friend Shared Sub WriteSheet(ByVal bk As HSSFWorkbook, ByVal strSheet As String, ByVal aHead() As String, ByVal oTable As DataTable)
            Dim oSheet As ISheet = bk.CreateSheet(strSheet)
            Dim oRow As IRow = oSheet.CreateRow(0)
            For i As Integer = 0 To aHead.Length - 1
                oRow.CreateCell(i).SetCellValue(aHead(i))
            Next
            ' Row 0 holds the heads, so table row r goes to sheet row r + 1.
            For r As Integer = 0 To oTable.Rows.Count - 1
                oRow = oSheet.CreateRow(r + 1)
                For c As Integer = 0 To oTable.Columns.Count - 1
                    Dim o As Object = oTable.Rows(r)(c)
                    ' A null field becomes an empty text cell, so the row still has a cell in that
                    ' column.
                    If IsDBNull(o) Then
                        oRow.CreateCell(c).SetCellValue("")
                    ElseIf TypeOf o Is Date Then
                        ' The Date test comes before the numeric test. Dates are written as
                        ' yyyy-MM-dd text, not as Excel date values.
                        oRow.CreateCell(c).SetCellValue(CDate(o).ToString("yyyy-MM-dd"))
                    ElseIf IsNumeric(o) AndAlso Not TypeOf o Is String Then
                        oRow.CreateCell(c).SetCellValue(CDbl(o))
                    Else
                        ' Every other value, for example a Boolean, is written as its string form.
                        oRow.CreateCell(c).SetCellValue(CStr(o))
                    End If
                Next
            Next
        End Sub
    End Class
End Namespace
