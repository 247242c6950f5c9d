Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports System.Web

Partial Public Class JobCostCenterExl6
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the MatchSQL query-string filter after it is URL-decoded and passed through
    ''' SB_CheckAttSQL in Page_Load. It is joined with lTSQL into one filter that every export query
    ''' appends after its own WHERE predicates. ImPortACCExl declares a local lSql that hides this
    ''' field inside that method.
    ''' </summary>
    Public lSql As String
    ''' <summary>
    ''' Holds the StrSQL query-string filter after SB_CheckAttSQL. Unlike MatchSQL it is not
    ''' URL-decoded first. Page_Load appends it directly after lSql, so the two filters must
    ''' together form a valid continuation of a WHERE clause.
    ''' </summary>
    Public lTSQL As String


    ''' <summary>
    ''' Builds one HSSF workbook from the filtered account data and sends it as an .xls attachment.
    ''' The export methods run in a fixed order against the same workbook, so the sheets appear in
    ''' that order: one sheet per currency, then the detail sheet, then the base-currency sheet. The
    ''' combined filter is added to the end of every SQL statement, so it must be empty or start
    ''' with a conjunction such as " and ".
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This script goes out before any workbook bytes. When the response is buffered,
        ' Response.Clear further down discards it before the file is written.
        Response.Write("<script>window.close();</script>")

        Dim oWork As HSSFWorkbook = New HSSFWorkbook()
        Dim strSQL As String
        '读取信息
        lSql = G_objService.SB_CheckAttSQL(HttpUtility.UrlDecode(Request("MatchSQL")))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))
        ' The order matters: MatchSQL predicates come first and StrSQL predicates follow them. The
        ' resulting string is appended verbatim after each query's fixed predicates, and before
        ' any GROUP BY.
        strSQL = lSql + lTSQL
        ' 导出海外预收款
        ImPortExcel(strSQL, oWork)
        ' Adds the detail sheet after all per-currency sheets. It uses the same workbook, so its
        ' styles and fonts add to the workbook-wide style tables.
        ImPortACCExl(strSQL, oWork)
        ' Adds the base-currency summary as the last sheet.
        ImPortCurExl(strSQL, oWork)
        Dim strName As String
        strName = "海外预收款.xls"
        If oWork Is Nothing Then
            Exit Sub
        End If
        Try
            Response.Clear()
            Response.ContentType = "application/x-excel"
            ' The body encoding is GB2312. The file name is URL-encoded as UTF-8 separately so the
            ' non-ASCII name survives in the Content-Disposition header.
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(strName, System.Text.Encoding.UTF8))
            ' Serialises the whole workbook, every sheet built above, straight into the response
            ' stream in binary .xls format.
            oWork.Write(Response.OutputStream)
            ' Response.End ends the request by raising ThreadAbortException. The first Catch
            ' rethrows it, so a successful download never reaches the lines after the Try block.
            Response.End()
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing keeps the normal end-of-response abort from being treated as a failure
            ' and logged through the general handler below.
            Throw
        Catch ex As Exception
            ' Any other failure while writing is only logged. Execution then falls through to the
            ' dialog-close script.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        oWork = Nothing

        ' Reached only when writing the workbook raised an ordinary exception, because on success
        ' Response.End aborts the thread first.
        Response.Write("<script>parent.G_DialogClose();</script>")
    End Sub

#Region "海外人员成本"
    ''' <summary>
    ''' Builds one sheet per distinct non-zero currency. Each sheet has a title row, a header row
    ''' (settlement unit, currency, one column per year-month, total), one row per settlement-unit
    ''' name and a final totals row. For each currency it runs three queries: the months, the
    ''' per-unit sums and the overall sums. The column positions match because the header cells and
    ''' both SUM lists are built from one pass over the same month table.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)

        Dim strSQL As String

        ' 制单日期兼容11月份以前的，修改为2018-10-01
        strSQL = " select distinct SvcAccount.CurrencyType from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where "
        strSQL += "  SvcAccount.CreditDebitType=1   and  SvcAccount.InnerFeeType<>2 "
        strSQL += " and SvcAccount.AccountType=2   and SvcHBill.MakingDate>='2018-10-01' and SvcAccount.OverFlag<>0 "
        strSQL += "And SvcAccount.lockfeedate < '2000-01-01'"
        strSQL += "And  SvcAccount.CurrencyType <> 0 " + strAttSQL
        Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                ' The sheet name is the currency label from GetCurr, for example code 1 becomes
                ' "USD". Two codes that map to the same label would produce the same sheet name.
                Dim oInStockSheet As ISheet = oWork.CreateSheet(GetCurr(G_objService.SB_MyVal(dt.Rows(i)(0).ToString())))
                Dim oInStockRow As IRow = oInStockSheet.CreateRow(0)
                ' NPOI row heights are in twips, 1/20 of a point, so 960 is a 48-point title row.
                oInStockRow.Height = 960
                Dim oInStockCellStyle As ICellStyle = oWork.CreateCellStyle
                oInStockCellStyle.Alignment = HorizontalAlignment.Center
                oInStockCellStyle.VerticalAlignment = VerticalAlignment.Center
                oInStockCellStyle.WrapText = True
                Dim oinStockcellFont As IFont = oWork.CreateFont()
                oinStockcellFont.Boldweight = 32767
                oinStockcellFont.FontHeight = 270
                oinStockcellFont.FontName = "Arial Black"
                oInStockCellStyle.SetFont(oinStockcellFont)

                Dim colSql As String
                ' Lists the distinct year/month pairs of bill dates for this one currency. The
                ' query has no ORDER BY, so column order follows the database's row order. The
                ' header loop and the SUM-building loop both walk this table in the same order, so
                ' they still line up.
                colSql = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"
                colSql += "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
                colSql += "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcAccount.OverFlag<>0  "
                colSql += "  and SvcAccount.CreditDebitType=1    and SvcAccount.InnerFeeType<>2 "
                ' The currency code is inserted as a quoted literal taken from the first query's
                ' result, so it is compared as text against CurrencyType.
                colSql += " and SvcAccount.AccountType=2     and SvcHBill.MakingDate>='2018-10-01'  and SvcAccount.CurrencyType='" + dt.Rows(i)(0).ToString + "'"
                colSql += " And SvcAccount.lockfeedate < '2000-01-01'" + strAttSQL
                Dim dtCur As DataTable = G_objService.DB_ExecSelectSQLTable(colSql, False)
                If dtCur.Rows.Count > 0 Then
                    ' The loop runs to Count+2 so it covers the two leading columns, every month
                    ' and the total column. For example, with 3 months it sets widths for columns
                    ' 0 through 5. Widths are in 1/256ths of a character.
                    For j As Integer = 0 To dtCur.Rows.Count + 2
                        oInStockSheet.SetColumnWidth(j, 4500)
                    Next
                End If

                ' The title spans from column 0 to the total column. With no months, dtCur is
                ' empty and the merge covers columns 0 to 2.
                oInStockSheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, dtCur.Rows.Count + 2))
                Dim oInStockCell As ICell = oInStockRow.CreateCell(0)
                oInStockCell.SetCellValue("海外预收款")
                oInStockCell.CellStyle = oInStockCellStyle
                ' Freezes the first two columns and the first two rows, so the unit and currency
                ' columns and the title and header rows stay visible while scrolling.
                oInStockSheet.CreateFreezePane(2, 2, 2, 2)

                '' 列头
                Dim columnCellStyle As ICellStyle = oWork.CreateCellStyle
                Dim columnFont As IFont = oWork.CreateFont()
                columnCellStyle.Alignment = HorizontalAlignment.Center
                columnCellStyle.VerticalAlignment = VerticalAlignment.Center
                columnCellStyle.WrapText = True
                columnCellStyle.BorderBottom = BorderStyle.Medium
                columnCellStyle.BorderLeft = BorderStyle.Medium
                columnCellStyle.BorderTop = BorderStyle.Medium
                columnCellStyle.BorderRight = BorderStyle.Medium
                columnFont.Boldweight = 32767
                columnFont.FontHeight = 200
                columnFont.FontName = "Arial"
                columnCellStyle.SetFont(columnFont)

                oInStockRow = Nothing
                ' Row 1 is the header row. Data rows start at row 2.
                oInStockRow = oInStockSheet.CreateRow(1)
                oInStockRow.Height = 1200

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(0)
                oInStockCell.SetCellValue("结算单位")
                oInStockCell.CellStyle = columnCellStyle

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(1)
                oInStockCell.SetCellValue("币种")
                oInStockCell.CellStyle = columnCellStyle
                colSql = ""
                If dtCur.Rows.Count > 0 Then
                    For k As Integer = 0 To dtCur.Rows.Count - 1
                        Dim str As String = ""
                        ' Builds a yyyymm label by zero-padding single-digit months. For example,
                        ' 2019 and 3 give "201903", while 2019 and 11 give "201911".
                        If G_objService.SB_MyVal(dtCur.Rows(k)(1)) < 10 Then
                            str = G_objService.SB_MyVal(dtCur.Rows(k)(0).ToString) & "0" & G_objService.SB_MyVal(dtCur.Rows(k)(1).ToString)
                        Else
                            str = G_objService.SB_MyVal(dtCur.Rows(k)(0).ToString) & "" & G_objService.SB_MyVal(dtCur.Rows(k)(1).ToString)
                        End If

                        ' Adds one conditional SUM per month, each ending in a comma. For example,
                        ' two months produce "sum(case … month 3 …),sum(case … month 4 …),". The
                        ' trailing comma is consumed because the SELECT adds the overall sum right
                        ' after this list.
                        colSql &= "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(dtCur.Rows(k)(0).ToString) & " and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(dtCur.Rows(k)(1).ToString) & " then (SvcAccount.OverFeeAmount) else 0 end),"
                        oInStockCell = Nothing
                        ' Month headers start at column 2, after the unit and currency columns,
                        ' matching the month sums at result columns 2 and up.
                        oInStockCell = oInStockRow.CreateCell(k + 2)
                        oInStockCell.SetCellValue(str)
                        oInStockCell.CellStyle = columnCellStyle
                    Next
                End If
                oInStockCell = Nothing
                ' The total column sits right after the last month. With zero months it falls at
                ' column 2.
                oInStockCell = oInStockRow.CreateCell(dtCur.Rows.Count + 2)
                oInStockCell.SetCellValue("合计")
                oInStockCell.CellStyle = columnCellStyle
                '数据行
                Dim lsql1 As String
                ' Result layout: column 0 is the unit name, column 1 the currency code, columns 2
                ' to Count+1 the monthly sums, and column Count+2 the overall sum. The cell
                ' indexes below depend on this layout.
                lsql1 = "select obj.ObjectNameC,SvcAccount.CurrencyType," + colSql
                ' MTObject is joined twice. The alias obj supplies the display name, and the
                ' unaliased join leaves MTObject columns available to the predicates that follow.
                lsql1 += "sum(SvcAccount.OverFeeAmount) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo"
                lsql1 += "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcHBill.MakingDate>='2018-10-01' "
                lsql1 += "  and  SvcAccount.CreditDebitType=1   and SvcAccount.OverFlag<>0  "
                lsql1 += "  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2    and svcaccount.CurrencyType='" + dt.Rows(i)(0).ToString + "'"
                lsql1 += "And SvcAccount.lockfeedate < '2000-01-01'"
                lsql1 += strAttSQL
                ' One row per unit name within this currency. Different object numbers with the
                ' same ObjectNameC are merged into one row.
                lsql1 += "  group by obj.ObjectNameC,SvcAccount.CurrencyType"
                Dim oInStockCellStyle1 As ICellStyle = oWork.CreateCellStyle
                Dim oDataFont1 As IFont = oWork.CreateFont
                oInStockCellStyle1.Alignment = HorizontalAlignment.Center
                oInStockCellStyle1.VerticalAlignment = VerticalAlignment.Center
                oInStockCellStyle1.WrapText = True
                oDataFont1.Boldweight = 32767
                oDataFont1.FontHeight = 200
                oDataFont1.FontName = "Arial"
                oInStockCellStyle1.SetFont(oDataFont1)
                ' The amount style only sets the built-in "0.00" number format. It has no borders,
                ' alignment or font of its own.
                Dim oAmountDataCellStyle As ICellStyle = oWork.CreateCellStyle
                oAmountDataCellStyle.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
                Try

                    Dim dtResult As DataTable = G_objService.DB_ExecSelectSQLTable(lsql1, False)
                    Dim i1 As Integer = 0
                    Dim totalsql As String

                    ' Repeats the same SUM list without grouping by unit. The empty literal in
                    ' column 0 keeps the month sums at columns 2 and up and the total at Count+2,
                    ' matching the data rows.
                    totalsql = "select '',SvcAccount.CurrencyType," + colSql
                    totalsql += "SUM(SvcAccount.OverFeeAmount) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
                    totalsql += " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where   SvcAccount.CreditDebitType=1 "
                    totalsql += "    and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2 "
                    totalsql += " and SvcHBill.MakingDate>='2018-10-01' and SvcAccount.OverFlag<>0 and svcaccount.CurrencyType='" + dt.Rows(i)(0).ToString + "'"
                    totalsql += "And SvcAccount.lockfeedate < '2000-01-01'"
                    totalsql += strAttSQL

                    ' CurrencyType is fixed by a predicate and is the only grouping key, so this
                    ' returns at most one row, which the totals row reads as Rows(0).
                    totalsql += " group by SvcAccount.CurrencyType"
                    Dim dtTotal As DataTable = G_objService.DB_ExecSelectSQLTable(totalsql, False)

                    Dim j1 As Integer = 0
                    For j1 = 0 To dtResult.Rows.Count - 1
                        ' Data rows are placed below the title row (row 0) and the header row (row
                        ' 1).
                        oInStockRow = oInStockSheet.CreateRow(j1 + 2)
                        oInStockRow.Height = 800
                        oInStockCell = Nothing
                        oInStockCell = oInStockRow.CreateCell(0)
                        oInStockCell.SetCellValue(dtResult.Rows(j1)(0).ToString)
                        oInStockCell.CellStyle = oInStockCellStyle1


                        oInStockCell = Nothing
                        oInStockCell = oInStockRow.CreateCell(1)
                        ' The currency column repeats this sheet's currency label on every row,
                        ' since the query fixes CurrencyType.
                        oInStockCell.SetCellValue(GetCurr(G_objService.SB_MyVal(dtResult.Rows(j1)(1).ToString)))
                        oInStockCell.CellStyle = oInStockCellStyle1
                        If dtCur.Rows.Count > 0 Then
                            For m As Integer = 0 To dtCur.Rows.Count - 1
                                oInStockCell = Nothing
                                oInStockCell = oInStockRow.CreateCell(m + 2)
                                ' Month m's sum is at result column m+2, in the same order as the
                                ' header cell written at column m+2.
                                oInStockCell.SetCellValue(G_objService.SB_MyVal(dtResult.Rows(j1)(m + 2).ToString))
                                oInStockCell.CellStyle = oAmountDataCellStyle

                            Next
                        End If

                        oInStockCell = Nothing
                        oInStockCell = oInStockRow.CreateCell(dtCur.Rows.Count + 2)
                        oInStockCell.SetCellValue(G_objService.SB_MyVal(dtResult.Rows(j1)(dtCur.Rows.Count + 2).ToString))
                        oInStockCell.CellStyle = oAmountDataCellStyle
                        ' The totals row is written only while handling the last data row, at row
                        ' j1+3. If dtResult is empty, no data or totals rows appear and dtTotal is
                        ' not read.
                        If j1 = dtResult.Rows.Count - 1 Then
                            oInStockRow = oInStockSheet.CreateRow(j1 + 3)
                            oInStockRow.Height = 800

                            oInStockCell = Nothing
                            oInStockCell = oInStockRow.CreateCell(0)
                            ' The totals label goes in column 0 and column 1 stays empty. The sums
                            ' use the same column positions as the data rows.
                            oInStockCell.SetCellValue("合计：")
                            oInStockCell.CellStyle = oInStockCellStyle1

                            If dtCur.Rows.Count > 0 Then
                                For n As Integer = 0 To dtCur.Rows.Count - 1
                                    oInStockCell = Nothing
                                    oInStockCell = oInStockRow.CreateCell(n + 2)
                                    oInStockCell.SetCellValue(G_objService.SB_MyVal(dtTotal.Rows(0)(n + 2).ToString))
                                    oInStockCell.CellStyle = oAmountDataCellStyle
                                Next
                            End If

                            oInStockCell = Nothing
                            oInStockCell = oInStockRow.CreateCell(dtCur.Rows.Count + 2)
                            oInStockCell.SetCellValue(G_objService.SB_MyVal(dtTotal.Rows(0)(dtCur.Rows.Count + 2).ToString))
                            oInStockCell.CellStyle = oAmountDataCellStyle
                        End If
                    Next
                Catch ex As Exception
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    ' Logs the message and rethrows. Because Page_Load calls this method outside
                    ' its Try block, the error ends the page.
                    Throw ex
                End Try

                oInStockSheet = Nothing
            Next
        End If
    End Sub
#End Region
#Region "费用详情表"
    ''' <summary>
    ''' Writes a flat detail sheet with one row per account record across all currencies. It uses
    ''' the same base predicates as the summary sheets plus a few extra ones. Its 25 header cells
    ''' follow the order of the SELECT columns one for one.
    ''' </summary>
    Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim oInStockSheet As ISheet = oWork.CreateSheet("费用详情表")
        Dim oInStockRow As IRow = oInStockSheet.CreateRow(0)

        Dim oInStockCell As ICell
        Dim oTitleCellStyle As ICellStyle = oWork.CreateCellStyle
        Dim titleFont As IFont = oWork.CreateFont
        oTitleCellStyle.BorderTop = BorderStyle.Dotted
        oTitleCellStyle.BorderBottom = BorderStyle.Dotted
        oTitleCellStyle.BorderLeft = BorderStyle.Dotted
        oTitleCellStyle.BorderRight = BorderStyle.Dotted
        oTitleCellStyle.VerticalAlignment = VerticalAlignment.Center
        ' The title merges columns 0 to 6 of row 0 only.
        oInStockSheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, 6))
        oInStockCell = oInStockRow.CreateCell(0)
        oInStockCell.SetCellValue("费用数据明细表")
        oInStockCell.CellStyle = oTitleCellStyle
        ' Widths are set one by one for columns 0 to 23 at 4500 units, the same width the summary
        ' sheets use.
        oInStockSheet.SetColumnWidth(0, 4500)
        oInStockSheet.SetColumnWidth(1, 4500)
        oInStockSheet.SetColumnWidth(2, 4500)
        oInStockSheet.SetColumnWidth(3, 4500)
        oInStockSheet.SetColumnWidth(4, 4500)
        oInStockSheet.SetColumnWidth(5, 4500)
        oInStockSheet.SetColumnWidth(6, 4500)
        oInStockSheet.SetColumnWidth(7, 4500)
        oInStockSheet.SetColumnWidth(8, 4500)
        oInStockSheet.SetColumnWidth(9, 4500)
        oInStockSheet.SetColumnWidth(10, 4500)
        oInStockSheet.SetColumnWidth(11, 4500)
        oInStockSheet.SetColumnWidth(12, 4500)
        oInStockSheet.SetColumnWidth(13, 4500)
        oInStockSheet.SetColumnWidth(14, 4500)
        oInStockSheet.SetColumnWidth(15, 4500)
        oInStockSheet.SetColumnWidth(16, 4500)
        oInStockSheet.SetColumnWidth(17, 4500)
        oInStockSheet.SetColumnWidth(18, 4500)
        oInStockSheet.SetColumnWidth(19, 4500)
        oInStockSheet.SetColumnWidth(20, 4500)
        oInStockSheet.SetColumnWidth(21, 4500)
        oInStockSheet.SetColumnWidth(22, 4500)
        oInStockSheet.SetColumnWidth(23, 4500)
        ' 列头
        Dim columnCellStyle As ICellStyle = oWork.CreateCellStyle
        Dim columnFont As IFont = oWork.CreateFont()
        columnCellStyle.Alignment = HorizontalAlignment.Center
        columnCellStyle.VerticalAlignment = VerticalAlignment.Center
        columnCellStyle.WrapText = True
        columnCellStyle.BorderBottom = BorderStyle.Medium
        columnCellStyle.BorderLeft = BorderStyle.Medium
        columnCellStyle.BorderTop = BorderStyle.Medium
        columnCellStyle.BorderRight = BorderStyle.Medium
        columnFont.Boldweight = 32767
        columnFont.FontHeight = 200
        columnFont.FontName = "Arial"
        columnCellStyle.SetFont(columnFont)
        oInStockRow = Nothing
        oInStockRow = oInStockSheet.CreateRow(1)
        oInStockRow.Height = 1200
        oInStockCell = Nothing
        ' Header columns 0 to 24 match result columns 0 to 24 of the query below. Adding or moving
        ' a SELECT column means changing both lists.
        oInStockCell = oInStockRow.CreateCell(0)
        oInStockCell.SetCellValue("工作号")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(1)
        oInStockCell.SetCellValue("制单时间")
        oInStockCell.CellStyle = columnCellStyle

        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(2)
        oInStockCell.SetCellValue("制单月份")
        oInStockCell.CellStyle = columnCellStyle

        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(3)
        oInStockCell.SetCellValue("结算单位")
        oInStockCell.CellStyle = columnCellStyle

        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(4)
        oInStockCell.SetCellValue("币种")
        oInStockCell.CellStyle = columnCellStyle

        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(5)
        oInStockCell.SetCellValue("已核销金额")
        oInStockCell.CellStyle = columnCellStyle

        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(6)
        oInStockCell.SetCellValue("未核销金额")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(7)
        oInStockCell.SetCellValue("接单分公司")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(8)
        oInStockCell.SetCellValue("操作分公司")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(9)
        oInStockCell.SetCellValue("利润中心")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(10)
        oInStockCell.SetCellValue("业务部门")
        oInStockCell.CellStyle = columnCellStyle

        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(11)
        oInStockCell.SetCellValue("操作部门")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(12)
        oInStockCell.SetCellValue("税务发票号")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(13)
        oInStockCell.SetCellValue("对账日期")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(14)
        oInStockCell.SetCellValue("开票日期")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(15)
        oInStockCell.SetCellValue("核销日期")
        oInStockCell.CellStyle = columnCellStyle

        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(16)
        oInStockCell.SetCellValue("核销单编号")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(17)
        oInStockCell.SetCellValue("费用名称")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(18)
        oInStockCell.SetCellValue("应收")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(19)
        oInStockCell.SetCellValue("应付")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(20)
        oInStockCell.SetCellValue("本位币应收")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(21)
        oInStockCell.SetCellValue("本位币应付")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(22)
        oInStockCell.SetCellValue("锁费日期")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(23)
        oInStockCell.SetCellValue("备注")
        oInStockCell.CellStyle = columnCellStyle
        oInStockCell = Nothing
        oInStockCell = oInStockRow.CreateCell(24)
        oInStockCell.SetCellValue("账单类型")
        oInStockCell.CellStyle = columnCellStyle


        Dim oInStockCellStyle1 As ICellStyle = oWork.CreateCellStyle
        Dim oDataFont1 As IFont = oWork.CreateFont
        oInStockCellStyle1.Alignment = HorizontalAlignment.Center
        oInStockCellStyle1.VerticalAlignment = VerticalAlignment.Center
        oInStockCellStyle1.WrapText = True
        oDataFont1.Boldweight = 32767
        oDataFont1.FontHeight = 200
        oDataFont1.FontName = "Arial"
        oInStockCellStyle1.SetFont(oDataFont1)
        Dim lSql As String
        Dim Dt As DataTable
        '数据行
        lSql = "select MasterCode,convert(varchar,svchbill.MakingDate,23), left(convert(varchar, svchbill.MakingDate,21),7),"


        ' Column 5 is OverFeeAmount, the written-off amount. Column 6 is TotalFeeAmount minus
        ' OverFeeAmount; for example, 100 total with 30 written off gives 70. Columns 7 to 11 come
        ' from the two department joins, the profit centre and the two section joins.
        lSql += "obj.ObjectNameC, SvcAccount.CurrencyType, (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC, cosse.ProfitCenterNameC, MTSection.SectionNameC, ses.SectionNameC, SvcAccount.InvoiceCode,"
        ' Dates later than 1900-01-01 are formatted in style 120, yyyy-mm-dd hh:mi:ss. Any other
        ' value becomes an empty string, so unset dates show as blank cells.
        lSql += "( case  when SvcAccount.FinOverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.FinOverDate,120) else '' end) as 'finoverdate' , "
        lSql += "( case  when SvcAccount.PrintDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.PrintDate,120) else '' end) as 'PrintDate' ,"
        lSql += "( case  when SvcAccount.OverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.OverDate,120) else '' end) as 'OverDate',"
        ' Column 16 is the value that dbo.Fun_FMSFinvoercode returns for each AccountID. Column 17
        ' is the fee type name.
        lSql += " dbo.Fun_FMSFinvoercode(SvcAccount.AccountID), MTFeeType.FeeTypeNameC, "
        ' Columns 18 to 21 split TotalFeeAmount by CreditDebitType: 1 goes to the receivable
        ' columns and 0 to the payable columns. The local-currency versions multiply by
        ' ExchangeRate only when it is positive and use 0 otherwise. For example, 100 at rate 6.5
        ' gives 100 in column 18, 650 in column 20 and 0 in both payable columns.
        lSql += "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),"
        lSql += "( case  when svcaccount.lockfeedate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),svcaccount.lockfeedate,120) else '' end) as 'lockfeedates',"
        ' The inner joins to SvcOrderCustomer and SvcAccount drop bills that have no
        ' customer-order row. The summary sheets do not join that table.
        lSql += " SvcOrderFee.OrderFeeNote,svcaccount.AccountType from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "

        lSql += "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTProfitCenter cosse on  cosse.ProfitCenterNo=svcaccount.Costcenter"
        ' DeleteFlag<>1 and HBillID>0 appear only in this query, so the summary sheets can count
        ' rows that this detail sheet leaves out.
        lSql += " where  SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 and SvcHBill.MakingDate>='2018-10-01' "

        lSql += "  and SvcAccount.CreditDebitType=1   and  SvcAccount.InnerFeeType<>2 "
        lSql += "  and SvcAccount.AccountType=2 and SvcAccount.OverFlag<>0   "
        lSql += " And SvcAccount.lockfeedate < '2000-01-01'"
        lSql += " And  SvcAccount.CurrencyType <> 0 " + strAttSQL
        ' The query runs outside the Try block, so a SQL error here goes straight back to
        ' Page_Load without the SvcImportExcel log entry.
        Dt = G_objService.DB_ExecSelectSQLTable(lSql, False)
        Dim oAmountDataCellStyle As ICellStyle = oWork.CreateCellStyle
        oAmountDataCellStyle.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Try

            Dim i As Integer = 0
            For i = 0 To Dt.Rows.Count - 1
                ' Row i of the result becomes sheet row i+2, below the title and header rows.
                oInStockRow = oInStockSheet.CreateRow(i + 2)
                oInStockRow.Height = 800
                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(0)
                oInStockCell.SetCellValue(Dt.Rows(i)(0).ToString)   ' 工作号
                oInStockCell.CellStyle = oInStockCellStyle1


                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(1)
                oInStockCell.SetCellValue(Dt.Rows(i)(1).ToString)  ' 制单时间
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(2)
                oInStockCell.SetCellValue(Dt.Rows(i)(2).ToString)  ' 制单月份
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(3)
                oInStockCell.SetCellValue(Dt.Rows(i)(3).ToString)  '结算单位
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(4)
                ' The text of the currency code is converted implicitly to Integer for GetCurr. A
                ' value that is not numeric would raise a conversion error.
                oInStockCell.SetCellValue(GetCurr(Dt.Rows(i)(4).ToString))  '币种
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(5)
                ' The amounts are written as text through ToString with the plain data style. They
                ' are not numeric cells like the ones on the summary sheets.
                oInStockCell.SetCellValue(Dt.Rows(i)(5).ToString)  '已核销
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(6)
                oInStockCell.SetCellValue(Dt.Rows(i)(6).ToString)  '未核销
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(7)
                oInStockCell.SetCellValue(Dt.Rows(i)(7).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(8)
                oInStockCell.SetCellValue(Dt.Rows(i)(8).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(9)
                oInStockCell.SetCellValue(Dt.Rows(i)(9).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(10)
                oInStockCell.SetCellValue(Dt.Rows(i)(10).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(11)
                oInStockCell.SetCellValue(Dt.Rows(i)(11).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(12)
                oInStockCell.SetCellValue(Dt.Rows(i)(12).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(13)
                oInStockCell.SetCellValue(Dt.Rows(i)(13).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(14)
                oInStockCell.SetCellValue(Dt.Rows(i)(14).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1

                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(15)
                oInStockCell.SetCellValue(Dt.Rows(i)(15).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1
                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(16)
                oInStockCell.SetCellValue(Dt.Rows(i)(16).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1
                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(17)
                oInStockCell.SetCellValue(Dt.Rows(i)(17).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1
                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(18)
                oInStockCell.SetCellValue(Dt.Rows(i)(18).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1
                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(19)
                oInStockCell.SetCellValue(Dt.Rows(i)(19).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1
                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(20)
                oInStockCell.SetCellValue(Dt.Rows(i)(20).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1
                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(21)
                oInStockCell.SetCellValue(Dt.Rows(i)(21).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1
                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(22)
                oInStockCell.SetCellValue(Dt.Rows(i)(22).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1
                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(23)
                oInStockCell.SetCellValue(Dt.Rows(i)(23).ToString)
                oInStockCell.CellStyle = oInStockCellStyle1
                oInStockCell = Nothing
                oInStockCell = oInStockRow.CreateCell(24)
                ' The implicit Integer conversion feeds GetAcc. With the AccountType=2 predicate
                ' in the query, this maps to GetAcc's case 2 label.
                oInStockCell.SetCellValue(GetAcc(Dt.Rows(i)(24).ToString))  '账单类型
                oInStockCell.CellStyle = oInStockCellStyle1

            Next


        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try

        oInStockSheet = Nothing

    End Sub
#End Region
#Region "导出本位币"
    ''' <summary>
    ''' Builds one base-currency summary sheet covering all non-zero currencies. Each OverFeeAmount
    ''' is multiplied by EXCHANGERATE before summing. Unlike ImPortExcel there is no currency
    ''' column, so month columns start at 1 and the total sits at Count+1. It uses the same
    ''' three-query pattern: months, per-unit sums and overall sums.
    ''' </summary>
    Public Sub ImPortCurExl(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim ds As DataTable
        Dim strSQL As String
        '创建各工作表
        Dim oOweSheet As ISheet = oWork.CreateSheet("本位币")
        Dim oOweRow As IRow = oOweSheet.CreateRow(0)
        oOweRow.Height = 960
        Dim oOweCell As ICell
        ''标题
        Dim oOweTitleCellStyle As ICellStyle = oWork.CreateCellStyle
        oOweTitleCellStyle.Alignment = HorizontalAlignment.Center
        oOweTitleCellStyle.VerticalAlignment = VerticalAlignment.Center
        oOweTitleCellStyle.WrapText = True
        Dim oOweTitleFont As IFont = oWork.CreateFont
        oOweTitleFont.Boldweight = 32767
        oOweTitleFont.FontHeight = 270
        oOweTitleFont.FontName = "Arial Black"
        oOweTitleCellStyle.SetFont(oOweTitleFont)

        ' 列头
        strSQL = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"
        strSQL += "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
        strSQL += "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where   SvcAccount.OverFlag<>0   "
        strSQL += "  and SvcAccount.CreditDebitType=1    and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2  "
        strSQL += "   and SvcHBill.MakingDate>='2018-10-01' "
        strSQL += "And SvcAccount.lockfeedate < '2000-01-01'"
        strSQL += "And  SvcAccount.CurrencyType <> 0 " + strAttSQL
        ds = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If ds.Rows.Count > 0 Then
            ' Sets widths for columns 0 to Count+2, which is one more column than the Count+2
            ' columns the sheet fills.
            For i As Integer = 0 To ds.Rows.Count + 2
                oOweSheet.SetColumnWidth(i, 4500)
            Next
        End If
        ' The title merge goes one column past the total column, which is at Count+1.
        oOweSheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, ds.Rows.Count + 2))
        oOweCell = oOweRow.CreateCell(0)
        oOweCell.SetCellValue("本位币")
        oOweCell.CellStyle = oOweTitleCellStyle
        ' The same freeze as the currency sheets. Here the second frozen column is the first month
        ' column, not a currency column.
        oOweSheet.CreateFreezePane(2, 2, 2, 2)


        '列头
        Dim columnCellStyle As ICellStyle = oWork.CreateCellStyle
        Dim columnFont As IFont = oWork.CreateFont()
        columnCellStyle.Alignment = HorizontalAlignment.Center
        columnCellStyle.VerticalAlignment = VerticalAlignment.Center
        columnCellStyle.WrapText = True
        columnCellStyle.BorderBottom = BorderStyle.Medium
        columnCellStyle.BorderLeft = BorderStyle.Medium
        columnCellStyle.BorderTop = BorderStyle.Medium
        columnCellStyle.BorderRight = BorderStyle.Medium
        columnFont.Boldweight = 32767
        columnFont.FontHeight = 200
        columnFont.FontName = "Arial"
        columnCellStyle.SetFont(columnFont)
        oOweRow = Nothing
        oOweRow = oOweSheet.CreateRow(1)
        oOweRow.Height = 1200

        oOweCell = Nothing
        oOweCell = oOweRow.CreateCell(0)
        oOweCell.SetCellValue("结算单位")
        oOweCell.CellStyle = columnCellStyle
        strSQL = ""
        If ds.Rows.Count > 0 Then
            For k As Integer = 0 To ds.Rows.Count - 1
                Dim str As String = ""
                If G_objService.SB_MyVal(ds.Rows(k)(1)) < 10 Then
                    str = G_objService.SB_MyVal(ds.Rows(k)(0).ToString) & "0" & G_objService.SB_MyVal(ds.Rows(k)(1).ToString)
                Else
                    str = G_objService.SB_MyVal(ds.Rows(k)(0).ToString) & "" & G_objService.SB_MyVal(ds.Rows(k)(1).ToString)
                End If
                ' Each month's sum multiplies OverFeeAmount by EXCHANGERATE. For example, 200 at
                ' 7.1 adds 1420. Unlike the detail sheet, there is no guard for a rate of zero or
                ' less.
                strSQL &= "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(ds.Rows(k)(0).ToString) & " and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(ds.Rows(k)(1).ToString) & " then (SvcAccount.OverFeeAmount)*EXCHANGERATE else 0 end),"
                oOweCell = Nothing
                ' Month k's header goes at column k+1, matching result column k+1 of the data and
                ' totals queries.
                oOweCell = oOweRow.CreateCell(k + 1)
                oOweCell.SetCellValue(str)
                oOweCell.CellStyle = columnCellStyle
            Next
        End If
        oOweCell = Nothing
        oOweCell = oOweRow.CreateCell(ds.Rows.Count + 1)
        oOweCell.SetCellValue("合计")
        oOweCell.CellStyle = columnCellStyle
        '数据行
        Dim strwf As String
        ' Result layout: column 0 is the unit name, columns 1 to Count the converted monthly sums,
        ' and column Count+1 the converted overall sum.
        strwf = "select obj.ObjectNameC," + strSQL
        strwf += " SUM((SvcAccount.OverFeeAmount)*EXCHANGERATE) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo  "
        strwf += "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where   SvcAccount.CreditDebitType=1 "
        strwf += "   and SvcAccount.OverFlag<>0  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2 "
        strwf += "    and SvcHBill.MakingDate>='2018-10-01' "
        strwf += "And SvcAccount.lockfeedate < '2000-01-01'"
        strwf += "And  SvcAccount.CurrencyType <> 0 " + strAttSQL
        ' Grouped by unit name only, so converted amounts from different currencies are added
        ' together in one row.
        strwf += "  group by obj.ObjectNameC"
        Dim oInStockCellStyle1 As ICellStyle = oWork.CreateCellStyle
        Dim oDataFont1 As IFont = oWork.CreateFont
        oInStockCellStyle1.Alignment = HorizontalAlignment.Center
        oInStockCellStyle1.VerticalAlignment = VerticalAlignment.Center
        oInStockCellStyle1.WrapText = True
        oDataFont1.Boldweight = 32767
        oDataFont1.FontHeight = 200
        oDataFont1.FontName = "Arial"
        oInStockCellStyle1.SetFont(oDataFont1)
        Dim oAmountDataCellStyle As ICellStyle = oWork.CreateCellStyle
        oAmountDataCellStyle.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Try

            Dim dsFuwei As DataTable = G_objService.DB_ExecSelectSQLTable(strwf, False)
            Dim i1 As Integer = 0
            Dim totalsql As String

            ' With no GROUP BY, this aggregate query returns exactly one row even when nothing
            ' matches, so reading dtTotal.Rows(0) below always finds a row.
            totalsql = "select ''," + strSQL
            totalsql += "SUM((SvcAccount.OverFeeAmount)*EXCHANGERATE) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
            totalsql += " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where   SvcAccount.CreditDebitType=1 "
            totalsql += "     and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2 "
            totalsql += "   and SvcHBill.MakingDate>='2018-10-01'  and SvcAccount.OverFlag<>0 "
            totalsql += "And SvcAccount.lockfeedate < '2000-01-01'"
            totalsql += "And  SvcAccount.CurrencyType <> 0 " + strAttSQL
            Dim dtTotal As DataTable = G_objService.DB_ExecSelectSQLTable(totalsql, False)

            Dim j1 As Integer = 0
            ' Data rows start at row 2, and each unit's months are read at m+1.
            For j1 = 0 To dsFuwei.Rows.Count - 1
                oOweRow = oOweSheet.CreateRow(j1 + 2)
                oOweRow.Height = 800
                oOweCell = Nothing
                oOweCell = oOweRow.CreateCell(0)
                oOweCell.SetCellValue(dsFuwei.Rows(j1)(0).ToString)
                oOweCell.CellStyle = oInStockCellStyle1
                If ds.Rows.Count > 0 Then
                    For m As Integer = 0 To ds.Rows.Count - 1
                        oOweCell = Nothing
                        oOweCell = oOweRow.CreateCell(m + 1)
                        oOweCell.SetCellValue(G_objService.SB_MyVal(dsFuwei.Rows(j1)(m + 1).ToString))
                        oOweCell.CellStyle = oAmountDataCellStyle

                    Next
                End If
                oOweCell = Nothing
                oOweCell = oOweRow.CreateCell(ds.Rows.Count + 1)
                oOweCell.SetCellValue(G_objService.SB_MyVal(dsFuwei.Rows(j1)(ds.Rows.Count + 1).ToString))
                oOweCell.CellStyle = oAmountDataCellStyle
                ' The totals row is added after the last unit at row j1+3. If no units match, the
                ' sheet keeps only its title and header rows.
                If j1 = dsFuwei.Rows.Count - 1 Then
                    oOweRow = oOweSheet.CreateRow(j1 + 3)
                    oOweRow.Height = 800

                    oOweCell = Nothing
                    oOweCell = oOweRow.CreateCell(0)
                    oOweCell.SetCellValue("合计：")
                    oOweCell.CellStyle = oInStockCellStyle1

                    If ds.Rows.Count > 0 Then
                        For n As Integer = 0 To ds.Rows.Count - 1
                            oOweCell = Nothing
                            oOweCell = oOweRow.CreateCell(n + 1)
                            oOweCell.SetCellValue(G_objService.SB_MyVal(dtTotal.Rows(0)(n + 1).ToString))
                            oOweCell.CellStyle = oAmountDataCellStyle
                        Next
                    End If

                    oOweCell = Nothing
                    oOweCell = oOweRow.CreateCell(ds.Rows.Count + 1)
                    oOweCell.SetCellValue(G_objService.SB_MyVal(dtTotal.Rows(0)(ds.Rows.Count + 1).ToString))
                    oOweCell.CellStyle = oAmountDataCellStyle
                End If
            Next
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try

        oOweSheet = Nothing
    End Sub
#End Region
    ''' <summary>
    ''' Maps currency codes 0 to 15 to three-letter labels; for example, 0 is "RMB" and 3 is "EUR".
    ''' Any other code returns an empty string. The callers use the result both as a sheet name and
    ''' as cell text.
    ''' </summary>
    Function GetCurr(ByVal lnum As Integer) As String
        Dim CurSQL As String
        CurSQL = ""
        Select Case lnum
            Case 0
                CurSQL += "RMB"
            Case 1
                CurSQL += "USD"
            Case 2
                CurSQL += "HKD"
            Case 3
                CurSQL += "EUR"
            Case 4
                CurSQL += "JPY"
            Case 5
                CurSQL += "GBP"
            Case 6
                CurSQL += "AUD"
            Case 7
                CurSQL += "SGD"
            Case 8
                CurSQL += "TWD"
            Case 9
                CurSQL += "CHF"
            Case 10
                CurSQL += "SEK"
            Case 11
                CurSQL += "DKK"
            Case 12
                CurSQL += "CAD"
            Case 13
                CurSQL += "ZAR"
            Case 14
                CurSQL += "NZD"
            Case 15
                CurSQL += "NOK"
        End Select
        Return CurSQL
    End Function

    ''' <summary>
    ''' Maps account-type codes 0 to 4 to Chinese bill-type labels and returns an empty string for
    ''' any other code. The label for case 0 starts with a space.
    ''' </summary>
    Public Function GetAcc(ByVal lnum As Integer) As String
        Dim Acc As String = ""
        Select Case lnum
            Case 0
                Acc = " 国内发票"
            Case 1
                Acc = "国内专票"
            Case 2
                Acc = "海外账单"
            Case 3
                Acc = "预收付款"
            Case 4
                Acc = "代收代付"

        End Select
        Return Acc
    End Function
End Class
