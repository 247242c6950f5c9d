Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports NPOI.HSSF.UserModel
Imports NPOI.HPSF
Imports NPOI.SS.UserModel
Imports NPOI.POIFS
Imports NPOI.Util
''' <summary>
''' Page that builds the business entertainment expense workbook in memory as a binary .xls and
''' sends it as a download in the same response.
''' </summary>
Public Class HospitalityDetailcopy
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Page_Load stores the raw MatchSQL request value here before passing it on. ASP.NET creates a
    ''' new page object for every request, so the value is never shared between requests.
    ''' </summary>
    Public lSql, lTSQL As String

    ''' <summary>
    ''' Each load builds a new workbook from the MatchSQL period. It then clears the buffered
    ''' response and streams the workbook as an attachment, so the browser receives a file rather
    ''' than a page.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' This script is written before Response.Clear. When output is buffered, Clear discards
        ' it, so it never precedes the workbook bytes.
        Response.Write("<script>window.close();</script>")
        ' The workbook exists only in memory. ImPortExcelcopy adds its single sheet to this
        ' object, and Write below turns it into .xls bytes. The .xls format holds at most 65536
        ' rows on one sheet, which caps how many lines one report can place.
        Dim oWork As New NPOI.HSSF.UserModel.HSSFWorkbook
        ' Raw request value. Only its first four and last two characters are used, after ToPeriod
        ' normalises them.
        lSql = Request.Item("MatchSQL")
        ' The workbook is built outside the Try below, so a bad MatchSQL value or a failing query
        ' ends the request with an exception instead of a logged message.
        Call ImPortExcelcopy(lSql, oWork)
        ' This name is used only for the download header. The sheet inside the file is named
        ' separately by the build method.
        Dim ltitle As String = "业务招待费新.xls"
        ' ImPortExcelcopy takes oWork ByRef, so this test looks at whatever reference that method
        ' leaves in the variable after building the sheet.
        If oWork Is Nothing Then
            Exit Sub
        End If
        Try
            ' Clear removes anything already buffered so that the body starts with the workbook.
            ' Everything written to the response before this point is lost.
            Response.Clear()
            ' The spreadsheet MIME type, together with the attachment header below, makes the
            ' browser offer the bytes as a download instead of trying to render them.
            Response.ContentType = "application/x-excel"
            ' The workbook goes straight to OutputStream below, which bypasses ContentEncoding.
            ' This setting only affects text written with Response.Write.
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The file name is percent-encoded as UTF-8 so the Chinese characters can travel in an
            ' ASCII header.
            Response.AddHeader("Content-Disposition", "attachment;filename=" + System.Web.HttpUtility.UrlEncode(ltitle, System.Text.Encoding.UTF8))
            ' Write serialises the whole workbook into the response stream in one call, including
            ' every style and font record the builder created. The headers must already be set by
            ' then.
            oWork.Write(Me.Response.OutputStream)
            ' Flush sends the headers and the buffered workbook bytes to the client before output
            ' is suppressed on the next line.
            Response.Flush()
            ' Once SuppressContent is set, later output is not sent. The script written next
            ' therefore never reaches the client, and the body stays the workbook alone.
            Response.SuppressContent = True
            Response.Write("<script>parent.G_DialogClose();</script>")
        Catch ex As Exception
            ' Only the exception message is logged and the exception is not rethrown. A failure
            ' partway through writing can leave the client with a partial file.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        ' Releases the page's reference to the workbook after its bytes are written. Nothing else
        ' in the page reads it afterwards.
        oWork = Nothing
    End Sub
    ''' <summary>
    ''' Builds the sheet from a fixed list of section numbers, each printed under a hard-coded
    ''' caption. Every block runs one detail query and, when that query has lines, two total queries
    ''' with the same section filter.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        ' Normalising comes first, so a malformed period throws from ToPeriod before any sheet is
        ' created. It also throws before any of the up to 57 queries across the 19 blocks below
        ' runs.
        strAttSQL = ToPeriod(strAttSQL)
        ' Every row this method writes goes onto this one sheet. Row 0 holds the title, and each
        ' block is placed below it by row index.
        Dim workSheet1 As ISheet = oWork.CreateSheet("业务招待费")
        'row1
        Dim lrow As IRow = workSheet1.CreateRow(0)
        ' oCell is reused for every cell. Setting it to Nothing before each CreateCell only clears
        ' the local variable, and the cell already created stays in its row.
        Dim oCell As ICell
        ' The dotted-border style is used only for the title cell. Styles and fonts are
        ' workbook-wide objects in .xls, so each CreateCellStyle and CreateFont adds one record to
        ' the file.
        Dim cellStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim cellFont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        '设置单元格上边框为点线
        cellStyle.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        '设置单元格下边框为点线
        cellStyle.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        cellStyle.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        cellStyle.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        ' The title text is centred vertically, and horizontal alignment is left at the default.
        cellStyle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim cellStyle2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim cellFont2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        '设置单元格居中
        cellStyle2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        '设置单元格垂直居中
        cellStyle2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        '设置单元格自动换行
        cellStyle2.WrapText = True
        cellStyle2.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellStyle2.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellStyle2.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellStyle2.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellFont2.Boldweight = 32767
        ' Font height is in twentieths of a point, so 10 * 20 gives 10 pt.
        cellFont2.FontHeight = 10 * 20
        cellFont2.FontName = "Arial"
        cellStyle2.SetFont(cellFont2)

        ' cellStyle1 formats every header row ("月份", caption, blank, "支出"). It centres text both
        ' ways and wraps it, so a long caption wraps inside the wide column B.
        Dim cellStyle1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim cellFont1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        '设置单元格居中
        cellStyle1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        '设置单元格垂直居中
        cellStyle1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        '设置单元格自动换行
        cellStyle1.WrapText = True
        cellFont1.Boldweight = 32767
        cellFont1.FontHeight = 10 * 20
        cellFont1.FontName = "Arial"
        ' Attaching the font to the style is what carries the font settings above to the header
        ' cells, because cells refer only to styles.
        cellStyle1.SetFont(cellFont1)

        ' The title spans columns A to D of the first row. Only cell A1 holds the text.
        workSheet1.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, 3))
        '设置标题
        oCell = lrow.CreateCell(0)
        '标题
        oCell.SetCellValue("财务报告附注")
        ' Of all the cells written here, only the title gets the dotted style.
        oCell.CellStyle = cellStyle
        ' Column widths are in 1/256 of a character. 2250, 22500, 1500 and 4500 are about 8.8,
        ' 87.9, 5.9 and 17.6 characters.
        workSheet1.SetColumnWidth(0, 2250)
        workSheet1.SetColumnWidth(1, 22500)
        workSheet1.SetColumnWidth(2, 1500)
        workSheet1.SetColumnWidth(3, 4500)

        ' cellStyle3 goes on every amount in column D, detail and total rows alike. The text cells
        ' in those rows keep the default style.
        Dim cellStyle3 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        ' Built-in format "0.00" shows every amount with two decimals.
        cellStyle3.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim cellStyle4 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        cellStyle4.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        Dim lyear As String
        Dim lmonth As String
        ' Year is taken from the first four characters and month from the last two of the
        ' normalised period.
        lyear = Left(strAttSQL, 4)
        lmonth = Right(strAttSQL, 2)
        Dim lsql As String
        Dim lsql1, lsql2, lsql3 As String
        Dim dtTable, dtTable1, dtTable2 As DataTable
        Dim intInx As Integer
        Dim ltotal, ltotal1, ltotal2 As Decimal
        ' This is the lower bound of the year-to-date range: midnight on January 1 of the chosen
        ' year. For example, the period 202307 gives "2023-01-01 00:00:00.000".
        lsql = lyear & "-01-01 00:00:00.000"

        Dim lsql4, lsql5 As String
        ' This is the upper bound of the range. It starts empty, and exactly one branch below
        ' overwrites it.
        lsql5 = ""
        ' Last day of the chosen month is used as the year-to-date upper bound. For example,
        ' 202311 ends on the 30th.
        If Val(lmonth) = 1 Or Val(lmonth) = 3 Or Val(lmonth) = 5 Or Val(lmonth) = 7 Or Val(lmonth) = 8 Or Val(lmonth) = 10 Or Val(lmonth) = 12 Then
            ' The seven 31-day months end on the 31st. For example, 202308 gives "2023-08-31
            ' 23:59:59.999".
            lsql5 = lyear & "-" & lmonth & "-31 23:59:59.999"
        ElseIf Val(lmonth) = 4 Or Val(lmonth) = 6 Or Val(lmonth) = 9 Or Val(lmonth) = 11 Then
            ' The four 30-day months end on the 30th. For example, 202306 gives "2023-06-30
            ' 23:59:59.999".
            lsql5 = lyear & "-" & lmonth & "-30 23:59:59.999"
        Else
            ' This branch takes February and also any month number outside 1 to 12 that ToPeriod
            ' passed through. A year divisible by 4 gets the 29th, so 2024 gives 29 and 2023 gives
            ' 28.
            If Val(lyear) Mod 4 = 0 Then
                lsql5 = lyear & "-" & lmonth & "-29 23:59:59.999"
            Else
                lsql5 = lyear & "-" & lmonth & "-28 23:59:59.999"
            End If
        End If
        ' CDate turns lsql5 back into a Date, and the concatenation converts that Date to text in
        ' the current culture's format. The lower bound stays in the fixed yyyy-MM-dd form. If
        ' lsql5 is not a real date, as with month 13, CDate throws InvalidCastException here.
        lsql4 = " and finvoucher.voucherdate>='" & lsql & "' " & " and finvoucher.voucherdate<='" & CDate(lsql5) & "' "


        ' lsql1 returns one row per fee line: its note, the section's Chinese name and the amount
        ' as debit minus credit. Only fee type 550208 on vouchers with VOverFlag 1 in the chosen
        ' year and month qualify. Each block appends its own section filter.
        lsql1 = "select FeeNote,MTSection.SectionNameC,VouDebitFee-VouCreditFee moneys from FinVoucherFee,FinVoucher,MTSection "
        ' The comma joins, with their conditions in WHERE, act as inner joins. A fee line appears
        ' only when its voucher and a matching MTSection row both exist.
        lsql1 &= " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo"
        lsql1 &= " and FinFeeTypeNo='550208'   and finvoucher.VOverFlag=1 " & " and year(finvoucher.voucherdate)='" & lyear & "'" & " and month(finvoucher.voucherdate)='" & lmonth & "' "

        ' lsql2 sums the same month's amounts with no GROUP BY. It returns one row whose value is
        ' NULL when no line matches, and Val later reads that as 0.
        lsql2 = "select sum(VouDebitFee-VouCreditFee) moneys from FinVoucherFee,FinVoucher,MTSection "
        lsql2 &= " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo "
        lsql2 &= " and FinFeeTypeNo='550208'   and finvoucher.VOverFlag=1 " & " and year(finvoucher.voucherdate)='" & lyear & "'" & " and month(finvoucher.voucherdate)='" & lmonth & "'"


        Dim lsql6 As String
        ' lsql6 is a single space appended after every section filter in the total queries. It
        ' adds no condition.
        lsql6 = " "

        ' An un-grouped sum over the year-to-date range, returning one row even when nothing
        ' matches, in which case Val gives 0.
        lsql3 = "select sum(VouDebitFee-VouCreditFee) moneys from FinVoucherFee,FinVoucher,MTSection "
        ' The join and fee filters match lsql1 and lsql2, so the year total counts the same kind
        ' of lines as the month total.
        lsql3 &= " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo "
        ' lsql3 replaces the month test with the date range in lsql4, so the sum covers January 1
        ' through the end of the chosen month.
        lsql3 &= " and FinFeeTypeNo='550208'   and finvoucher.VOverFlag=1  " & lsql4

        '总经理室
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and vousessionNo='001' ", False)
        ' The first block's header sits on row 1, right below the title, and its detail lines
        ' start on row 2.
        lrow = workSheet1.CreateRow(1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("总经理室")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        ' Column C is always written as an empty string. At width 1500 it serves as a narrow
        ' spacer between the note and the amount.
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        ' intInx is the row offset of the current block. It is 0 for the first block, which is why
        ' this block's rows use k + 2 without adding it.
        intInx = 0
        For k = 0 To dtTable.Rows.Count - 1
            ' Detail line k goes on row k + 2, so the third line (k = 2) lands on row 4.
            lrow = workSheet1.CreateRow(k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            ' Column A repeats the two-digit month as text on each detail line, for example "07".
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            ' The note is written as text. A NULL note gives an empty cell because the ToString of
            ' DBNull is an empty string.
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            ' Val reads the amount from its text form, with a period as the decimal separator, and
            ' stops at the first character it cannot parse.
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next
        ' The totals are queried and written only when the section has lines this month. A section
        ' without lines shows only its header, even if it has year-to-date spending.
        If dtTable.Rows.Count > 0 Then
            ' intInx now equals the number of detail lines n. That puts the month total on row n +
            ' 2 and the year total on row n + 3.
            intInx = dtTable.Rows.Count
            ' Both totals reuse the detail query's filter, '001' here. Changing any one of the
            ' three filters alone makes the lines and the totals disagree.
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & " and VouSessionNo='001' " & lsql6, False)
            ' lsql3 already ends with the date range, so the section filter is appended after it.
            ' The sum therefore covers year to date for this section only.
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & " and VouSessionNo='001' " & lsql6, False)

            ' With 2 detail lines on rows 2 and 3, intInx is 2 and the month total goes on row 4.
            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            ' The month total is a number summed by the database, not a formula over the cells
            ' above. Editing a detail amount in the file does not change it.
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            ' The year total goes on the row directly below the month total.
            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            ' The year total includes the current month. For a section whose amounts are all
            ' positive, it is therefore never smaller than the month total above it.
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            ' Moving 5 past the last detail row leaves two empty rows between the year total and
            ' the next header. For example, with 2 lines the totals are on rows 4 and 5, intInx
            ' becomes 7, and the next header is on row 8.
            intInx += 5
        Else
            ' With no lines in the first block the header is on row 1 and the next header on row
            ' 3, leaving a single empty row.
            intInx += 2
        End If

        ' The second block reads section '003' and puts its header at intInx + 1, right after the
        ' gap left by the first block.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and vousessionNo='003' ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        ' The caption is fixed text. Which lines appear depends only on the section number in the
        ' query above, so renaming this cell does not change what is counted.
        oCell.SetCellValue("大客户Contoso")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            ' From this block on, detail rows are offset by intInx. With intInx = 7, the first
            ' line (k = 0) lands on row 9.
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next
        If dtTable.Rows.Count > 0 Then
            ' intInx advances by the line count. For example, with three lines on rows 9 to 11 it
            ' goes from 7 to 10, which puts the month total on row 12 and the year total on row
            ' 13.
            intInx = dtTable.Rows.Count + intInx
            ' This filter has a space before the equals sign. SQL ignores it, and the value '003'
            ' matches the detail query.
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & " and vousessionNo ='003' " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & " and vousessionNo ='003' " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            ' Continuing the example, intInx goes from 10 to 15. Rows 14 and 15 stay empty, and
            ' the next header lands on row 16.
            intInx += 5
        Else
            ' For later empty blocks the step is 3, so two empty rows follow the header.
            intInx += 3
        End If

        ' Section '027' is read alone. The same number must appear in both total queries of this
        ' block.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and vousessionNo='027' ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("中硕广州")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next
        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & " and vousessionNo ='027' " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & " and vousessionNo ='027' " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        ' The detail query runs before the header is written. If it throws, nothing of this block
        ' reaches the sheet.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and vousessionNo='028' ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("中硕大连")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next
        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & " and vousessionNo ='028' " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & " and vousessionNo ='028' " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        ' The 综合事业部 block combines sections '033' and '032'. The parentheses keep the OR inside
        ' the section test. Without them, AND would bind first, and the OR would skip the fee type
        ' and month conditions in lsql1.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='033' or vousessionNo='032') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("综合事业部")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            ' The same two-section list, in parentheses, must appear in both total queries. The
            ' extra spaces before "and" make no difference to the SQL.
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='033' or vousessionNo='032') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='033' or vousessionNo='032') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        ' Sections '002' and '066' share the 化工物流事业部 block. Their lines are listed together in
        ' whatever order the database returns them.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='002' or vousessionNo='066') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("化工物流事业部")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='002' or vousessionNo='066') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='002' or vousessionNo='066') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If


        ' A single section in parentheses behaves the same as one without them. '063' must match
        ' the two total queries below.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='063') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("外高桥仓库")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='063') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='063') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        ' The 海外事业部 block reads only section '007'. Its header follows the previous block's gap
        ' whether or not that block had lines.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='007') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("海外事业部")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='007') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='007') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        ' The three 国内仓储部 blocks that follow read sections '061', '060' and '062' separately, so
        ' each warehouse gets its own header and totals.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='061') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("国内仓储部（六灶仓库）")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='061') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='061') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='060') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("国内仓储部（天津仓库）")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='060') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='060') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='062') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("国内仓储部（长沙仓库）")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='062') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='062') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        ' Several section numbers are reported together under one caption. The same list appears
        ' in both total queries, and changing it in one place alone makes the lines and totals
        ' disagree.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & "and (vousessionNo='016' or vousessionNo='017' or vousessionNo='019'  or vousessionNo='067'  or vousessionNo='068'  or vousessionNo='069'  or vousessionNo='070'  or vousessionNo='073'  or vousessionNo='074') ", False)
        ' The detail query just above starts its filter with "and" and no space. It still parses
        ' because lsql1 ends with a space.
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("海湾公司")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next
        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            ' This nine-section list must stay the same as the one in the detail query. The year
            ' total query on the next line uses the same list again.
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='016' or vousessionNo='017' or vousessionNo='019'  or vousessionNo='067'  or vousessionNo='068'  or vousessionNo='069'  or vousessionNo='070'  or vousessionNo='073'  or vousessionNo='074')  " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='016' or vousessionNo='017' or vousessionNo='019'  or vousessionNo='067'  or vousessionNo='068'  or vousessionNo='069'  or vousessionNo='070'  or vousessionNo='073'  or vousessionNo='074')  " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='026') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("中硕西安")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='026') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='026') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        ' Sections '030' and '031' share the 海运操作部 block and its totals.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='030' or vousessionNo='031') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("海运操作部")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='030' or vousessionNo='031') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='030' or vousessionNo='031') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        ' The 空运出口 and 空运进口 blocks read '035' and '034' respectively, so a line in either section
        ' counts in only one block.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='035') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("空运出口")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='035') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='035') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='034') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("空运进口")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='034') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='034') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If


        ' The 空运601库 block reads section '064' alone, with the same filter in all three of its
        ' queries.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='064') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("空运601库")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='064') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='064') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If


        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='025') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("报关部")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='025') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='025') " & lsql6, False)

            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
            intInx += 5
        Else
            intInx += 3
        End If

        ' The list contains "'011'or" without a space. It still parses because the closing quote
        ' ends the literal. The total queries below list the same six sections, written with the
        ' space.
        dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (vousessionNo='005' or vousessionNo='006' or vousessionNo='011'or vousessionNo='012' or vousessionNo='013' or vousessionNo='072') ", False)
        lrow = workSheet1.CreateRow(intInx + 1)

        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("管理部门")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        For k = 0 To dtTable.Rows.Count - 1
            lrow = workSheet1.CreateRow(intInx + k + 2)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue(lmonth)

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3

        Next

        ' This is the last fixed block, so intInx is not advanced afterwards.
        If dtTable.Rows.Count > 0 Then
            intInx = dtTable.Rows.Count + intInx
            dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & "    and (vousessionNo='005' or vousessionNo='006' or vousessionNo='011' or vousessionNo='012' or vousessionNo='013' or vousessionNo='072') " & lsql6, False)
            dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3 & "  and (vousessionNo='005' or vousessionNo='006' or vousessionNo='011' or vousessionNo='012' or vousessionNo='013' or vousessionNo='072') " & lsql6, False)

            ' When this final block has lines, its month total is the second-to-last row written
            ' on the sheet and its year total is the last.
            lrow = workSheet1.CreateRow(intInx + 2)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3


            lrow = workSheet1.CreateRow(intInx + 3)
            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")


            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue(Val(dtTable2.Rows(0).Item("moneys").ToString))
            oCell.CellStyle = cellStyle3
        End If

        ' This clears only the local reference. The sheet stays part of oWork, which the caller
        ' writes out.
        workSheet1 = Nothing

    End Sub
    ''' <summary>
    ''' Builds the sheet from whatever section groups have year-to-date spending rather than from a
    ''' fixed list. Each group gets a header, its lines for the month, a month total and a year
    ''' total, and the sheet ends with grand totals for all groups.
    ''' </summary>
    Private Sub ImPortExcelcopy(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        ' The period is normalised before anything else, so a malformed MatchSQL value throws here
        ' and leaves the workbook without a sheet.
        strAttSQL = ToPeriod(strAttSQL)
        ' Page_Load uses this builder. The sheet is added to the caller's workbook, and every row
        ' index below counts from the top of this sheet.
        Dim workSheet1 As ISheet = oWork.CreateSheet("业务招待费")
        'row1
        Dim lrow As IRow = workSheet1.CreateRow(0)
        ' One ICell variable is reused for every cell, and the cells themselves stay attached to
        ' their rows.
        Dim oCell As ICell
        ' Only the title cell A1 gets this dotted-border style.
        Dim cellStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim cellFont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        '设置单元格上边框为点线
        cellStyle.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        '设置单元格下边框为点线
        cellStyle.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        cellStyle.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        cellStyle.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        cellStyle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim cellStyle2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim cellFont2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        '设置单元格居中
        cellStyle2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        '设置单元格垂直居中
        cellStyle2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        '设置单元格自动换行
        cellStyle2.WrapText = True
        cellStyle2.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellStyle2.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellStyle2.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellStyle2.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellFont2.Boldweight = 32767
        ' Font height is in twentieths of a point, so 10 * 20 gives 10 pt.
        cellFont2.FontHeight = 10 * 20
        cellFont2.FontName = "Arial"
        cellStyle2.SetFont(cellFont2)

        ' cellStyle1 formats every group header and the final 所有部门 header. It centres and wraps
        ' text and uses the bold-weight Arial font.
        Dim cellStyle1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim cellFont1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        '设置单元格居中
        cellStyle1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        '设置单元格垂直居中
        cellStyle1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        '设置单元格自动换行
        cellStyle1.WrapText = True
        cellFont1.Boldweight = 32767
        cellFont1.FontHeight = 10 * 20
        cellFont1.FontName = "Arial"
        cellStyle1.SetFont(cellFont1)

        ' The title spans columns A to D of the first row. Only cell A1 holds the text.
        workSheet1.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, 3))
        '设置标题
        oCell = lrow.CreateCell(0)
        '标题
        oCell.SetCellValue("财务报告附注")
        oCell.CellStyle = cellStyle
        ' Column widths are in 1/256 of a character. 22500 gives the note column about 88
        ' characters.
        workSheet1.SetColumnWidth(0, 2250)
        workSheet1.SetColumnWidth(1, 22500)
        workSheet1.SetColumnWidth(2, 1500)
        workSheet1.SetColumnWidth(3, 4500)

        Dim cellStyle3 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        ' Built-in format "0.00" shows every amount cell with two decimals.
        cellStyle3.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim cellStyle4 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        cellStyle4.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        Dim lyear As String
        Dim lmonth As String
        ' After ToPeriod the value is always four year digits plus two month digits, so the month
        ' keeps its leading zero here. It is written to column A as text, for example "07".
        lyear = Left(strAttSQL, 4)
        lmonth = Right(strAttSQL, 2)
        Dim lsql As String
        Dim lsql1, lsql2, lsql3 As String
        Dim dtTable, dtTable1, dtTable2 As DataTable
        Dim intInx As Integer
        Dim ltotal, ltotal1, ltotal2 As Decimal
        ' The year-to-date range starts at midnight on January 1 of the chosen year. For example,
        ' 202402 gives "2024-01-01 00:00:00.000".
        lsql = lyear & "-01-01 00:00:00.000"

        Dim lsql4, lsql5 As String
        ' Exactly one branch below overwrites lsql5.
        lsql5 = ""
        ' Picks the last day of the month for the upper bound. For example, 202304 ends on the
        ' 30th, 202402 on the 29th, and 202302 on the 28th.
        If Val(lmonth) = 1 Or Val(lmonth) = 3 Or Val(lmonth) = 5 Or Val(lmonth) = 7 Or Val(lmonth) = 8 Or Val(lmonth) = 10 Or Val(lmonth) = 12 Then
            ' For example, 202301 gives "2023-01-31 23:59:59.999".
            lsql5 = lyear & "-" & lmonth & "-31 23:59:59.999"
        ElseIf Val(lmonth) = 4 Or Val(lmonth) = 6 Or Val(lmonth) = 9 Or Val(lmonth) = 11 Then
            lsql5 = lyear & "-" & lmonth & "-30 23:59:59.999"
        Else
            ' February lands here, and so does any month number outside 1 to 12 that ToPeriod let
            ' through. The year test only checks divisibility by 4.
            If Val(lyear) Mod 4 = 0 Then
                lsql5 = lyear & "-" & lmonth & "-29 23:59:59.999"
            Else
                lsql5 = lyear & "-" & lmonth & "-28 23:59:59.999"
            End If
        End If
        ' Year-to-date range runs from January 1 of the chosen year to the last moment of the
        ' chosen month. For example, 202307 gives 2023-01-01 00:00:00.000 to 2023-07-31
        ' 23:59:59.999.
        lsql4 = " and finvoucher.voucherdate>='" & lsql & "' " & " and finvoucher.voucherdate<='" & lsql5 & "' "


        ' Amounts are debit minus credit, so a line with only a credit shows as a negative expense
        ' and reduces every total it falls into.
        lsql1 = "select FeeNote,MTSection.SectionNameC,VouDebitFee-VouCreditFee moneys from FinVoucherFee,FinVoucher,MTSection "
        ' These are inner joins, so a voucher line whose VouSessionNo has no MTSection row is left
        ' out of the detail lines and of every total.
        lsql1 &= " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo"
        ' The quoted year and month are compared with the integer results of year() and month().
        ' The zero-padded '07' therefore still matches month 7.
        lsql1 &= " and FinFeeTypeNo='550208'   and finvoucher.VOverFlag=1 " & " and year(finvoucher.voucherdate)='" & lyear & "'" & " and month(finvoucher.voucherdate)='" & lmonth & "' "

        ' lsql2 is the ungrouped month sum. The loop appends a group filter to it for each group
        ' that has lines this month.
        lsql2 = "select sum(VouDebitFee-VouCreditFee) moneys from FinVoucherFee,FinVoucher,MTSection "
        ' These are the same inner joins as in lsql1, so the month total counts exactly the lines
        ' the detail query can list.
        lsql2 &= " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo "
        ' The month test is the same year() and month() comparison as in lsql1, which keeps the
        ' month total and the detail lines over the same set.
        lsql2 &= " and FinFeeTypeNo='550208'   and finvoucher.VOverFlag=1 " & " and year(finvoucher.voucherdate)='" & lyear & "'" & " and month(finvoucher.voucherdate)='" & lmonth & "'"

        Dim lsql6 As String
        ' lsql6 is one space appended after the group filter. It adds no condition.
        lsql6 = " "

        ' Every section whose Chinese name contains 海湾 is folded into one group named '海湾合计部门',
        ' and every other section is its own group. The same CASE text is used in the GROUP BY and
        ' in the per-group filters further down. If they differ, the group names stop matching and
        ' the detail and month queries return nothing.
        lsql3 = "select sum(VouDebitFee-VouCreditFee) moneys,(case when MTSection.SectionNameC like '%海湾%' then '海湾合计部门' else MTSection.SectionNameC end) SectionNameC"
        ' The join and fee conditions are the same again, so each group's year total counts the
        ' same kind of lines as its month figures.
        lsql3 &= " from FinVoucherFee,FinVoucher,MTSection "
        lsql3 &= " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo "
        ' The date range lsql4 comes before GROUP BY, so each group's sum covers January 1 to the
        ' end of the chosen month. Groups are keyed by name, not by section number, so two
        ' sections with the same SectionNameC are reported together.
        lsql3 &= " and FinFeeTypeNo='550208'   and finvoucher.VOverFlag=1  " & lsql4 & " group by (case when MTSection.SectionNameC like '%海湾%' then '海湾合计部门' else MTSection.SectionNameC end)"
        ' This result decides which department blocks appear. A group gets a block only if it has
        ' at least one matching voucher line between January 1 and the end of the chosen month. A
        ' group with spending in earlier months but none this month still appears, with no detail
        ' lines and a month total of 0. There is no ORDER BY, so block order is whatever the
        ' database returns.
        dtTable2 = G_objService.DB_ExecSelectSQLTable(lsql3, False)

        ' intInx is the row offset of the current block. It starts at 0, so the first group header
        ' goes on row 1, right under the title.
        intInx = 0
        ' ltotal gathers year totals and ltotal1 gathers month totals for the 所有部门 block. Val
        ' returns a Double, so each addition is done in Double and converted back to Decimal on
        ' assignment.
        ltotal = 0
        ltotal1 = 0
        ' Layout of one block, counting rows from 0, for a group starting at intInx = s with n
        ' detail lines: the header goes on row s+1 and the details on rows s+2 to s+n+1. The month
        ' total goes on row s+n+2 and the year total on row s+n+3. The next block starts at s+n+3.
        ' For example, if the first group has 2 lines, the header is on row 1, the details on rows
        ' 2 and 3, the totals on rows 4 and 5, and the next header on row 6.
        For k1 = 0 To dtTable2.Rows.Count - 1
            ' Each pass runs one detail query and, when that returns lines, one month-sum query.
            ' Ten groups with lines therefore cost 21 database calls, counting the grouped query.
            ' The header goes at intInx + 1.
            lrow = workSheet1.CreateRow(intInx + 1)

            oCell = Nothing
            oCell = lrow.CreateCell(0)
            oCell.SetCellValue("月份")
            oCell.CellStyle = cellStyle1

            oCell = Nothing
            oCell = lrow.CreateCell(1)
            ' The caption is the group name from the grouped row, so every 海湾 section appears
            ' under the single name '海湾合计部门'.
            oCell.SetCellValue(dtTable2.Rows(k1).Item("SectionNameC").ToString)
            oCell.CellStyle = cellStyle1

            oCell = Nothing
            oCell = lrow.CreateCell(2)
            oCell.SetCellValue("")
            oCell.CellStyle = cellStyle1

            oCell = Nothing
            oCell = lrow.CreateCell(3)
            oCell.SetCellValue("支出")
            oCell.CellStyle = cellStyle1

            ' The filter repeats the CASE expression from the year-to-date query, so a group name
            ' such as '海湾合计部门' matches every section whose name contains 海湾. Single quotes in the
            ' name are doubled so the name stays one SQL string literal.
            dtTable = G_objService.DB_ExecSelectSQLTable(lsql1 & " and (case when MTSection.SectionNameC like '%海湾%' then '海湾合计部门' else MTSection.SectionNameC end)='" & Replace(dtTable2.Rows(k1).Item("SectionNameC").ToString, "'", "''") & "' ", False)
            ' If the detail query returns Nothing, only the header row is written. The three-row
            ' step below still applies, so two empty rows follow.
            If Not dtTable Is Nothing Then
                ' Nothing and an empty table are handled differently. Nothing skips both total
                ' rows, while an empty table still writes them in the Else branch below.
                If dtTable.Rows.Count > 0 Then
                    For k = 0 To dtTable.Rows.Count - 1
                        ' Line k goes on row intInx + k + 2. With intInx = 5, the first line lands
                        ' on row 7.
                        lrow = workSheet1.CreateRow(intInx + k + 2)

                        oCell = Nothing
                        oCell = lrow.CreateCell(0)
                        ' Column A shows the zero-padded month as text on each line.
                        oCell.SetCellValue(lmonth)

                        oCell = Nothing
                        oCell = lrow.CreateCell(1)
                        ' The note is written as text, and a NULL note becomes an empty cell.
                        oCell.SetCellValue(dtTable.Rows(k).Item("FeeNote").ToString)

                        oCell = Nothing
                        oCell = lrow.CreateCell(2)
                        oCell.SetCellValue("")

                        oCell = Nothing
                        oCell = lrow.CreateCell(3)
                        ' Val reads the amount's text form, so a NULL amount becomes 0 instead of
                        ' raising an error.
                        oCell.SetCellValue(Val(dtTable.Rows(k).Item("moneys").ToString))
                        oCell.CellStyle = cellStyle3

                    Next
                    ' intInx now points at the last detail row minus one, which is why the totals
                    ' below use +2 and +3.
                    intInx = dtTable.Rows.Count + intInx
                    ' An aggregate query with no GROUP BY always returns exactly one row, so
                    ' Rows(0) exists. When nothing matches, the sum is NULL, its text is empty,
                    ' and Val turns it into 0.
                    dtTable1 = G_objService.DB_ExecSelectSQLTable(lsql2 & " and (case when MTSection.SectionNameC like '%海湾%' then '海湾合计部门' else MTSection.SectionNameC end)='" & Replace(dtTable2.Rows(k1).Item("SectionNameC").ToString, "'", "''") & "' " & lsql6, False)


                    ' With intInx = 5 and 2 lines, intInx is now 7 and the month total lands on
                    ' row 9.
                    lrow = workSheet1.CreateRow(intInx + 2)
                    oCell = Nothing
                    oCell = lrow.CreateCell(0)
                    oCell.SetCellValue("")

                    oCell = Nothing
                    oCell = lrow.CreateCell(1)
                    oCell.SetCellValue("当月合计")

                    oCell = Nothing
                    oCell = lrow.CreateCell(2)
                    oCell.SetCellValue("")


                    oCell = Nothing
                    oCell = lrow.CreateCell(3)
                    ' The month total comes from the database sum for the group, not from adding
                    ' the cells above.
                    oCell.SetCellValue(Val(dtTable1.Rows(0).Item("moneys").ToString))
                    oCell.CellStyle = cellStyle3
                    ' ltotal1 collects only month totals from groups that have lines this month.
                    ' Groups without lines would add 0 anyway, so the grand month total is
                    ' unchanged.
                    ltotal1 = ltotal1 + Val(dtTable1.Rows(0).Item("moneys").ToString)

                    ' The year total sits directly under the month total, on row intInx + 3 (row
                    ' 10 in the example).
                    lrow = workSheet1.CreateRow(intInx + 3)
                    oCell = Nothing
                    oCell = lrow.CreateCell(0)
                    oCell.SetCellValue("")


                    oCell = Nothing
                    oCell = lrow.CreateCell(1)
                    oCell.SetCellValue("本年合计")

                    oCell = Nothing
                    oCell = lrow.CreateCell(2)
                    oCell.SetCellValue("")


                    oCell = Nothing
                    oCell = lrow.CreateCell(3)
                    ' The year-to-date figure is read from the grouped row that produced this
                    ' block, so no separate query is needed for it.
                    oCell.SetCellValue(Val(dtTable2.Rows(k1).Item("moneys").ToString))
                    oCell.CellStyle = cellStyle3
                    ' ltotal collects every group's year-to-date figure, so the final 本年合计 equals
                    ' the sum of the 本年合计 cells shown above it.
                    ltotal = ltotal + Val(dtTable2.Rows(k1).Item("moneys").ToString)
                Else
                    ' The group has year-to-date spending but no lines this month. The month total
                    ' is written as a literal 0 and only the year total comes from the data.
                    lrow = workSheet1.CreateRow(intInx + 2)
                    oCell = Nothing
                    oCell = lrow.CreateCell(0)
                    oCell.SetCellValue("")

                    oCell = Nothing
                    oCell = lrow.CreateCell(1)
                    oCell.SetCellValue("当月合计")

                    oCell = Nothing
                    oCell = lrow.CreateCell(2)
                    oCell.SetCellValue("")


                    oCell = Nothing
                    oCell = lrow.CreateCell(3)
                    ' A plain 0 is written instead of running the month-sum query, because the
                    ' detail query found no lines for this group this month.
                    oCell.SetCellValue(0)
                    oCell.CellStyle = cellStyle3

                    ' These rows match the layout of a group with lines, so both branches are
                    ' followed by the same 3-row step.
                    lrow = workSheet1.CreateRow(intInx + 3)
                    oCell = Nothing
                    oCell = lrow.CreateCell(0)
                    oCell.SetCellValue("")


                    oCell = Nothing
                    oCell = lrow.CreateCell(1)
                    oCell.SetCellValue("本年合计")

                    oCell = Nothing
                    oCell = lrow.CreateCell(2)
                    oCell.SetCellValue("")


                    oCell = Nothing
                    oCell = lrow.CreateCell(3)
                    oCell.SetCellValue(Val(dtTable2.Rows(k1).Item("moneys").ToString))
                    oCell.CellStyle = cellStyle3
                    ltotal = ltotal + Val(dtTable2.Rows(k1).Item("moneys").ToString)
                End If
            End If
            ' Steps past the header and both total rows. Together with the += above, this places
            ' the next header directly below this block's year total.
            intInx += 3
        Next
        ' The 所有部门 block sits directly after the last group, at intInx+1. If no group was
        ' returned, it lands on rows 1 to 3 with both totals 0.
        lrow = workSheet1.CreateRow(intInx + 1)

        ' For example, group A with 2 lines takes rows 1 to 5 and group B with none takes rows 6
        ' to 8. This header then lands on row 9.
        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        ' The caption is fixed. This block has no detail lines, only the two grand totals.
        oCell.SetCellValue("所有部门")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyle1

        oCell = Nothing
        oCell = lrow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyle1

        ' In the example, the grand month total goes on row 10.
        lrow = workSheet1.CreateRow(intInx + 2)
        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("")

        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("当月合计")

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")


        oCell = Nothing
        oCell = lrow.CreateCell(3)
        ' Sum of the per-group month totals collected in the loop above.
        oCell.SetCellValue(ltotal1)
        ' The Decimal total is widened to Double, the only numeric form a cell stores. If group
        ' A's month total is 120.50 and B wrote 0, this cell shows 120.50.
        oCell.CellStyle = cellStyle3


        ' The grand year total goes on row 11 in the example. Year totals of 500 and 300 give 800
        ' here.
        lrow = workSheet1.CreateRow(intInx + 3)
        oCell = Nothing
        oCell = lrow.CreateCell(0)
        oCell.SetCellValue("")


        oCell = Nothing
        oCell = lrow.CreateCell(1)
        oCell.SetCellValue("本年合计")

        oCell = Nothing
        oCell = lrow.CreateCell(2)
        oCell.SetCellValue("")


        oCell = Nothing
        oCell = lrow.CreateCell(3)
        ' Sum of the per-group year-to-date figures collected in the loop above.
        oCell.SetCellValue(ltotal)
        oCell.CellStyle = cellStyle3

        ' This clears only the local reference. The sheet stays in oWork for Page_Load to stream.
        workSheet1 = Nothing

    End Sub
    ''' <summary>
    ''' Turns the request value into a six-character "yyyyMM" period taken from its first four and
    ''' last two characters. For example, "2023-07" becomes "202307" and "202307" stays "202307".
    ''' NumberStyles.None accepts digits only, so a sign, a space or a letter in either part throws
    ''' FormatException. A missing value gives an empty string, which also throws.
    ''' </summary>
    Private Shared Function ToPeriod(ByVal value As String) As String
        ' Left returns the whole string when it is shorter than four characters. "202" therefore
        ' parses as year 202 and is padded to "0202" below.
        Dim lyear As Integer = Integer.Parse(Left(value, 4), NumberStyles.None, CultureInfo.InvariantCulture)
        ' Right takes the last two characters whatever the separator is, so "2023-07" and
        ' "2023/07" both give 7. The value is not range-checked, so "202313" gives month 13.
        Dim lmonth As Integer = Integer.Parse(Right(value, 2), NumberStyles.None, CultureInfo.InvariantCulture)
        ' Padding restores fixed widths. Year 202 and month 2 give "020202", and year 2023 with
        ' month 7 gives "202307".
        Return lyear.ToString("0000", CultureInfo.InvariantCulture) & lmonth.ToString("00", CultureInfo.InvariantCulture)
    End Function
End Class
