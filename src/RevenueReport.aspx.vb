' Builds a one-sheet .xls revenue report with NPOI for the period passed in the "MatchSQL" request
' value, then streams it to the browser as a download. Page_Load creates the workbook, passes it
' to ImPortExcel to fill, and writes it to the response. ImPortExcel works out a year-start and a
' month-end from the period string and runs one query that pairs each profit center's
' current-month sums with its year-to-date sums. It lays the results out in three stacked blocks
' (income, cost, gross profit), and every block's row position is computed from the result row
' count. Totals, shares and gross figures are Excel formulas that point at those computed rows, so
' moving one block means changing every formula that refers to it.
Imports System.Data
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports System.Web.UI.WebControls
Imports NPOI.SS.Util

Partial Public Class RevenueReport
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the raw "MatchSQL" request value, which ImPortExcel reads as a year/month period
    ''' string, not as SQL.
    ''' </summary>
    Public lSql As String '主SQL语句
    Public lTSQL As String

    ''' <summary>
    ''' Fills the workbook first and only then rewrites the response, so any exception thrown while
    ''' building the sheet escapes before headers are changed.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Written before the file is built, so this script is part of the buffered output that
        ' Response.Clear later discards.
        Response.Write("<script>window.close();</script>")

        '创建Excel
        Dim workbook As New HSSFWorkbook
        ' Expected to start with a four-character year and end with a two-digit month; ImPortExcel
        ' slices it by position.
        lSql = Request("MatchSQL")
        '导入Excel
        ImPortExcel(lSql, workbook)
        Dim filename As String = "营业报表.xls"
        If workbook Is Nothing Then
            Exit Sub
        End If
        Try
            ' Clear drops the page output buffered so far, so the file bytes are not mixed with
            ' markup.
            Response.Clear()
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The Chinese file name is URL-encoded as UTF-8 so it survives in the header, which
            ' only carries ASCII safely.
            Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(filename, System.Text.Encoding.UTF8))
            workbook.Write(Response.OutputStream)
            Response.Flush()
            ' Set after Flush so the rest of the page's rendered markup is not appended to the
            ' downloaded workbook.
            Response.SuppressContent = True
        Catch ex As Exception
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        workbook = Nothing
    End Sub
    ''' <summary>
    ''' Builds the whole sheet in oWork. For a query returning count rows, the 0-based row layout
    ''' is: 0 sheet heading, 1 income titles, 2..count+1 income data, count+2 income total, count+4
    ''' cost titles, count+5..2count+4 cost data, 2count+5 cost total, 2count+7 gross titles,
    ''' 2count+8..3count+7 gross data, 3count+8 gross total. Formulas use Excel's 1-based rows,
    ''' which is why they add one to these indexes.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)

        Dim datestart, dateend As String
        Dim ltbClient As Data.DataTable

        Dim years As String
        Dim months As String
        '给sheel一个名称
        Dim sheetl As ISheet = oWork.CreateSheet("营业报表")
        Dim cell As ICell
        Dim row As IRow = sheetl.CreateRow(0)
        ' Dotted thin-border style, used only for the merged heading cell.
        Dim headStyle As ICellStyle = oWork.CreateCellStyle
        Dim headfont As IFont = oWork.CreateFont
        Dim fa As IFont
        headStyle.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        headStyle.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        headStyle.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        headStyle.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        headStyle.VerticalAlignment = VerticalAlignment.Center
        Dim cellstyle As ICellStyle
        ' Bold, centred, wrapped style with medium borders, shared by all three title rows.
        Dim styleTITLE As ICellStyle = oWork.CreateCellStyle
        fa = oWork.CreateFont()

        styleTITLE.Alignment = HorizontalAlignment.Center
        styleTITLE.VerticalAlignment = VerticalAlignment.Center
        styleTITLE.WrapText = True
        styleTITLE.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        styleTITLE.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        styleTITLE.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        styleTITLE.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium

        '给字体定义不同的格式
        fa.Boldweight = 32767
        ' FontHeight is in twentieths of a point, so 200 gives a 10-point font.
        fa.FontHeight = 200
        fa.FontName = "Arial"
        styleTITLE.SetFont(fa)
        '定义需要的CellStyle
        cellstyle = oWork.CreateCellStyle
        ' A second font object is created so that styling cellstyle does not change the font
        ' already attached to styleTITLE.
        fa = oWork.CreateFont()

        cellstyle.Alignment = HorizontalAlignment.Center
        cellstyle.VerticalAlignment = VerticalAlignment.Center
        cellstyle.WrapText = True
        fa.Boldweight = 32767
        fa.FontHeight = 200
        fa.FontName = "Arial"
        cellstyle.SetFont(fa)

        '合并单元格
        sheetl.AddMergedRegion(New CellRangeAddress(0, 0, 0, 5))
        '设置第一行内容
        cell = row.CreateCell(0)
        '为单元格赋值
        cell.SetCellValue("财务报告附注")
        ' The merge above spans A1:F1 (row 0, columns 0 to 5), so this heading text stretches
        ' across all six report columns.
        cell.CellStyle = headStyle

        '设置宽度---------------
        sheetl.SetColumnWidth(0, 6000)
        ' Widths are in 1/256ths of a character, so 4500 is roughly 17 characters and column A's
        ' 6000 roughly 23.
        sheetl.SetColumnWidth(1, 4500)
        sheetl.SetColumnWidth(2, 4500)
        sheetl.SetColumnWidth(3, 4500)
        sheetl.SetColumnWidth(4, 4500)
        sheetl.SetColumnWidth(5, 4500)

        '设置标题---------------
        row = Nothing
        row = sheetl.CreateRow(1)
        ' Height is in twips, so 20 * 60 gives a 60-point title row; data rows use 20 * 40, which
        ' is 40 points.
        row.Height = 20 * 60

        cell = Nothing
        cell = row.CreateCell(0)
        cell.SetCellValue("收入")
        cell.CellStyle = styleTITLE

        cell = Nothing
        cell = row.CreateCell(1)
        cell.SetCellValue("利润中心")
        cell.CellStyle = styleTITLE


        cell = Nothing
        cell = row.CreateCell(2)
        cell.SetCellValue("")
        cell.CellStyle = styleTITLE

        cell = Nothing
        cell = row.CreateCell(3)
        cell.SetCellValue("本月")
        cell.CellStyle = styleTITLE


        cell = Nothing
        cell = row.CreateCell(4)
        cell.SetCellValue("累计")
        cell.CellStyle = styleTITLE


        cell = Nothing
        cell = row.CreateCell(5)
        cell.SetCellValue("占比%")
        cell.CellStyle = styleTITLE

        Dim cellstyleDate As ICellStyle
        cellstyleDate = oWork.CreateCellStyle
        ' Two-decimal number format, applied to every data, total and formula cell, including the
        ' text cells in columns B and C.
        cellstyleDate.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")

        Dim cellstyleDatePer As ICellStyle
        cellstyleDatePer = oWork.CreateCellStyle
        cellstyleDatePer.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' The year is taken from the first four characters and the month from the last two, so a
        ' value like "yyyy-05" yields month "05".
        years = Left(strAttSQL, 4)
        months = Right(strAttSQL, 2)
        ' The cumulative window starts on the first of January of the chosen year, which makes the
        ' "b" sums year-to-date.
        datestart = years & "-01-01 00:00:00.000"
        dateend = ""

        '计算月末日
        If Val(months) = 1 Or Val(months) = 3 Or Val(months) = 5 Or Val(months) = 7 Or Val(months) = 8 Or Val(months) = 10 Or Val(months) = 12 Then

            dateend = years & "-" & months & "-31 23:59:59.999"
        ElseIf Val(months) = 4 Or Val(months) = 6 Or Val(months) = 9 Or Val(months) = 11 Then

            dateend = years & "-" & months & "-30 23:59:59.999"

        Else
            ' February and any month value not matched above land in this branch. The last day is
            ' 29 when the year is divisible by 4, and 28 otherwise.
            If Val(years) Mod 4 = 0 Then

                dateend = years & "-" & months & "-29 23:59:59.999"
            Else
                dateend = years & "-" & months & "-28 23:59:59.999"
            End If
        End If


        ' strWHR bounds subquery b from the year start to the last millisecond of the month-end
        ' day. Subquery a instead filters on year() and month() equality, so it covers only the
        ' chosen month. The right join keeps every profit center that has year-to-date postings
        ' even when it has none this month; a's columns then come back as DBNull.
        Dim strSQL, strWHR As String
        strWHR = " and finvoucher.voucherdate>='" & Replace(datestart, "'", "''") & "' " & _
        " and finvoucher.voucherdate<='" & CDate(dateend) & "' "


        '现有的
        strSQL = "select  * from (select  MTProfitCenter.ProfitCenterNameC," & _
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) zhushounew," & _
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) incomenew," & _
        "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) zhuninew,sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) costnew from FinVoucherFee ,FinVoucher ,MTProfitCenter  where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 " & " and ProfitCenterNameC <> '' and year(finvoucher.voucherdate)='" & Replace(years, "'", "''") & "' " & " and month(finvoucher.voucherdate)='" & Replace(months, "'", "''") & "' " & " group by ProfitCenterNameC)a right join (select   MTProfitCenter.ProfitCenterNameC,sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) zhushou,sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) income," & _
        " sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end)shuni,sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) cost from FinVoucherFee ,FinVoucher,MTProfitCenter   where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 " & "   and ProfitCenterNameC <> '' " & strWHR & "   group by ProfitCenterNameC)b on a.ProfitCenterNameC=b.ProfitCenterNameC  order  by  b.ProfitCenterNameC "


        ' Columns arrive as a's five (name, zhushounew, incomenew, zhuninew, costnew) followed by
        ' b's, so index 5 is b.ProfitCenterNameC.
        ltbClient = G_objService.DB_ExecSelectSQLTable(strSQL, False)

        ' With a null or empty result, nothing beyond the heading and income title rows is
        ' written.
        If Not (ltbClient Is Nothing) Then
            If ltbClient.Rows.Count > 0 Then
                Dim count As Integer
                count = ltbClient.Rows.Count
                ' Each iteration writes one data row into each of the three blocks. The first
                ' iteration also writes the cost and gross title rows, and the last writes the
                ' three total rows, because all of their positions depend on count.
                For i As Integer = 0 To ltbClient.Rows.Count - 1 Step 1

                    ' Example with count = 3: cost titles go to 0-based row 7 (Excel 8) and gross
                    ' titles to row 13 (Excel 14).
                    If (i = 0) Then

                        row = sheetl.CreateRow(i + count + 4)
                        row.Height = 20 * 40

                        cell = Nothing
                        cell = row.CreateCell(0)
                        cell.SetCellValue("成本")
                        cell.CellStyle = styleTITLE

                        cell = Nothing
                        cell = row.CreateCell(1)
                        cell.SetCellValue("利润中心")
                        cell.CellStyle = styleTITLE


                        cell = Nothing
                        cell = row.CreateCell(2)
                        cell.SetCellValue("")
                        cell.CellStyle = styleTITLE

                        cell = Nothing
                        cell = row.CreateCell(3)
                        cell.SetCellValue("本月")
                        cell.CellStyle = styleTITLE


                        cell = Nothing
                        cell = row.CreateCell(4)
                        cell.SetCellValue("累计")
                        cell.CellStyle = styleTITLE


                        cell = Nothing
                        cell = row.CreateCell(5)
                        cell.SetCellValue("其中")
                        cell.CellStyle = styleTITLE
                        '-------------------------------------------------------没行的内容
                        row = sheetl.CreateRow(i + count * 2 + 7)
                        ' The gross-profit title row just created sits at 2count+7, one blank row
                        ' below the cost total at 2count+5.
                        row.Height = 20 * 40
                        cell = Nothing
                        cell = row.CreateCell(0)
                        cell.SetCellValue("毛利")
                        cell.CellStyle = styleTITLE


                        cell = Nothing
                        cell = row.CreateCell(1)
                        cell.SetCellValue("利润中心")
                        cell.CellStyle = styleTITLE


                        cell = Nothing
                        cell = row.CreateCell(2)
                        cell.SetCellValue("")
                        cell.CellStyle = styleTITLE

                        cell = Nothing
                        cell = row.CreateCell(3)
                        cell.SetCellValue("本月")
                        cell.CellStyle = styleTITLE


                        cell = Nothing
                        cell = row.CreateCell(4)
                        cell.SetCellValue("累计")
                        cell.CellStyle = styleTITLE


                        cell = Nothing
                        cell = row.CreateCell(5)
                        cell.SetCellValue("毛利率%")
                        cell.CellStyle = styleTITLE

                    End If


                    ' Income data starts at 0-based row 2 (Excel row 3), directly under the income
                    ' titles.
                    row = sheetl.CreateRow(i + 2)
                    row.Height = 20 * 40
                    cell = Nothing
                    cell = row.CreateCell(0)
                    cell.SetCellValue("")
                    cell.CellStyle = cellstyle


                    cell = Nothing
                    cell = row.CreateCell(1)


                    ' Uses the position rather than the column name, so the name comes from b and
                    ' is filled even when the profit center has no current-month row in a.
                    cell.SetCellValue(ltbClient.Rows(i).Item(5).ToString)

                    cell.CellStyle = cellstyleDate
                    cell = Nothing
                    cell = row.CreateCell(2)
                    cell.SetCellValue("............")
                    cell.CellStyle = cellstyleDate
                    cell = Nothing
                    cell = row.CreateCell(3)
                    ' The month figure is zhushounew + incomenew - costnew from subquery a. When a
                    ' has no match, ToString gives "" and Val("") is 0, so the cell shows 0
                    ' instead of failing.
                    cell.SetCellValue(Val(ltbClient.Rows(i).Item("zhushounew").ToString) + Val(ltbClient.Rows(i).Item("incomenew").ToString) - Val(ltbClient.Rows(i).Item("costnew").ToString))
                    cell.CellStyle = cellstyleDate


                    cell = Nothing
                    cell = row.CreateCell(4)
                    ' The same combination as the month figure, but taken from the year-to-date
                    ' columns of b.
                    cell.SetCellValue(Val(ltbClient.Rows(i).Item("zhushou").ToString) + Val(ltbClient.Rows(i).Item("income").ToString) - Val(ltbClient.Rows(i).Item("cost").ToString))
                    cell.CellStyle = cellstyleDate
                    cell = Nothing
                    cell = row.CreateCell(5)
                    ' This center's year-to-date income is divided by the income total row and
                    ' multiplied by 100. The dollar sign pins the row so every data row divides by
                    ' the same total: with count = 3, row 0 gets (E3/E$6)* 100.
                    cell.SetCellFormula("(E" & i + 3 & "/E$" & count + 3 & ")* 100")
                    cell.CellStyle = cellstyleDate
                    '-------------------------------------------------------没行的内容
                    row = sheetl.CreateRow(i + count + 5)
                    ' The cost data row at 0-based i+count+5 is Excel row i+count+6, the row the
                    ' gross-profit formulas subtract.
                    row.Height = 20 * 40
                    cell = Nothing
                    cell = row.CreateCell(0)
                    cell.SetCellValue("")
                    cell.CellStyle = cellstyle


                    cell = Nothing
                    cell = row.CreateCell(1)
                    cell.SetCellValue(ltbClient.Rows(i).Item(5).ToString)
                    cell.CellStyle = cellstyleDate
                    cell = Nothing
                    cell = row.CreateCell(2)
                    cell.SetCellValue("............")
                    cell.CellStyle = cellstyleDate
                    cell = Nothing
                    cell = row.CreateCell(3)
                    ' The cost block shows only zhuninew and shuni. costnew and cost are already
                    ' subtracted inside the income figures.
                    cell.SetCellValue(Val(ltbClient.Rows(i).Item("zhuninew").ToString))

                    cell.CellStyle = cellstyleDate


                    cell = Nothing
                    cell = row.CreateCell(4)
                    cell.SetCellValue(Val(ltbClient.Rows(i).Item("shuni").ToString))
                    cell.CellStyle = cellstyleDate


                    cell = Nothing
                    cell = row.CreateCell(5)
                    cell.SetCellFormula("")

                    cell.CellStyle = cellstyleDate
                    ' The gross-profit data row sits at 0-based i+2count+8, which is Excel row
                    ' i+2count+9.
                    row = sheetl.CreateRow(i + count * 2 + 8)
                    row.Height = 20 * 40
                    cell = Nothing
                    cell = row.CreateCell(0)
                    cell.SetCellValue("")
                    cell.CellStyle = cellstyle


                    cell = Nothing
                    cell = row.CreateCell(1)
                    cell.SetCellValue(ltbClient.Rows(i).Item(5).ToString)
                    cell.CellStyle = cellstyleDate

                    cell = Nothing
                    cell = row.CreateCell(2)
                    cell.SetCellValue("............")
                    cell.CellStyle = cellstyleDate


                    cell = Nothing
                    cell = row.CreateCell(3)
                    ' Subtracts this center's cost-month cell from its income-month cell. With
                    ' count = 3 and i = 0, the formula is D3-D9.
                    cell.SetCellFormula("D" & i + 3 & "-D" & i + 6 + count)


                    cell.CellStyle = cellstyleDate


                    cell = Nothing
                    cell = row.CreateCell(4)
                    ' Does the same subtraction on the year-to-date column E.
                    cell.SetCellFormula("E" & i + 3 & "-E" & i + 6 + count)

                    cell.CellStyle = cellstyleDate


                    cell = Nothing
                    cell = row.CreateCell(5)
                    ' Divides this row's gross year-to-date figure by the matching income
                    ' year-to-date figure and multiplies by 100. With count = 3 and i = 0, the
                    ' formula is (E15/E3)* 100.
                    cell.SetCellFormula("(E" & i + 9 + count * 2 & "/E" & i + 3 & ")* 100")
                    cell.CellStyle = cellstyleDate
                    ' Totals are written once, after the last index is known, so the SUM ranges
                    ' can reach every data row.
                    If i = ltbClient.Rows.Count - 1 Then

                        '-------------------------------------------------------没行的内容
                        row = sheetl.CreateRow(count + 2)
                        ' The income total sits directly under the last income data row. With
                        ' count = 3, it is Excel row 6, summing D3:D5.
                        row.Height = 20 * 40
                        cell = Nothing
                        cell = row.CreateCell(0)
                        cell.SetCellValue("")
                        cell.CellStyle = cellstyle


                        cell = Nothing
                        cell = row.CreateCell(1)
                        cell.SetCellValue("合计")
                        cell.CellStyle = cellstyleDate
                        cell = Nothing
                        cell = row.CreateCell(2)
                        cell.SetCellValue("............")
                        cell.CellStyle = cellstyleDate
                        cell = Nothing
                        cell = row.CreateCell(3)
                        cell.SetCellFormula("SUM(D3:D" & count + 2 & ")")

                        cell.CellStyle = cellstyleDate


                        cell = Nothing
                        cell = row.CreateCell(4)
                        cell.SetCellFormula("SUM(E3:E" & count + 2 & ")")
                        cell.CellStyle = cellstyleDate


                        cell = Nothing
                        cell = row.CreateCell(5)

                        cell.SetCellFormula("(E" & count + 3 & "/E$" & 3 + count & ")* 100")




                        cell.CellStyle = cellstyleDate
                        row = sheetl.CreateRow(count * 2 + 5)
                        row.Height = 20 * 40
                        cell = Nothing
                        cell = row.CreateCell(0)
                        cell.SetCellValue("")
                        cell.CellStyle = cellstyle


                        cell = Nothing
                        cell = row.CreateCell(1)
                        cell.SetCellValue("合计")
                        cell.CellStyle = cellstyleDate
                        cell = Nothing
                        cell = row.CreateCell(2)
                        cell.SetCellValue("............")
                        cell.CellStyle = cellstyleDate
                        cell = Nothing
                        cell = row.CreateCell(3)

                        ' This runs only when i = count - 1, so the range runs from the last cost
                        ' data row back up to the first. With count = 3 it becomes D11:D9, which
                        ' Excel treats as D9:D11.
                        cell.SetCellFormula("SUM(D" & i + count + 6 & ":D" & count + 6 & ")")


                        cell.CellStyle = cellstyleDate


                        cell = Nothing
                        cell = row.CreateCell(4)

                        cell.SetCellFormula("SUM(E" & i + count + 6 & ":E" & count + 6 & ")")

                        cell.CellStyle = cellstyleDate


                        cell = Nothing
                        cell = row.CreateCell(5)

                        cell.SetCellFormula("SUM(F" & i + count + 6 & ":F" & count + 6 & ")")



                        cell.CellStyle = cellstyleDate
                        '-------------------------------------------------------没行的内容
                        row = sheetl.CreateRow(count * 3 + 8)
                        ' The gross total row is 0-based 3count+8. With count = 3, that is Excel
                        ' row 18, under gross data rows 15 to 17.
                        row.Height = 20 * 40
                        cell = Nothing
                        cell = row.CreateCell(0)
                        cell.SetCellValue("")
                        cell.CellStyle = cellstyle


                        cell = Nothing
                        cell = row.CreateCell(1)
                        cell.SetCellValue("合计")
                        cell.CellStyle = cellstyleDate
                        cell = Nothing
                        cell = row.CreateCell(2)
                        cell.SetCellValue("............")
                        cell.CellStyle = cellstyleDate
                        cell = Nothing
                        cell = row.CreateCell(3)

                        ' Uses the same reversed-range pattern as the cost total. With count = 3,
                        ' the range is D17:D15.
                        cell.SetCellFormula("SUM(D" & i + count * 2 + 9 & ":D" & count * 2 + 9 & ")")


                        cell.CellStyle = cellstyleDate


                        cell = Nothing
                        cell = row.CreateCell(4)

                        cell.SetCellFormula("SUM(E" & i + count * 2 + 9 & ":E" & count * 2 + 9 & ")")
                        cell.CellStyle = cellstyleDate


                        cell = Nothing
                        cell = row.CreateCell(5)

                        ' When i = count - 1, E{i+4} is the income total row E{count+3}, so this
                        ' gives the overall gross year-to-date as a percentage of total income.
                        cell.SetCellFormula("(E" & count * 3 + 9 & "/E" & i + 4 & ")* 100")

                        cell.CellStyle = cellstyleDate

                    End If
                Next


            End If
        End If

        ' Only the local reference is cleared. The sheet stays part of oWork, which Page_Load then
        ' writes out.
        sheetl = Nothing
    End Sub
End Class
