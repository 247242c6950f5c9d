Imports System
Imports System.Web
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.SS.Util
Imports NPOI.SS.UserModel
Imports NPOI.HSSF
Imports AWBase

''' <summary>
''' Builds an Excel 97-2003 (.xls) workbook of confirmed, still-uncollected receivable charges on
''' locked jobs and streams it to the browser as a download. Page_Load turns the request into one
''' extra SQL condition and passes it to both builders, so every query on every sheet uses the same
''' filter. ImPortExcel runs first and adds one summary sheet per currency, with departments as rows
''' and bill-making months as columns. ImPortACCExl then appends a detail sheet with one row per
''' charge. GetCurr turns numeric currency codes into sheet names and currency cells.
''' </summary>
Public Class JobUncollectedExl
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Both fields are filled once per request in Page_Load: lSql holds the Base64-decoded MatchSQL
    ''' parameter and lTSQL the checked StrSQL parameter.
    ''' </summary>
    Public lSql, lTSQL As String
    ''' <summary>
    ''' Builds the workbook and writes it into the response; any failure in writing the file is
    ''' logged and replaced by a script that closes the parent dialog.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' This closing script is written before anything else, so a request that produces no file
        ' still closes the popup window that opened it.
        Response.Write("<script>window.close();</script>")

        Dim oWorkbook As New NPOI.HSSF.UserModel.HSSFWorkbook
        ' MatchSQL arrives Base64-encoded; after decoding it is still URL-encoded, which the next
        ' step undoes.
        lSql = G_objService.SB_Base64Decode(Request("MatchSQL"))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))
        ' The combined condition is appended directly after fixed WHERE clauses and, in the
        ' summary queries, before GROUP BY, so it must be a fragment that continues a WHERE clause
        ' (for example one starting with " and ") or be empty.
        Dim strAttSQL As String = G_objService.SB_CheckAttSQL(HttpUtility.UrlDecode(lSql)) + lTSQL

        ' The summary sheets are created first so they come before the detail sheet in the
        ' workbook's tab order.
        ImPortExcel(strAttSQL, oWorkbook)
        ImPortACCExl(strAttSQL, oWorkbook)
        Dim FileName As String = "已锁job应收未收.xls"
        If oWorkbook Is Nothing Then Exit Sub
        Try

            ' Clearing drops any buffered output, including the close-window script, so only the
            ' workbook bytes and its headers reach the client.
            Response.Clear()
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The file name contains non-ASCII characters, so it is URL-encoded as UTF-8 to
            ' survive the Content-Disposition header.
            Response.AddHeader("Content-Disposition", "attachment;filename=" + HttpUtility.UrlEncode(FileName, System.Text.Encoding.UTF8))
            ' NPOI serialises the whole in-memory workbook straight into the response stream.
            oWorkbook.Write(Response.OutputStream)
            Response.Flush()
            ' After the flush, suppressing content stops the page's own markup from being appended
            ' to the downloaded .xls bytes.
            Response.SuppressContent = True
        Catch ex As Exception
            ' On failure the partial download is discarded and replaced by an HTML script that
            ' closes the dialog in the parent frame.
            G_objService.Sys_WriteDebug("ex", ex.Message)
            Response.Clear()
            Response.ClearHeaders()
            Response.ContentType = "text/html"
            Response.Write("<script>parent.G_DialogClose();</script>")
        End Try
        oWorkbook = Nothing
    End Sub
    ''' <summary>
    ''' For each currency that has outstanding receivables, adds a sheet named by GetCurr. Row 0 is
    ''' a merged title, row 1 holds the headers (department, currency, one column per year-month,
    ''' total), and then there is one row per department followed by a totals row. Every query
    ''' repeats the same base filter plus strAttSQL, so the month columns, the department rows and
    ''' the totals describe the same set of charges. Exceptions during the data rows are logged and
    ''' rethrown to Page_Load.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Base filter shared by all queries here: locked bills (MBLCloseFlag=1), receivable side
        ' (CreditDebitType=1), confirmed, a positive unsettled remainder (TotalFeeAmount minus
        ' OverFeeAmount), InnerFeeType not 2 and AccountType not 3.
        Dim strCurSQL As String = " select distinct SvcAccount.CurrencyType from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=1"
        ' The bitwise AND with Power(2,13), which is 8192, drops fee objects whose ObjTypeIdx has
        ' bit 13 set.
        strCurSQL = strCurSQL + " and SvcAccount.CreditDebitType=1 and SvcAccount.ConfirmFlag=1 and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3 and (MTObject.ObjTypeIdx  & Power(2,13))=0 "
        strCurSQL = strCurSQL + strAttSQL

        ' Each distinct currency code returned becomes one sheet, so an empty result adds no
        ' summary sheets at all.
        Dim tdt As DataTable = G_objService.DB_ExecSelectSQLTable(strCurSQL, False)
        If tdt.Rows.Count > 0 Then
            ' The raw currency code from column 0 is also quoted into the later per-currency
            ' queries, so a sheet's name and data come from the same code.
            For i As Integer = 0 To tdt.Rows.Count - 1
                '将信息写入Excel
                Dim oSheet As NPOI.SS.UserModel.ISheet = oWork.CreateSheet(GetCurr(CInt(G_objService.SB_MyVal(tdt.Rows(i)(0).ToString()))))
                Dim oRow As NPOI.SS.UserModel.IRow = oSheet.CreateRow(0)                  '行

                ' Row heights are in 1/20 point: 32*30 = 960, or 48 pt, for the title row.
                oRow.Height = 32 * 30
                Dim oCellStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                oCellStyle.Alignment = HorizontalAlignment.Center
                oCellStyle.VerticalAlignment = VerticalAlignment.Center
                oCellStyle.WrapText = True '自动换行
                Dim oFont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                oFont.Boldweight = System.Int16.MaxValue
                ' Font height is in 1/20 point: 18*15 = 270, or 13.5 pt.
                oFont.FontHeight = 18 * 15
                oFont.FontName = "Arial Black"
                oCellStyle.SetFont(oFont)  '文字
                ' The distinct year/month pairs of MakingDate decide how many month columns this
                ' currency's sheet has. The same table, tdt2, later drives the headers, the SUM
                ' expressions and the cell writes, so all three stay in the same order.
                Dim lsql2 As String = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"
                lsql2 = lsql2 + "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
                ' Dates not after 1900-01-01 are excluded, so placeholder dates do not create a
                ' month column.
                lsql2 = lsql2 + "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=1 and SvcAccount.OverFlag<>1  " +
                    " and SvcAccount.CreditDebitType=1 and SvcAccount.ConfirmFlag=1 and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3 and (MTObject.ObjTypeIdx  & Power(2,13))=0   " +
                    " and SvcHBill.MakingDate>'1900-01-01' and SvcAccount.CurrencyType='" + tdt.Rows(i)(0).ToString() + "'" + strAttSQL
                Dim tdt2 As DataTable = G_objService.DB_ExecSelectSQLTable(lsql2, False)
                If tdt2.Rows.Count > 0 Then
                    ' With n month pairs the sheet has columns 0 to n+2: department, currency, n
                    ' months and the total. The loop bound of Count + 2 therefore sets the width
                    ' of every one of those columns, for example columns 0 to 5 when n = 3.
                    For j As Integer = 0 To tdt2.Rows.Count + 2

                        ' The width is in 1/256 of a character: 75*60 = 4500, or about 17.6
                        ' characters.
                        oSheet.SetColumnWidth(j, 75 * 60)
                    Next

                End If
                Dim tQDT As DataTable = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MakingDate),MAX(SvcHBill.MakingDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=1 and SvcAccount.CreditDebitType=1 and SvcAccount.ConfirmFlag=1 and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3 and (MTObject.ObjTypeIdx  & Power(2,13))=0 " +
                                                                   " and SvcHBill.MakingDate>'1900-01-01' and svcaccount.CurrencyType='" + tdt.Rows(i)(0).ToString() + "'" + strAttSQL, False)

                ' The title row is merged across every used column, 0 to n+2, so it stays aligned
                ' with the header row whatever the number of months. The freeze pane set just
                ' below keeps the first two rows and columns visible while scrolling.
                oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, tdt2.Rows.Count + 2))
                Dim oCell As NPOI.SS.UserModel.ICell = oRow.CreateCell(0)

                oCell.SetCellValue("已锁job应收未收")
                oCell.CellStyle = oCellStyle


                '冻结窗格 
                oSheet.CreateFreezePane(2, 2, 2, 2)

                ' Header style: centred, wrapped, medium border on all sides, 10 pt bold Arial,
                ' shared by every cell of row 1.
                Dim oCellStylet As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                Dim oFontt As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                oCellStylet.Alignment = HorizontalAlignment.Center
                oCellStylet.VerticalAlignment = VerticalAlignment.Center
                oCellStylet.WrapText = True '自动换行
                oCellStylet.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
                oCellStylet.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
                oCellStylet.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
                oCellStylet.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium


                oFontt.Boldweight = System.Int16.MaxValue
                oFontt.FontHeight = 20 * 10
                oFontt.FontName = "Arial"
                oCellStylet.SetFont(oFontt)  '文字

                oRow = Nothing

                ' Row 1 is the header row, so data rows start at row 2, matching the two frozen
                ' rows.
                oRow = oSheet.CreateRow(1)
                oRow.Height = 30 * 40
                oCell = Nothing
                oCell = oRow.CreateCell(0)


                oCell.SetCellValue("业务部门")
                oCell.CellStyle = oCellStylet
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("币种")
                oCell.CellStyle = oCellStylet
                Dim strAtt = ""
                ' When tdt2 is empty, no month headers or SUM columns are produced, and the total
                ' still lands in column 2 because it is placed at Count + 2.
                If tdt2.Rows.Count > 0 Then
                    For j As Integer = 0 To tdt2.Rows.Count - 1
                        Dim strAtts As String = ""
                        ' The month is zero-padded so the labels read as yyyymm: year 2023 and
                        ' month 3 give "202303", while month 11 gives "202311".
                        If G_objService.SB_MyVal(tdt2.Rows(j)(1)) < 10 Then
                            strAtts = G_objService.SB_MyVal(tdt2.Rows(j)(0).ToString()) & "0" & G_objService.SB_MyVal(tdt2.Rows(j)(1).ToString())
                        Else
                            strAtts = G_objService.SB_MyVal(tdt2.Rows(j)(0).ToString()) & G_objService.SB_MyVal(tdt2.Rows(j)(1).ToString())
                        End If
                        ' Each month pair adds one conditional SUM, with a trailing comma, that
                        ' totals the unsettled remainder only for rows in that year and month. The
                        ' j-th expression becomes result column j+2, lining up with header cell
                        ' j+2.
                        strAtt = strAtt & "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(tdt2.Rows(j)(0).ToString()) & " and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(tdt2.Rows(j)(1).ToString()) & " then (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) else 0 end),"
                        oCell = Nothing
                        oCell = oRow.CreateCell(j + 2)
                        oCell.SetCellValue(strAtts)
                        oCell.CellStyle = oCellStylet
                    Next

                End If
                oCell = Nothing
                ' The total header takes the column after the last month, the same index the data
                ' loop uses for the overall SUM.
                oCell = oRow.CreateCell(tdt2.Rows.Count + 2)
                oCell.SetCellValue("合计")
                oCell.CellStyle = oCellStylet
                ' The generated SELECT returns the section name in column 0, the currency in
                ' column 1, one column per month from 2 to n+1, and the overall remainder in
                ' column n+2. That is why the cell loops below read the result by those indices.
                Dim strSQL As String = "select MTSection.SectionNameC,SvcAccount.CurrencyType," + strAtt
                strSQL = strSQL & "sum(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
                ' Unlike the currency list, this query and the month query also require
                ' OverFlag<>1.
                strSQL = strSQL + "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=1 and SvcAccount.CreditDebitType=1 and SvcAccount.ConfirmFlag=1 and SvcAccount.OverFlag<>1  and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3 and (MTObject.ObjTypeIdx  & Power(2,13))=0   and svcaccount.CurrencyType='" + tdt.Rows(i)(0).ToString() + "'"
                strSQL = strSQL + strAttSQL
                ' Grouping by section and currency, with the currency fixed to one value, gives
                ' one row per department on this sheet.
                strSQL = strSQL + "  group by SectionNameC,SvcAccount.CurrencyType"

                Dim oCellStyle1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                Dim oFont1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                oCellStyle1.Alignment = HorizontalAlignment.Center
                oCellStyle1.VerticalAlignment = VerticalAlignment.Center
                oCellStyle1.WrapText = True '自动换行
                oFont1.Boldweight = System.Int16.MaxValue
                oFont1.FontHeight = 20 * 10
                oFont1.FontName = "Arial"
                oCellStyle1.SetFont(oFont1)  '文字
                Dim style11 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                ' Numeric cells use the built-in "0.00" format, so amounts show two decimals
                ' without a border.
                style11.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
                Try
                    ' Department rows come from this table, and the totals row from oDtSVC1 below.
                    Dim oDtSVC As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                    Dim intsvc As Integer = 0
                    ' The same month SUMs grouped only by currency, with an empty first column,
                    ' give a single totals row whose column positions match the department rows.
                    Dim strcur As String = "select '',SvcAccount.CurrencyType," + strAtt
                    strcur = strcur & "SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
                    strcur = strcur + " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=1 and SvcAccount.CreditDebitType=1 and SvcAccount.ConfirmFlag=1 and SvcAccount.OverFlag<>1  and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3 and (MTObject.ObjTypeIdx  & Power(2,13))=0   and svcaccount.CurrencyType='" + tdt.Rows(i)(0).ToString() + "'"
                    strcur = strcur + strAttSQL
                    strcur = strcur + " group by SvcAccount.CurrencyType"
                    Dim oDtSVC1 As DataTable = G_objService.DB_ExecSelectSQLTable(strcur, False)
                    Dim intsvc1 As Integer = 0
                    ' If no department rows come back, the loop body never runs, so neither data
                    ' rows nor the totals row are written.
                    For k As Integer = 0 To oDtSVC.Rows.Count - 1
                        ' Data rows start at row 2, under the title and header rows.
                        oRow = oSheet.CreateRow(k + 2)
                        oRow.Height = 20 * 40
                        oCell = Nothing
                        oCell = oRow.CreateCell(0)
                        oCell.SetCellValue(oDtSVC.Rows(k)(0).ToString())
                        oCell.CellStyle = oCellStyle1
                        oCell = Nothing
                        oCell = oRow.CreateCell(1)
                        ' The currency code is passed through SB_MyVal before CInt, and GetCurr
                        ' turns it into its text code.
                        oCell.SetCellValue(GetCurr(CInt(G_objService.SB_MyVal(oDtSVC.Rows(k)(1).ToString()))))
                        oCell.CellStyle = oCellStyle1
                        If tdt2.Rows.Count > 0 Then
                            For j As Integer = 0 To tdt2.Rows.Count - 1
                                oCell = Nothing
                                oCell = oRow.CreateCell(j + 2)
                                ' Each month cell reads result column j+2, the SUM built for month
                                ' j, and stores the value through SB_MyVal so it lands as a
                                ' number, not text.
                                oCell.SetCellValue(G_objService.SB_MyVal(oDtSVC.Rows(k)(j + 2).ToString()))
                                oCell.CellStyle = style11
                            Next
                        End If
                        oCell = Nothing
                        oCell = oRow.CreateCell(tdt2.Rows.Count + 2)
                        ' Column n+2 holds the unconditional SUM, which is the department's total
                        ' across all months.
                        oCell.SetCellValue(G_objService.SB_MyVal(oDtSVC.Rows(k)(tdt2.Rows.Count + 2).ToString()))
                        oCell.CellStyle = style11
                        ' After the last department row, the totals row goes directly below it at
                        ' row k+3.
                        If k = oDtSVC.Rows.Count - 1 Then
                            ' The totals row writes a label in column 0, then the month and
                            ' overall sums; column 1 is left without a currency.
                            oRow = oSheet.CreateRow(k + 3)
                            oRow.Height = 20 * 40
                            oCell = Nothing
                            oCell = oRow.CreateCell(0)
                            oCell.SetCellValue("合计：")
                            oCell.CellStyle = oCellStyle1
                            If tdt2.Rows.Count > 0 Then
                                For j As Integer = 0 To tdt2.Rows.Count - 1
                                    oCell = Nothing
                                    oCell = oRow.CreateCell(j + 2)
                                    ' oDtSVC1 is grouped by a single fixed currency, so its row 0
                                    ' holds the sheet-wide sum for each month.
                                    oCell.SetCellValue(G_objService.SB_MyVal(oDtSVC1.Rows(0)(j + 2).ToString()))
                                    oCell.CellStyle = style11
                                Next
                            End If
                            oCell = Nothing
                            oCell = oRow.CreateCell(tdt2.Rows.Count + 2)
                            ' The grand total of the sheet, equal to the sum of every department's
                            ' total column.
                            oCell.SetCellValue(G_objService.SB_MyVal(oDtSVC1.Rows(0)(tdt2.Rows.Count + 2).ToString()))
                            oCell.CellStyle = style11
                        End If
                    Next
                Catch ex As Exception
                    ' The error is logged under a fixed tag and rethrown, so Page_Load's handler
                    ' decides what the client receives.
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    Throw ex
                End Try
                oSheet = Nothing

            Next
        End If
    End Sub
    ''' <summary>
    ''' Appends one detail sheet listing every matching receivable charge with its job, dates,
    ''' settlement party, amounts, departments, invoice and write-off data. It uses a 24-column
    ''' layout: a merged title in row 0, headers in row 1, and one row per charge from row 2. The
    ''' filter differs from the summary sheets: bills must not be deleted, and locked-bill and
    ''' fee-object bit conditions are not applied here, so its row set is not limited to what the
    ''' summaries count.
    ''' </summary>
    Public Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' The sheet is always created, even when the query returns no rows, leaving only the title
        ' and header rows.
        Dim oSheetsdfsdf As NPOI.SS.UserModel.ISheet = oWork.CreateSheet("费用详情表")                 '工作单
        Dim oRow As NPOI.SS.UserModel.IRow = oSheetsdfsdf.CreateRow(0)                  '行
        Dim oCellsadf As NPOI.SS.UserModel.ICell                                 '单元格

        Dim oCellSytlesfd As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim oFontsffd As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        oCellSytlesfd.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        oCellSytlesfd.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        oCellSytlesfd.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        oCellSytlesfd.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        oCellSytlesfd.VerticalAlignment = VerticalAlignment.Center   '文字  居中

        ' The title is merged only over columns 0 to 6, not across all 24 columns.
        oSheetsdfsdf.AddMergedRegion(New CellRangeAddress(0, 0, 0, 6))             '合并单元格

        oCellsadf = oRow.CreateCell(0)
        oCellsadf.SetCellValue("费用数据明细表")
        oCellsadf.CellStyle = oCellSytlesfd

        ' All 24 columns, 0 to 23, get the same width of 4500 units, or about 17.6 characters.
        oSheetsdfsdf.SetColumnWidth(0, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(1, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(2, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(3, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(4, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(5, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(6, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(7, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(8, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(9, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(10, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(11, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(12, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(13, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(14, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(15, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(16, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(17, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(18, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(19, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(20, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(21, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(22, 75 * 60)
        oSheetsdfsdf.SetColumnWidth(23, 75 * 60)


        ' Header style matches the summary sheets: centred, wrapped, medium borders, 10 pt bold
        ' Arial.
        Dim oCellStyles As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim oFonts As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        oCellStyles.Alignment = HorizontalAlignment.Center
        oCellStyles.VerticalAlignment = VerticalAlignment.Center
        oCellStyles.WrapText = True '自动换行
        oCellStyles.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        oCellStyles.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        oCellStyles.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        oCellStyles.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        oFonts.Boldweight = System.Int16.MaxValue
        oFonts.FontHeight = 20 * 10
        oFonts.FontName = "Arial"
        oCellStyles.SetFont(oFonts)  '文字

        oRow = Nothing
        ' Row 1 holds the 24 headers; their order must match the column order of the SELECT built
        ' below.
        oRow = oSheetsdfsdf.CreateRow(1)
        oRow.Height = 30 * 40
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(0)
        oCellsadf.SetCellValue("工作号")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(1)
        oCellsadf.SetCellValue("业务时间")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(2)
        oCellsadf.SetCellValue("月份")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(3)
        oCellsadf.SetCellValue("结算单位")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(4)
        oCellsadf.SetCellValue("币种")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(5)
        ' Column 5 is the amount already written off (OverFeeAmount), and column 6 is the amount
        ' still open (TotalFeeAmount minus OverFeeAmount).
        oCellsadf.SetCellValue("已核销金额")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(6)
        ' The remaining headers follow the SELECT order: offices, profit centre, departments,
        ' invoice and dates, write-off number, fee name, amounts, lock date and note.
        oCellsadf.SetCellValue("未核销金额")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(7)
        oCellsadf.SetCellValue("接单分公司")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(8)
        oCellsadf.SetCellValue("操作分公司")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(9)
        oCellsadf.SetCellValue("利润中心")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(10)
        oCellsadf.SetCellValue("业务部门")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(11)
        oCellsadf.SetCellValue("操作部门")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(12)
        oCellsadf.SetCellValue("税务发票号")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(13)
        oCellsadf.SetCellValue("对账日期")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(14)
        oCellsadf.SetCellValue("开票日期")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(15)
        oCellsadf.SetCellValue("核销日期")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(16)
        oCellsadf.SetCellValue("核销单编号")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(17)
        oCellsadf.SetCellValue("费用名称")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(18)
        ' Receivable and payable are split by CreditDebitType, 1 or 0. Because the WHERE clause
        ' keeps only CreditDebitType=1, the payable columns always come out as 0.
        oCellsadf.SetCellValue("应收")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(19)
        oCellsadf.SetCellValue("应付")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(20)
        oCellsadf.SetCellValue("本位币应收")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(21)
        oCellsadf.SetCellValue("本位币应付")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(22)
        oCellsadf.SetCellValue("锁定日期")
        oCellsadf.CellStyle = oCellStyles
        oCellsadf = Nothing
        oCellsadf = oRow.CreateCell(23)
        oCellsadf.SetCellValue("备注")
        oCellsadf.CellStyle = oCellStyles

        Dim oCellStylesdfsdf As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim oFontsf As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        oCellStylesdfsdf.Alignment = HorizontalAlignment.Center
        oCellStylesdfsdf.VerticalAlignment = VerticalAlignment.Center
        oCellStylesdfsdf.WrapText = True '自动换行

        oFontsf.Boldweight = System.Int16.MaxValue
        oFontsf.FontHeight = 20 * 10
        oFontsf.FontName = "Arial"
        oCellStylesdfsdf.SetFont(oFontsf)  '文字

        ' The business date is chosen per bill: ETDDate when ImExType is 0, otherwise MakingDate
        ' when airseatype is 3, otherwise ETADate. Style 23 formats it as yyyy-mm-dd, and the left
        ' 7 characters of style 21 give the yyyy-mm month.
        Dim strSQL As String = "select MasterCode,Convert(varchar(100),(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),23),left(convert(varchar,(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),21),7),obj.ObjectNameC, SvcAccount.CurrencyType, " +
            " (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC,cosse.SectionNameC, MTSection.SectionNameC,ses.SectionNameC, SvcAccount.InvoiceCode, SvcAccount.FinOverDate, SvcAccount.PrintDate, SvcAccount.OverDate,dbo.Fun_FMSFinvoercode(SvcAccount.AccountID) , MTFeeType.FeeTypeNameC, "

        ' Local-currency amounts are TotalFeeAmount times ExchangeRate, with zero or negative
        ' rates treated as 0. For example, 100 at rate 7.1 gives 710, while 100 at rate 0 gives 0.
        strSQL = strSQL & "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),"
        ' Inner joins require a matching order customer and account. The fee note, fee object,
        ' departments, sections and fee type are left-joined, so missing lookups show as empty
        ' cells rather than dropping the row.
        strSQL = strSQL + " SvcHBill.MBLClosedate,SvcOrderFee.OrderFeeNote from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        strSQL = strSQL + "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTSection cosse on cosse.SectionNo=svcaccount.Costcenter"
        ' HBillID>0 and DeleteFlag<>1 keep only real, undeleted bills, and the remaining
        ' conditions keep confirmed receivables with an open remainder.
        strSQL = strSQL + " where  SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 and SvcAccount.CreditDebitType=1 and SvcAccount.ConfirmFlag=1 and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3 "
        ' The shared request condition is appended last, with no GROUP BY after it, so a fragment
        ' continuing the WHERE clause is required here too.
        strSQL = strSQL + strAttSQL
        ' Each returned row becomes one sheet row, in whatever order the database returns them,
        ' since there is no ORDER BY.
        Dim tdt As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        Dim style11 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        style11.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Try
            ' Data rows start at row 2, under the title and header rows, one per charge.
            For i As Integer = 0 To tdt.Rows.Count - 1             '明细单
                '将信息写入Excel
                oRow = oSheetsdfsdf.CreateRow(i + 2)
                ' 20*40 = 800 twentieths of a point, or 40 pt per data row.
                oRow.Height = 20 * 40

                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(0)
                ' Every detail value is written with ToString, so dates and amounts are stored as
                ' text cells rather than numbers.
                oCellsadf.SetCellValue(tdt.Rows(i)(0).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf

                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(1)
                oCellsadf.SetCellValue(tdt.Rows(i)(1).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf

                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(2)
                oCellsadf.SetCellValue(tdt.Rows(i)(2).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(3)
                oCellsadf.SetCellValue(tdt.Rows(i)(3).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(4)
                ' The currency column is converted with CInt directly, without the SB_MyVal step
                ' used on the summary sheets, and then named by GetCurr.
                oCellsadf.SetCellValue(GetCurr(CInt(tdt.Rows(i)(4).ToString())))
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(5)
                ' Written-off amount, from OverFeeAmount.
                oCellsadf.SetCellValue(tdt.Rows(i)(5).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(6)
                ' Open amount, the same remainder the summary sheets add up.
                oCellsadf.SetCellValue(tdt.Rows(i)(6).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(7)
                oCellsadf.SetCellValue(tdt.Rows(i)(7).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(8)
                oCellsadf.SetCellValue(tdt.Rows(i)(8).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(9)
                oCellsadf.SetCellValue(tdt.Rows(i)(9).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(10)
                oCellsadf.SetCellValue(tdt.Rows(i)(10).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(11)
                oCellsadf.SetCellValue(tdt.Rows(i)(11).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(12)
                oCellsadf.SetCellValue(tdt.Rows(i)(12).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(13)
                oCellsadf.SetCellValue(tdt.Rows(i)(13).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(14)
                oCellsadf.SetCellValue(tdt.Rows(i)(14).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(15)
                oCellsadf.SetCellValue(tdt.Rows(i)(15).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(16)
                oCellsadf.SetCellValue(tdt.Rows(i)(16).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(17)
                oCellsadf.SetCellValue(tdt.Rows(i)(17).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(18)
                ' Columns 18 to 21 are the receivable, payable and local-currency pairs computed
                ' in the SELECT.
                oCellsadf.SetCellValue(tdt.Rows(i)(18).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(19)
                oCellsadf.SetCellValue(tdt.Rows(i)(19).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(20)
                ' Local-currency receivable, using the rate rule above.
                oCellsadf.SetCellValue(tdt.Rows(i)(20).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(21)
                oCellsadf.SetCellValue(tdt.Rows(i)(21).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(22)
                ' Column 22 is the bill's MBLClosedate, and column 23 is the order fee note, which
                ' is empty when no SvcOrderFee row joined.
                oCellsadf.SetCellValue(tdt.Rows(i)(22).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
                oCellsadf = Nothing
                oCellsadf = oRow.CreateCell(23)
                oCellsadf.SetCellValue(tdt.Rows(i)(23).ToString())
                oCellsadf.CellStyle = oCellStylesdfsdf
            Next

        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try

        oSheetsdfsdf = Nothing

    End Sub
    '获得币种
    Public Function GetCurr(ByVal lnum As Integer) As String
        ' The result starts as the empty string, so any code outside 0 to 15 returns "", both as a
        ' sheet name and as a currency cell.
        GetCurr = ""
        ' Maps codes 0 to 15 to three-letter currency codes: for example 0 gives RMB, 1 gives USD
        ' and 15 gives NOK.
        Select Case lnum
            Case 0
                GetCurr = "RMB"
            Case 1
                GetCurr = "USD"
            Case 2
                GetCurr = "HKD"
            Case 3
                GetCurr = "EUR"
            Case 4
                GetCurr = "JPY"
            Case 5
                GetCurr = "GBP"
            Case 6
                GetCurr = "AUD"
            Case 7
                GetCurr = "SGD"
            Case 8
                GetCurr = "TWD"
            Case 9
                GetCurr = "CHF"
            Case 10
                GetCurr = "SEK"
            Case 11
                GetCurr = "DKK"
            Case 12
                GetCurr = "CAD"
            Case 13
                GetCurr = "ZAR"
            Case 14
                GetCurr = "NZD"
            Case 15
                GetCurr = "NOK"
        End Select
    End Function

End Class
