' Builds a one-sheet Excel 97-2003 workbook for one month, taken from the MatchSQL request value,
' and sends it to the browser as a download. Page_Load reads the value, passes it with a new
' HSSFWorkbook to ImPortExcel, then streams the filled workbook into the response. ImPortExcel
' writes a title row and then an income section and an expenditure section. Each section has a
' heading row, a column header row, one row per FeeNote group for the month, a month total and a
' year-to-date total. Every row in the expenditure section is placed by an offset from the income
' row count, so the income section must be laid out first.
Imports System.Linq
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Partial Public Class NonoperatingRsAndEs
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the raw MatchSQL request value; ImPortExcel reads its first four characters as the
    ''' year and its last two as the month.
    ''' </summary>
    Public lSql As String
    Public lTSQL As String

    ''' <summary>
    ''' Builds the workbook from the MatchSQL request value and sends it as an .xls attachment.
    ''' Output written before Response.Clear is discarded from the buffer, so only the workbook
    ''' reaches the client.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>") '关闭窗口
        Dim ExcelWorkbook As HSSFWorkbook = New HSSFWorkbook()
        lSql = Request("MatchSQL")

        ImPortExcel(lSql, ExcelWorkbook)
        Dim sFileText As String = "营业外收支.xls"
        If ExcelWorkbook Is Nothing Then Exit Sub
        Try
            Response.Clear()
            Response.ContentType = ("application/x-excel")
            ' This setting only affects text written to the response; Write sends the workbook as
            ' raw bytes.
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' UrlEncode with UTF-8 turns the Chinese file name into percent-escaped ASCII so it
            ' can be carried in the header.
            Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(sFileText, System.Text.Encoding.UTF8))
            ExcelWorkbook.Write(Response.OutputStream)
        Catch ex As Exception
            ' A write failure is only logged under the key "ex"; the request still ends through
            ' Response.End below.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        ExcelWorkbook = Nothing
        ' Response.End stops page processing, so the page lifecycle adds nothing after the
        ' workbook bytes.
        Response.End()

    End Sub
    ''' <summary>
    ''' Fills oWork with one sheet using 0-based rows, where n is the number of income groups: the
    ''' title is row 0 and the income headers are rows 1–2. Income details fill rows 3..n+2,
    ''' followed by the month total at n+3 and the year total at n+4. The expenditure headers are
    ''' rows n+5 and n+6, and its details start at n+7. For example, with n = 2, the expenditure
    ''' heading lands on row 7. strAttSQL must start with a four-digit year and end with a two-digit
    ''' month, e.g. "202403".
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim oSheet As ISheet = oWork.CreateSheet("营业外收支")
        Dim oRow As IRow
        Dim strCell As ICell
        oRow = oSheet.CreateRow(0)
        '第一行
        Dim CellStyle As ICellStyle = oWork.CreateCellStyle
        Dim Font As IFont = oWork.CreateFont
        ' This dotted-border style is applied only to the title cell in row 0.
        CellStyle.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        CellStyle.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        CellStyle.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        CellStyle.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        CellStyle.VerticalAlignment = VerticalAlignment.Center

        '第一行end
        '第二行
        Dim CellStyleTitle As ICellStyle = oWork.CreateCellStyle
        Dim FontTitle As IFont = oWork.CreateFont

        ' Used for every section heading and column header in both sections.
        CellStyleTitle.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        CellStyleTitle.VerticalAlignment = VerticalAlignment.Center
        CellStyleTitle.WrapText = True
        CellStyleTitle.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        CellStyleTitle.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        CellStyleTitle.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        CellStyleTitle.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        FontTitle.Boldweight = Short.MaxValue
        ' FontHeight is in twentieths of a point, so 200 gives a 10-point font.
        FontTitle.FontHeight = 200
        FontTitle.FontName = "Arial"
        CellStyleTitle.SetFont(FontTitle)

        Dim CellStyle1 As ICellStyle = oWork.CreateCellStyle
        Dim Font1 As IFont = oWork.CreateFont

        CellStyle1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        CellStyle1.VerticalAlignment = VerticalAlignment.Center
        CellStyle1.WrapText = True

        Font1.Boldweight = Short.MaxValue
        Font1.FontHeight = 200
        Font1.FontName = "Arial"
        CellStyle1.SetFont(Font1)

        ' Merges A1:D1 so the title spans the first four columns.
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 3))
        strCell = oRow.CreateCell(0)
        strCell.SetCellValue("财务报告附注")

        strCell.CellStyle = CellStyle

        ' Widths are in 1/256 of a character: 3000 ≈ 11.7, 22500 ≈ 88 and 6000 ≈ 23.4 characters.
        oSheet.SetColumnWidth(0, 3000)
        oSheet.SetColumnWidth(1, 22500)
        oSheet.SetColumnWidth(2, 6000)
        oRow = Nothing
        oRow = oSheet.CreateRow(1)
        ' Row height is in twips, so 800 gives 40 points, leaving room for the wrapped header
        ' text.
        oRow.Height = 800
        strCell = Nothing
        strCell = oRow.CreateCell(0)
        strCell.SetCellValue("")
        strCell.CellStyle = CellStyleTitle
        strCell = Nothing
        strCell = oRow.CreateCell(1)
        strCell.SetCellValue("营业外收入")
        strCell.CellStyle = CellStyleTitle
        strCell = Nothing
        strCell = oRow.CreateCell(2)
        strCell.SetCellValue("")
        strCell.CellStyle = CellStyleTitle
        oRow = Nothing
        oRow = oSheet.createRow(2)
        oRow.Height = 800
        strCell = Nothing
        strCell = oRow.createCell(0)
        strCell.setCellValue("月份")
        strCell.CellStyle = CellStyleTitle
        strCell = Nothing
        strCell = oRow.createCell(1)
        strCell.setCellValue("摘要")
        strCell.CellStyle = CellStyleTitle
        strCell = Nothing
        strCell = oRow.createCell(2)
        strCell.setCellValue("本月收入")
        strCell.CellStyle = CellStyleTitle


        Dim cellStyle2 As ICellStyle = oWork.CreateCellStyle
        ' Two-decimal number format, applied to every amount cell in column C.
        cellStyle2.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")

        Dim cellStyle3 As ICellStyle = oWork.CreateCellStyle
        cellStyle3.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")

        Dim strYearNo, strMonthNo As String
        Dim strlast, strlast1 As String


        ' For "202402" this gives year "2024" and month "02", and Val turns "02" into 2.
        ' Non-numeric text yields 0.
        strYearNo = Left(strAttSQL, 4)
        strMonthNo = Right(strAttSQL, 2)
        Dim intYearNo As Integer = CInt(Val(strYearNo))
        Dim intMonthNo As Integer = CInt(Val(strMonthNo))
        ' Start of the year-to-date range: midnight on 1 January of the requested year.
        strlast = intYearNo.ToString("0000") & "-01-01 00:00:00.000"

        strlast1 = ""
        ' Picks the last day of the month from the month number; any month not listed in either
        ' branch, including February, falls to the Else branch.
        If Val(strMonthNo) = 1 Or Val(strMonthNo) = 3 Or Val(strMonthNo) = 5 Or Val(strMonthNo) = 7 Or Val(strMonthNo) = 8 Or Val(strMonthNo) = 10 Or Val(strMonthNo) = 12 Then
            strlast1 = strYearNo & "-" & strMonthNo & "-31 23:59:59.999"
        ElseIf Val(strMonthNo) = 4 Or Val(strMonthNo) = 6 Or Val(strMonthNo) = 9 Or Val(strMonthNo) = 11 Then
            strlast1 = strYearNo & "-" & strMonthNo & "-30 23:59:59.999"
        Else
            ' A year divisible by 4 gets day 29; for example, "202402" gives "2024-02-29
            ' 23:59:59.999".
            If Val(strYearNo) Mod 4 = 0 Then
                strlast1 = strYearNo & "-" & strMonthNo & "-29 23:59:59.999"

            Else
                strlast1 = strYearNo & "-" & strMonthNo & "-28 23:59:59.999"
            End If
        End If


        Dim tbl1, tbl2, tbl3, tbl4 As DataTable
        Dim lSQL2, lSQL3 As String
        Dim lRow, lRow1 As Integer
        Dim strTime As String

        ' The year-to-date filter used only by the two total queries. The upper bound goes through
        ' CDate, so it is inserted as the Date's string form rather than as strlast1's literal
        ' text.
        strTime = " and finvoucher.voucherdate>='" & strlast & "'  and finvoucher.voucherdate<='" & CDate(strlast1) & "' "

        ' Monthly income grouped by FeeNote, computed as credit minus debit over posted vouchers
        ' whose fee type number contains 5301. It matches the month through year() and month()
        ' rather than strTime.
        lSQL2 = " select  FeeNote,SUM(VouCreditFee-VouDebitFee) money from  FinVoucher ,FinVoucherFee where FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo like '%5301%' " & _
                "  and finvoucher.VOverFlag=1 " & _
                "  and year(finvoucher.voucherdate)='" & intYearNo & "'  and month(finvoucher.voucherdate)='" & intMonthNo & "' " & _
                "  group by FeeNote "
        tbl2 = G_objService.DB_ExecSelectSQLTable(lSQL2, False)
        ' An aggregate without GROUP BY returns exactly one row. If no vouchers match, SUM is
        ' NULL, its ToString is "" and Val("") is 0, so the year total shows 0.
        lSQL3 = " select SUM(VouCreditFee-VouDebitFee) money from  FinVoucher ,FinVoucherFee where FinVoucher.VoucherID =FinVoucherFee.VoucherID  " & _
                " and finvoucher.VOverFlag=1 " & _
                " and FinFeeTypeNo like '%5301%'  " & strTime & "   "
        tbl4 = G_objService.DB_ExecSelectSQLTable(lSQL3, False)
        ' With no income groups, the totals go to fixed rows 3 and 4, and the month total is a
        ' literal 0 instead of a formula.
        If tbl2.Rows.Count > 0 Then
            '明细行
            For lRow = 0 To tbl2.Rows.Count - 1
                oRow = Nothing
                ' The offset of 3 skips the title row, the section heading and the column header.
                oRow = oSheet.CreateRow(lRow + 3)
                strCell = Nothing
                strCell = oRow.CreateCell(0)
                ' Column A repeats the month text exactly as given, e.g. "02", stored as a string.
                strCell.SetCellValue(strMonthNo)
                strCell = Nothing
                strCell = oRow.CreateCell(1)
                strCell.SetCellValue(tbl2.Rows(lRow)("FeeNote").ToString)
                strCell = Nothing
                strCell = oRow.CreateCell(2)
                ' Val parses the sum text, so a NULL sum becomes 0.
                strCell.SetCellValue(Val(tbl2.Rows(lRow)("money").ToString))
                strCell.CellStyle = cellStyle2

            Next
            '合计
            oRow = Nothing
            oRow = oSheet.CreateRow(tbl2.Rows.Count + 3)
            strCell = Nothing
            strCell = oRow.CreateCell(0)
            strCell.SetCellValue("")
            strCell = Nothing
            strCell = oRow.CreateCell(1)
            strCell.SetCellValue("本月合计")
            strCell = Nothing
            strCell = oRow.CreateCell(2)
            ' Covers the detail rows in Excel's 1-based numbering: with n = 2, rows 3–4 become
            ' C4:C5, giving "sum(C4:C5)".
            strCell.SetCellFormula("sum(C4:C" & tbl2.Rows.Count + 3 & ")")
            strCell.CellStyle = cellStyle2

            oRow = Nothing
            oRow = oSheet.CreateRow(tbl2.Rows.Count + 4)
            strCell = Nothing
            strCell = oRow.CreateCell(0)
            strCell.SetCellValue("")
            strCell = Nothing
            strCell = oRow.CreateCell(1)
            strCell.SetCellValue("本年合计")
            strCell = Nothing
            strCell = oRow.CreateCell(2)
            ' The year total is a stored value rather than a formula, because earlier months have
            ' no rows on this sheet.
            strCell.SetCellValue(Val(tbl4.Rows(0)("money").ToString))
            strCell.CellStyle = cellStyle2
        Else
            '合计
            oRow = Nothing
            oRow = oSheet.CreateRow(3)
            strCell = Nothing
            strCell = oRow.CreateCell(0)
            strCell.SetCellValue("")
            strCell = Nothing
            strCell = oRow.CreateCell(1)
            strCell.SetCellValue("本月合计")
            strCell = Nothing
            strCell = oRow.CreateCell(2)
            strCell.SetCellValue(0)
            strCell.CellStyle = cellStyle2

            oRow = Nothing
            oRow = oSheet.CreateRow(4)
            strCell = Nothing
            strCell = oRow.CreateCell(0)
            strCell.SetCellValue("")
            strCell = Nothing
            strCell = oRow.CreateCell(1)
            strCell.SetCellValue("本年合计")
            strCell = Nothing
            strCell = oRow.CreateCell(2)
            strCell.SetCellValue(Val(tbl4.Rows(0)("money").ToString))
            strCell.CellStyle = cellStyle2
        End If


        oRow = Nothing
        ' n+5 works in both branches: with n = 0, the totals used rows 3 and 4, so the heading
        ' lands on row 5.
        oRow = oSheet.CreateRow(tbl2.Rows.Count + 5)
        oRow.Height = 800
        strCell = Nothing
        strCell = oRow.CreateCell(0)
        strCell.SetCellValue("")
        strCell.CellStyle = CellStyleTitle
        strCell = Nothing
        strCell = oRow.CreateCell(1)
        strCell.SetCellValue("营业外支出")
        strCell.CellStyle = CellStyleTitle
        strCell = Nothing
        strCell = oRow.CreateCell(2)
        strCell.SetCellValue("")
        strCell.CellStyle = CellStyleTitle
        oRow = Nothing
        oRow = oSheet.createRow(tbl2.Rows.Count + 6)
        oRow.Height = 800
        strCell = Nothing
        strCell = oRow.createCell(0)
        strCell.setCellValue("月份")
        strCell.CellStyle = CellStyleTitle
        strCell = Nothing
        strCell = oRow.createCell(1)
        strCell.setCellValue("摘要")
        strCell.CellStyle = CellStyleTitle
        strCell = Nothing
        strCell = oRow.createCell(2)
        strCell.setCellValue("本月支出")
        strCell.CellStyle = CellStyleTitle

        Dim lSQL21, lSQL31 As String

        ' Expenditure reverses the sign to debit minus credit, so expenses come out positive. The
        ' fee type filter is 5601.
        lSQL21 = " select  FeeNote,SUM(VouDebitFee-VouCreditFee) money from  FinVoucher ,FinVoucherFee where FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo like '%5601%'" & _
                "  and finvoucher.VOverFlag=1 " & _
                "  and year(finvoucher.voucherdate)='" & intYearNo & "'  and month(finvoucher.voucherdate)='" & intMonthNo & "' " & _
                "  group by FeeNote "
        tbl1 = G_objService.DB_ExecSelectSQLTable(lSQL21, False)
        lSQL31 = " select SUM(VouDebitFee-VouCreditFee) money from  FinVoucher ,FinVoucherFee where FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo like '%5601%'  " & _
                 " and finvoucher.VOverFlag=1 " & strTime & " "
        tbl3 = G_objService.DB_ExecSelectSQLTable(lSQL31, False)

        If tbl1.Rows.Count > 0 Then
            For lRow1 = 0 To tbl1.Rows.Count - 1
                oRow = Nothing
                ' n+7 places expenditure details after the income totals (n+3, n+4) and the
                ' expenditure headers (n+5, n+6).
                oRow = oSheet.CreateRow(lRow1 + tbl2.Rows.Count + 7)
                strCell = Nothing
                strCell = oRow.CreateCell(0)
                strCell.SetCellValue(strMonthNo)
                strCell = Nothing
                strCell = oRow.CreateCell(1)
                strCell.SetCellValue(tbl1.Rows(lRow1)("FeeNote").ToString)
                strCell = Nothing
                strCell = oRow.CreateCell(2)
                strCell.SetCellValue(Val(tbl1.Rows(lRow1)("money").ToString))
                strCell.CellStyle = cellStyle2
            Next
            oRow = Nothing
            oRow = oSheet.CreateRow(tbl2.Rows.Count + tbl1.Rows.Count + 7)
            strCell = Nothing
            strCell = oRow.CreateCell(0)
            strCell.SetCellValue("")
            strCell = Nothing
            strCell = oRow.CreateCell(1)
            strCell.SetCellValue("本月合计")
            strCell = Nothing
            strCell = oRow.CreateCell(2)
            ' With n = 2 and 3 expenditure groups, the details are Excel rows 10–12 and the
            ' formula is "sum(C9:C12)". Row 9 is the column header, whose text cell SUM ignores.
            strCell.SetCellFormula("sum(C" & tbl2.Rows.Count + 7 & ":C" & tbl2.Rows.Count + tbl1.Rows.Count + 7 & ")")
            strCell.CellStyle = cellStyle2

            oRow = Nothing
            oRow = oSheet.CreateRow(tbl2.Rows.Count + tbl1.Rows.Count + 8)
            strCell = Nothing
            strCell = oRow.CreateCell(0)
            strCell.SetCellValue("")
            strCell = Nothing
            strCell = oRow.CreateCell(1)
            strCell.SetCellValue("本年合计")
            strCell = Nothing
            strCell = oRow.CreateCell(2)
            ' Year-to-date expenditure from the single-row tbl3; an empty result gives 0 through
            ' Val("").
            strCell.SetCellValue(Val(tbl3.Rows(0)("money").ToString))
            strCell.CellStyle = cellStyle2
        Else
            '合计
            oRow = Nothing
            ' With no expenditure groups, the month total is 0 at n+7 and the year total goes to
            ' n+8.
            oRow = oSheet.CreateRow(tbl2.Rows.Count + 7)
            strCell = Nothing
            strCell = oRow.CreateCell(0)
            strCell.SetCellValue("")
            strCell = Nothing
            strCell = oRow.CreateCell(1)
            strCell.SetCellValue("本月合计")
            strCell = Nothing
            strCell = oRow.CreateCell(2)
            strCell.SetCellValue(0)
            strCell.CellStyle = cellStyle2

            oRow = Nothing
            oRow = oSheet.CreateRow(tbl2.Rows.Count + 8)
            strCell = Nothing
            strCell = oRow.CreateCell(0)
            strCell.SetCellValue("")
            strCell = Nothing
            strCell = oRow.CreateCell(1)
            strCell.SetCellValue("本年合计")
            strCell = Nothing
            strCell = oRow.CreateCell(2)
            strCell.SetCellValue(Val(tbl3.Rows(0)("money").ToString))
            strCell.CellStyle = cellStyle2
        End If

        oSheet = Nothing

    End Sub


End Class
