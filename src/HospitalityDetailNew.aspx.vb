Imports System.Data
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.SS.Util

''' <summary>
''' Page that answers its request with a generated .xls file rather than HTML: Page_Load reads the
''' chosen period from the request, has ImPortExcel fill a new NPOI workbook with one sheet, then
''' replaces the buffered response with that workbook as a download.
''' </summary>
Public Class HospitalityDetailNew
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the raw MatchSQL request value. It carries no SQL here: ImPortExcel reads only its
    ''' first four characters as the year and its last two as the month, so "2024-02" and "202402"
    ''' both give year "2024" and month "02".
    ''' </summary>
    Public lSql As String
    Public lTSQL As String

    ''' <summary>
    ''' The whole workbook is built before the response is touched. Only then is the buffered output
    ''' cleared and replaced by the headers and the binary file, so the client receives the
    ''' spreadsheet bytes and nothing else of the page.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Response.Write("<script>window.close();</script>")
        Dim Oworkbook As New HSSFWorkbook
        ' The period text must end with a two-digit month and start with a four-digit year.
        ' ImPortExcel takes it apart by position and does no further parsing or checking.
        lSql = Me.Request("MatchSQL")
        ' Database or NPOI errors raised while the sheet is built happen here, before the Try
        ' block below. The handler in that block does not catch or log them, and they leave this
        ' method unhandled.
        ImPortExcel(lSql, Oworkbook)
        ' The name holds Chinese characters. It is URL-encoded as UTF-8 in the Content-Disposition
        ' header below so that it survives as plain ASCII in the header.
        Dim sFileName As String = "业务招待费new.xls"
        If Oworkbook Is Nothing Then Exit Sub
        Try
            ' Empties whatever output was buffered so far, so the response body holds only the
            ' workbook bytes written below.
            Me.Response.Clear()
            Me.Response.ContentType = "application/x-excel"
            ' This encoding governs text written through Response.Write. The workbook bytes go
            ' straight to OutputStream and are not re-encoded by it.
            Me.Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' "attachment" makes the browser offer the file as a download. UrlEncode with UTF-8
            ' turns each Chinese character of the name into three %XX byte escapes.
            Me.Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(sFileName, System.Text.Encoding.UTF8))
            ' Serializes the whole HSSF workbook in the binary .xls format directly into the
            ' response stream. No temporary file is used.
            Oworkbook.Write(Me.Response.OutputStream)
            ' Pushes the headers and the file bytes to the client now, before the rest of the page
            ' lifecycle runs.
            Me.Response.Flush()
            ' From here on ASP.NET sends no further body content, so markup from the .aspx page
            ' cannot be appended to the end of the .xls bytes.
            Me.Response.SuppressContent = True
            Me.Response.Write("<script>parent.G_DialogClose();</script>")
        Catch Exp As Exception
            ' Only the exception message is recorded, under the key "ex". Whatever part of the
            ' file reached the client before the failure stays there.
            G_objService.Sys_WriteDebug("ex", Exp.Message)
        End Try
        ' Drops the page's reference so the in-memory workbook can be collected once the response
        ' is done.
        Oworkbook = Nothing
    End Sub
    ''' <summary>
    ''' Fills oWork with one sheet listing this month's fee lines per business section, each
    ''' followed by totals. All 19 sections repeat one pattern: a detail query, a header row, one
    ''' row per detail line, then both a month total and a year-to-date total, or only the year
    ''' total when the month is empty. Between sections, j holds the index of the last row written,
    ''' so the next header goes at j + 1 and its details start at j + 2.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim sSheetTemp As String = "业务招待费New"
        ' The workbook gets exactly this one sheet. Every row below is created on it by zero-based
        ' index.
        Dim oSheet As ISheet = oWork.CreateSheet(sSheetTemp)
        Dim oRow As IRow
        Dim lIndex As Integer

        ' Row 0 is reserved for a title spanning all four columns. The cell later created in it
        ' never receives a value, so that row stays blank and the first section header starts at
        ' row 1.
        oRow = oSheet.CreateRow(0) '第一行
        Dim cellStyle As ICellStyle = oWork.CreateCellStyle
        Dim font As IFont = oWork.CreateFont
        cellStyle.BorderTop = BorderStyle.Dotted
        cellStyle.BorderBottom = BorderStyle.Dotted
        cellStyle.BorderLeft = BorderStyle.Dotted
        cellStyle.BorderRight = BorderStyle.Dotted
        cellStyle.VerticalAlignment = VerticalAlignment.Center

        ' Style used for the section header rows. It centers and wraps text and draws medium
        ' borders on all four sides, so the four header cells read as one boxed band.
        Dim cellStyleTitle As ICellStyle = oWork.CreateCellStyle
        Dim fontTitle As IFont = oWork.CreateFont
        cellStyleTitle.Alignment = HorizontalAlignment.Center
        cellStyleTitle.VerticalAlignment = VerticalAlignment.Center
        cellStyleTitle.WrapText = True
        cellStyleTitle.BorderBottom = BorderStyle.Medium
        cellStyleTitle.BorderLeft = BorderStyle.Medium
        cellStyleTitle.BorderTop = BorderStyle.Medium
        cellStyleTitle.BorderRight = BorderStyle.Medium
        fontTitle.Boldweight = 32767
        ' FontHeight is counted in twentieths of a point, so 200 gives a 10-point Arial font for
        ' header text.
        fontTitle.FontHeight = 200
        fontTitle.FontName = "Arial"
        ' The font reaches cells only through this style. Detail and total rows, which never get
        ' cellStyleTitle, keep the workbook's default font.
        cellStyleTitle.SetFont(fontTitle)

        Dim cellStyleOption As ICellStyle = oWork.CreateCellStyle
        Dim fontOption As IFont = oWork.CreateFont
        cellStyleOption.Alignment = HorizontalAlignment.Center
        cellStyleOption.VerticalAlignment = VerticalAlignment.Center
        cellStyleOption.WrapText = True

        fontOption.Boldweight = 32767
        fontOption.FontHeight = 200
        fontOption.FontName = "Arial"
        cellStyleOption.SetFont(fontOption)
        '第一行标题
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 3))
        ' oCell is reused for every cell written in this method. This first cell is the top-left
        ' corner of the merged title area, which covers columns 0 to 3 of row 0.
        Dim oCell As ICell = oRow.CreateCell(0)
        ' Widths are in 1/256 of a character. 2250 gives about 8.8 characters for the month
        ' column, 22500 about 88 for the fee note, 1500 about 5.9 for the blank column and 4500
        ' about 17.6 for the amount.
        oSheet.SetColumnWidth(0, 2250)
        oSheet.SetColumnWidth(1, 22500)
        oSheet.SetColumnWidth(2, 1500)
        oSheet.SetColumnWidth(3, 4500)

        Dim cellStyleNum As ICellStyle = oWork.CreateCellStyle
        ' Built-in "0.00" format for every amount cell. 1234.5 displays as 1234.50, while the cell
        ' keeps the full numeric value for sums made in Excel.
        cellStyleNum.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim cellStylePercent As ICellStyle = oWork.CreateCellStyle
        cellStylePercent.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        Dim strYear As String
        Dim strMonth As String
        ' First four characters give the year. Any single quote is doubled so it stays literal
        ' inside the quoted SQL text. "2024-02" gives "2024".
        strYear = Replace(Left(strAttSQL, 4), "'", "''")
        ' Last two characters give the month, kept as text with its leading zero, e.g. "02". The
        ' same text is written into column 0 of every detail row.
        strMonth = Replace(Right(strAttSQL, 2), "'", "''")
        ' Start of the year-to-date range, e.g. "2024-01-01 00:00:00.000" for year 2024.
        Dim strCYearFrist As String = strYear & "-01-01 00:00:00.000"
        Dim strCMonthEnd As String = ""
        ' Picks the last day of the chosen month for the end of the year-to-date range. Val("05")
        ' is 5, which is in this list, so May ends on day 31: "2024-05-31 23:59:59.999".
        If Val(strMonth) = 1 Or Val(strMonth) = 3 Or Val(strMonth) = 5 Or Val(strMonth) = 7 Or Val(strMonth) = 8 Or Val(strMonth) = 10 Or Val(strMonth) = 12 Then
            strCMonthEnd = strYear & "-" & strMonth & "-31 23:59:59.999"
        ElseIf Val(strMonth) = 4 Or Val(strMonth) = 6 Or Val(strMonth) = 9 Or Val(strMonth) = 11 Then
            strCMonthEnd = strYear & "-" & strMonth & "-30 23:59:59.999"
        ElseIf Val(strYear) Mod 4 = 0 Then
            strCMonthEnd = strYear & "-" & strMonth & "-29 23:59:59.999"
        Else
            strCMonthEnd = strYear & "-" & strMonth & "-28 23:59:59.999"
        End If
        Dim strSQL As String
        Dim strSqlQuery As String
        Dim strSqlNote As String
        Dim strOrder As String
        Dim strWhere As String
        Dim tbSqlQuery As DataTable
        Dim tbDataNote As DataTable
        Dim tbPO As DataTable
        ' Year-to-date window from January 1 through the last moment of the chosen month, with
        ' both ends inclusive. For "2024-02" it runs from 2024-01-01 00:00:00.000 to 2024-02-29
        ' 23:59:59.999. Only strSqlPo uses it.
        strWhere = " and finvoucher.voucherdate>='" & strCYearFrist & "'  and finvoucher.voucherdate<='" & strCMonthEnd & "' "

        ' Detail query: one row per matching fee line. moneys is the debit minus the credit, so a
        ' line with debit 0 and credit 50 shows -50.
        strSqlQuery = "select FeeNote,MTSection.SectionNameC,VouDebitFee-VouCreditFee moneys from FinVoucherFee,FinVoucher,MTSection "
        ' Links each fee line to its voucher by VoucherID and to MTSection by session number. It
        ' keeps fee type code 550208 with VOverFlag = 1 in the chosen year and month only. The
        ' text ends in a space, which the section filters appended later depend on, the nine-code
        ' filter above row 1311 most of all, since it starts with "and" and no space.
        strSqlQuery = strSqlQuery & " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo" & " and FinFeeTypeNo='550208'   and finvoucher.VOverFlag=1  and year(finvoucher.voucherdate)='" & strYear & "' and month(finvoucher.voucherdate)='" & strMonth & "' "

        ' Month-total query: same joins and filters as the detail query, but summed. With detail
        ' amounts 100, 250.5 and -50 its single row holds 300.5, the sum of the lines listed above
        ' it.
        strSqlNote = "select sum(VouDebitFee-VouCreditFee) moneys from FinVoucherFee,FinVoucher,MTSection "
        strSqlNote = strSqlNote & " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo " & " and FinFeeTypeNo='550208'   and finvoucher.VOverFlag=1  and year(finvoucher.voucherdate)='" & strYear & "' and month(finvoucher.voucherdate)='" & strMonth & "'"
        ' A single space. It is appended after the section filters of the two total queries and
        ' adds no ORDER BY, so row order is left to the database.
        strOrder = " "
        Dim strSqlPo As String
        ' Year-to-date query: same joins and fee filters as the month total, but bounded by the
        ' strWhere date range instead of year() and month(). Its result therefore includes the
        ' chosen month's lines as well as all earlier months of that year.
        strSqlPo = "select sum(VouDebitFee-VouCreditFee) moneys from FinVoucherFee,FinVoucher,MTSection "
        strSqlPo = strSqlPo & " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo "
        strSqlPo = strSqlPo & " and FinFeeTypeNo='550208'   and finvoucher.VOverFlag=1  " & strWhere

        ' Each section appends its own session filter to the shared base strings rather than
        ' changing them, so the same three bases serve all 19 sections. This first section takes
        ' session '001' only.
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and vousessionNo='001' ", False)

        ' The first section header sits at fixed row 1, right under the blank title row. Later
        ' headers are placed at j + 1.
        oRow = oSheet.CreateRow(1)
        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle

        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("总经理室")
        oCell.CellStyle = cellStyleTitle


        ' Column 2 never holds data. Its header cell is still created and styled so that the
        ' medium border runs unbroken across all four columns.
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle


        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        Dim j As Integer
        j = 0
        ' Detail rows start at row 2, directly below the header. Three detail lines fill rows 2, 3
        ' and 4. An empty result skips the loop, and the totals then follow the header with no
        ' gap.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            ' Written as text, so "02" keeps its leading zero instead of becoming the number 2.
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            ' ToString turns a NULL FeeNote into empty text rather than failing.
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            ' Val reads the number from the text of the column. A NULL amount becomes "" and then
            ' 0. Val stops at the first character it cannot read as part of a number.
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' The month total is written only when the month has detail lines. Without any, the summed
        ' query would return NULL, which would show as 0, so that row is left out and only the
        ' year total follows the header.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j jumps to the detail count, e.g. 3, so that j + 2 lands just after the last detail
            ' row at index j + 1.
            j = tbSqlQuery.Rows.Count
            ' Both totals run only for this branch, with the same '001' filter as the detail
            ' query, so the month total always covers exactly the lines listed above it.
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & " and VouSessionNo='001' " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & " and VouSessionNo='001' " & strOrder, False)
            ' With 3 details in rows 2 to 4 and j = 3, the month total goes to row 5.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            ' A SUM with no GROUP BY always returns exactly one row, so Rows(0) exists even when
            ' nothing matched. Its NULL sum then reaches the sheet as 0 through ToString and Val.
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year-to-date total goes right under the month total, at row 6 in the three-line
            ' example.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            ' Comes from the date-range query, so it also counts earlier months of the year for
            ' this section.
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j becomes 6 in the example, the index of the year-total row. This keeps the rule
            ' that j names the last row written before the next section starts.
            j = j + 3
        Else
            ' Even with no lines this month, the year-to-date total is still fetched and shown,
            ' since earlier months of the year may hold lines for this section.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & " and VouSessionNo='001' " & strOrder, False)
            ' With j still 0, the year total lands on row 2, directly below header row 1.
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j becomes 2, the year-total row, so the next header goes to row 3.
            j = j + 2
        End If

        ' The second section, session '003', overwrites tbSqlQuery. The previous section's table
        ' is no longer needed once its rows are on the sheet.
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and vousessionNo='003' ", False)
        ' If the first section ended at j = 6, this header lands on row 7, immediately after the
        ' previous year total with no blank row between.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("大客户Northwind")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Unlike the first section, row positions here add the loop index to j. With j = 6 the
        ' first detail goes to row 8 and the second to row 9. j itself is not moved until the loop
        ' ends.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            ' Same conversion as in the first section: text, then Val, with NULL reaching the
            ' sheet as 0.
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch on this section's own detail count. The check only decides which total rows
        ' appear; the header has already been written either way.
        If tbSqlQuery.Rows.Count > 0 Then
            ' Adds this section's detail count to the running position. Two details at rows 8 and
            ' 9 give j = 6 + 2 = 8, one below the last detail row.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & " and vousessionNo ='003' " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & " and vousessionNo ='003' " & strOrder, False)
            ' Month total at j + 2, row 10 in the example, right below the detail at row 9.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total at j + 3, row 11 in the example.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j becomes 11, the year-total row, ready for the next header at row 12.
            j = j + 3
        Else
            ' Empty-month path for '003'. Starting from j = 6, the year total goes to row 8, just
            ' below header row 7.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & " and vousessionNo ='003' " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j becomes 8 in that case, again the row index of the year total just written.
            j = j + 2
        End If

        ''广州
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and vousessionNo='027' ", False)
        ' The query just run takes session '027' alone. Its header follows the previous year
        ' total. With j = 11 the header is at row 12 and details start at row 13.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("恒远广州")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for '027' go to rows j + 2 onward. Four lines after j = 11 fill rows 13 to
        ' 16.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Both totals appear only when '027' has lines this month; otherwise just the year total
        ' is written.
        If tbSqlQuery.Rows.Count > 0 Then
            ' Four lines after j = 11 give j = 15, the index of the row just before the last
            ' detail... no wait, j = 15 puts the month total at 17, right under the last detail at
            ' 16.
            j = tbSqlQuery.Rows.Count + j
            ' Filter text matches the detail query's '027' so the month total equals the sum of
            ' the listed amounts.
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & " and vousessionNo ='027' " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & " and vousessionNo ='027' " & strOrder, False)
            ' Month total at j + 2, row 17 in the example.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            ' Shown with the same "0.00" format as the detail amounts above it.
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum


            ' Year total at j + 3, row 18 in the example.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            ' Covers January through the chosen month for '027' only.
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j becomes 18 in the example, the year-total row.
            j = j + 3
        Else
            ' Empty month for '027': only the year-to-date query runs, and its single summed row
            ' is always present.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & " and vousessionNo ='027' " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' Two rows were added after j, the header and the year total, so j moves by 2.
            j = j + 2
        End If


        '大连
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and vousessionNo='028' ", False)
        ' Next section: session '028' alone. Its header again takes row j + 1.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("恒远大连")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Same detail layout as above, one row per fee line of '028', starting two rows below the
        ' current j.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '028'. When there are lines, j first jumps past them, then both totals
        ' follow.
        If tbSqlQuery.Rows.Count > 0 Then
            ' For example, j = 20 and three lines give j = 23, with the details in rows 22 to 24.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & " and vousessionNo ='028' " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & " and vousessionNo ='028' " & strOrder, False)
            ' Month total at j + 2, row 25, right under the last detail.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total at j + 3, row 26.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j becomes 26 in that example.
            j = j + 3
        Else
            ' No '028' lines this month: the year-to-date total alone is placed at j + 2.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & " and vousessionNo ='028' " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2, past the header and the year total.
            j = j + 2
        End If

        '综合事业部
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='033' or vousessionNo='032') ", False)
        ' This section combines sessions '033' and '032'. The parentheses around the OR in the
        ' query just run are needed because AND binds tighter than OR; without them, lines of
        ' '032' would escape the fee type, flag and month filters.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("综合事业部")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Lines of both sessions are interleaved in whatever order the database returns, since no
        ' ORDER BY is applied.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch on the combined line count of '033' and '032'.
        If tbSqlQuery.Rows.Count > 0 Then
            ' A combined count of 5 after j = 26 gives j = 31, with the details in rows 28 to 32.
            j = tbSqlQuery.Rows.Count + j
            ' The same two-session OR list must appear in the detail query and in both totals.
            ' Otherwise the month total would stop matching the sum of the rows listed above it.
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='033' or vousessionNo='032') " & strOrder, False)
            ' The year-to-date total covers both sessions together over the date range.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='033' or vousessionNo='032') " & strOrder, False)
            ' Month total at j + 2, row 33 in the example.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total at j + 3, row 34.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j becomes 34, the last row written for this section.
            j = j + 3
        Else
            ' Empty month for this pair: only the combined year-to-date total is fetched.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='033' or vousessionNo='032') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves past the header and the year total.
            j = j + 2
        End If

        '化工物流事业部
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='002' or vousessionNo='066') ", False)
        ' This section pairs sessions '002' and '066', with the same parenthesized OR filter as
        ' above. No session number appears in more than one section's filter, so no fee line is
        ' listed twice on the sheet.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("化工物流事业部")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Lines of '002' and '066' share one block of detail rows with no sub-grouping.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch on the pair's line count this month.
        If tbSqlQuery.Rows.Count > 0 Then
            ' One line after j = 34 gives j = 35, with the single detail in row 36.
            j = tbSqlQuery.Rows.Count + j
            ' Month total over both sessions, with the same filter as the detail query.
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='002' or vousessionNo='066') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='002' or vousessionNo='066') " & strOrder, False)
            ' Month total at row 37 in the one-line example.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total at row 38.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j becomes 38.
            j = j + 3
        Else
            ' No lines this month for the pair: the year total goes directly under the header.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='002' or vousessionNo='066') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2, past the header and the year total.
            j = j + 2
        End If


        '外高桥仓库
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='063') ", False)
        ' Session '063' alone. Parentheses around a single condition change nothing but keep the
        ' same filter shape as the grouped sections.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("外高桥仓库")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for '063', starting two rows below j.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '063': both totals when it has lines, otherwise only the year total.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j advances by the '063' line count, so j + 2 is the first free row after the
            ' details.
            j = tbSqlQuery.Rows.Count + j
            ' Month total query for '063'. The extra leading spaces in the filter text do not
            ' change the SQL.
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='063') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='063') " & strOrder, False)
            ' Month total row, directly after the details.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total row, one below the month total.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j ends on the year-total row, as after every section before it.
            j = j + 3
        Else
            ' Empty-month path for '063'.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='063') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If


        '海外事业部
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='007') ", False)
        ' Session '007' alone, laid out the same way as the single-session sections above.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("海外事业部")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' One detail row per fee line of '007'.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '007'.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the '007' detail rows.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='007') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='007') " & strOrder, False)
            ' Month total for '007' directly after its details.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total for '007' under the month total.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the '007' year-total row.
            j = j + 3
        Else
            ' No '007' lines this month: only the year-to-date total.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='007') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If


        '六灶仓库
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='061') ", False)
        ' Session '061' alone. Its header label shares its wording with the two warehouse sections
        ' that follow, which differ only in the part in brackets and in session number ('060',
        ' '062').
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("国内仓储部（六灶仓库）")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for '061'.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '061'.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the '061' detail rows.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='061') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='061') " & strOrder, False)
            ' Month total for '061'.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total for '061'.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the '061' year-total row.
            j = j + 3
        Else
            ' Empty-month path for '061'.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='061') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If

        '天津仓库
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='060') ", False)
        ' Session '060' alone, laid out like the section before it.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("国内仓储部（天津仓库）")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for '060'.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '060'.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the '060' detail rows.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='060') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='060') " & strOrder, False)
            ' Month total for '060'.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total for '060'.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the '060' year-total row.
            j = j + 3
        Else
            ' Empty-month path for '060'.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='060') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If

        '长沙仓库
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='062') ", False)
        ' Session '062' alone, the third section with this header wording.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("国内仓储部（长沙仓库）")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for '062'.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '062'.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the '062' detail rows.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='062') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='062') " & strOrder, False)
            ' Month total for '062'.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total for '062'.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the '062' year-total row.
            j = j + 3
        Else
            ' Empty-month path for '062'.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='062') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If


        '海湾公司
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & "and (vousessionNo='016' or vousessionNo='017' or vousessionNo='019'  or vousessionNo='067'  or vousessionNo='068'  or vousessionNo='069'  or vousessionNo='070'  or vousessionNo='073'  or vousessionNo='074') ", False)
        ' This section merges nine sessions: '016', '017', '019', '067', '068', '069', '070',
        ' '073' and '074'. The filter text in the query above starts with "and" with no leading
        ' space, so it relies on strSqlQuery ending in a space.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("海湾公司")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Lines of all nine sessions are listed together in one block.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch on the combined line count of the nine sessions.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the combined detail rows.
            j = tbSqlQuery.Rows.Count + j
            ' Month total over the same nine sessions. Adding or removing a session here without
            ' doing the same in the detail query and the year total would make the three disagree.
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='016' or vousessionNo='017' or vousessionNo='019'  or vousessionNo='067'  or vousessionNo='068'  or vousessionNo='069'  or vousessionNo='070'  or vousessionNo='073'  or vousessionNo='074')  " & strOrder, False)
            ' Year-to-date total over the same nine sessions.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='016' or vousessionNo='017' or vousessionNo='019'  or vousessionNo='067'  or vousessionNo='068'  or vousessionNo='069'  or vousessionNo='070'  or vousessionNo='073'  or vousessionNo='074')  " & strOrder, False)
            ' Month total row for the nine-session group.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total row for the group.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the group's year-total row.
            j = j + 3
        Else
            ' Empty-month path: the year-to-date filter still lists all nine sessions.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='016' or vousessionNo='017' or vousessionNo='019'  or vousessionNo='067'  or vousessionNo='068'  or vousessionNo='069'  or vousessionNo='070'  or vousessionNo='073'  or vousessionNo='074')  " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If

        '西安
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='026') ", False)
        ' Session '026' alone.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("恒远西安")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for '026'.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '026'.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the '026' detail rows.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='026') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='026') " & strOrder, False)
            ' Month total for '026'.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total for '026'.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the '026' year-total row.
            j = j + 3
        Else
            ' Empty-month path for '026'.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='026') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If

        '海运操作部

        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='030' or vousessionNo='031') ", False)
        ' Sessions '030' and '031' combined under one header, with the same parenthesized OR as
        ' the other grouped sections.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("海运操作部")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for both sessions together.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch on the pair's combined line count.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the combined detail rows.
            j = tbSqlQuery.Rows.Count + j
            ' Month total over both sessions.
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='030' or vousessionNo='031') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='030' or vousessionNo='031') " & strOrder, False)
            ' Month total row for the pair.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total row for the pair.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the pair's year-total row.
            j = j + 3
        Else
            ' Empty-month path for the pair.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='030' or vousessionNo='031') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If

        '空运出口
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='035') ", False)
        ' Session '035' alone.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("空运出口")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for '035'.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '035'.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the '035' detail rows.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='035') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='035') " & strOrder, False)
            ' Month total for '035'.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total for '035'.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the '035' year-total row.
            j = j + 3
        Else
            ' Empty-month path for '035'.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='035') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If

        '空运进口
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='034') ", False)
        ' Session '034' alone, placed directly after the '035' section.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("空运进口")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for '034'.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '034'.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the '034' detail rows.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='034') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='034') " & strOrder, False)
            ' Month total for '034'.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total for '034'.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the '034' year-total row.
            j = j + 3
        Else
            ' Empty-month path for '034'.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='034') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If

        '空运601库
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='064') ", False)
        ' Session '064' alone.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("空运601库")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for '064'.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '064'.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the '064' detail rows.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='064') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='064') " & strOrder, False)
            ' Month total for '064'.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total for '064'.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the '064' year-total row.
            j = j + 3
        Else
            ' Empty-month path for '064'.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='064') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If

        '报关部
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='025') ", False)
        ' Session '025' alone.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("报关部")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for '025'.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch for '025'.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the '025' detail rows.
            j = tbSqlQuery.Rows.Count + j
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='025') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='025') " & strOrder, False)
            ' Month total for '025'.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total for '025'.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j now points at the '025' year-total row.
            j = j + 3
        Else
            ' Empty-month path for '025'.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='025') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
            ' j moves by 2.
            j = j + 2
        End If

        '管理部门
        tbSqlQuery = G_objService.DB_ExecSelectSQLTable(strSqlQuery & " and (vousessionNo='005' or vousessionNo='006' or vousessionNo='011'or vousessionNo='012' or vousessionNo='013' or vousessionNo='072') ", False)
        ' The last section merges six sessions: '005', '006', '011', '012', '013' and '072'. Lines
        ' whose session is in no section's filter never appear anywhere on the sheet.
        oRow = oSheet.CreateRow(j + 1)

        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("月份")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("管理部门")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleTitle
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("支出")
        oCell.CellStyle = cellStyleTitle

        ' Detail rows for the six sessions together.
        For i As Integer = 0 To tbSqlQuery.Rows.Count - 1
            ''写每一行数据

            oRow = oSheet.CreateRow(j + i + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue(strMonth)

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue(tbSqlQuery.Rows(i)("FeeNote").ToString)

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbSqlQuery.Rows(i)("moneys").ToString))
            oCell.CellStyle = cellStyleNum
        Next

        ' Branch on the six sessions' combined line count.
        If tbSqlQuery.Rows.Count > 0 Then
            ' j skips past the detail rows, so the totals land right after them.
            j = tbSqlQuery.Rows.Count + j
            ' Month total over the same six sessions as the detail query.
            tbDataNote = G_objService.DB_ExecSelectSQLTable(strSqlNote & "    and (vousessionNo='005' or vousessionNo='006' or vousessionNo='011' or vousessionNo='012' or vousessionNo='013' or vousessionNo='072') " & strOrder, False)
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='005' or vousessionNo='006' or vousessionNo='011' or vousessionNo='012' or vousessionNo='013' or vousessionNo='072') " & strOrder, False)
            ' Month total row for the group.
            oRow = oSheet.CreateRow(j + 2)

            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("当月合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbDataNote.Rows(0)("moneys").ToString))
            oCell.CellStyle = cellStyleNum

            ' Year total row for the group.
            oRow = oSheet.CreateRow(j + 3)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            ' This is the last section, so j is not advanced: no later row is placed relative to
            ' it. A section added after this one would first need the same j update as the
            ' sections above.
            oCell.CellStyle = cellStyleNum
        Else
            ' Empty-month path: only the six-session year-to-date total is shown.
            tbPO = G_objService.DB_ExecSelectSQLTable(strSqlPo & "  and (vousessionNo='005' or vousessionNo='006' or vousessionNo='011' or vousessionNo='012' or vousessionNo='013' or vousessionNo='072') " & strOrder, False)
            oRow = oSheet.CreateRow(j + 2)
            oCell = Nothing
            oCell = oRow.CreateCell(0)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(1)
            oCell.SetCellValue("本年合计")

            oCell = Nothing
            oCell = oRow.CreateCell(2)
            oCell.SetCellValue("")

            oCell = Nothing
            oCell = oRow.CreateCell(3)
            oCell.SetCellValue(Val(tbPO.Rows(0)("moneys").ToString))
            ' As in the other branch, j is left as it was because nothing follows on the sheet.
            oCell.CellStyle = cellStyleNum
        End If
        ' Only the local reference is dropped. The sheet stays inside oWork, which Page_Load then
        ' writes to the response.
        oSheet = Nothing
    End Sub
End Class
