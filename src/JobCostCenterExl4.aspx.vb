Imports System.Web
Imports NPOI.HSSF.UserModel
Imports System.Text
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Public Class JobCostCenterExl4
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Filter fragment taken from the MatchSQL request value after URL-decoding and a pass through
    ''' SB_CheckAttSQL; together with lTSQL it is glued onto the WHERE clause of every report query.
    ''' </summary>
    Public lSql As String   '查询语句
    ''' <summary>
    ''' Second filter fragment, from the StrSQL request value; unlike lSql it is not URL-decoded
    ''' before SB_CheckAttSQL, and it is appended directly after lSql to form the shared filter.
    ''' </summary>
    Public lTSQL As String  '内部工作号

    ''' <summary>
    ''' Builds one workbook in three passes and streams it to the client as an .xls download: one
    ''' sheet per currency from ImPortExcel, then the detail sheet from ImPortACCExl, then the
    ''' home-currency sheet from ImPortCurExl.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")

        ' A single workbook is shared by all three builders, so sheet order in the file follows
        ' the call order below.
        Dim oWork As New HSSFWorkbook

        ' The request values are concatenated as raw SQL text, so whatever reaches strAttSQL must
        ' be a fragment that can continue an existing WHERE condition, such as one starting with a
        ' space and "and".
        lSql = G_objService.SB_CheckAttSQL(HttpUtility.UrlDecode(Me.Request("MatchSQL")))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))

        ' strAttSQL is the only per-request input the builders receive; every query in them
        ' appends it before any GROUP BY or ORDER BY, so all three sheets are filtered the same
        ' way.
        Dim strAttSQL = lSql & lTSQL

        ' These calls sit outside the Try below, and each builder logs and rethrows on failure, so
        ' an exception in any of them ends the request before any file bytes are written.
        ImPortExcel(strAttSQL, oWork)
        ImPortACCExl(strAttSQL, oWork)
        ImPortCurExl(strAttSQL, oWork)

        ' Download name for the whole workbook, regardless of how many sheets were produced.
        Dim lFileName As String = "预付款.xls"
        If oWork Is Nothing Then
            Exit Sub
        Else
            Try
                ' Clear discards the buffered output so far, so the file body starts with the
                ' workbook bytes rather than page markup.
                Response.Clear()
                Response.ContentType = "application/x-excel"
                ' GB2312 applies to any text written to the response; the workbook itself is
                ' binary and is written straight to the output stream.
                Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
                ' The file name is URL-encoded as UTF-8 so the non-ASCII name can travel in the
                ' header.
                Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(lFileName, Encoding.UTF8))
                ' NPOI serialises the whole HSSF workbook in one call directly into the response
                ' stream.
                oWork.Write(Response.OutputStream)
                Response.Flush()
                ' SuppressContent stops the page's normal rendered output from being appended
                ' after the workbook bytes, which would corrupt the file.
                Response.SuppressContent = True
            Catch ex As Exception
                ' Only errors from writing the response are caught here; they are logged under the
                ' tag "ex" and not rethrown.
                G_objService.Sys_WriteDebug("ex", ex.Message)
            End Try

            oWork = Nothing
            Response.Write("<script>parent.G_DialogClose();</script>")
        End If

    End Sub

    ''' <summary>
    ''' Adds one summary sheet per distinct currency found under the fixed filters plus strAttSQL.
    ''' Each sheet lists profit centers as rows and settlement year-months as columns, summing
    ''' OverFeeAmount per cell, followed by a per-row total column and a final totals row. The month
    ''' list drives both the header cells and the generated SUM columns, so the two always line up
    ''' by index.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        '当前币种列表
        Dim dtCur As System.Data.DataTable
        Dim lSql As String
        ' Collects the distinct currency codes that have matching accounts; each code becomes one
        ' sheet.
        lSql = " select distinct SvcAccount.CurrencyType from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo"
        lSql = lSql & " where  SvcAccount.CreditDebitType=0 and SvcAccount.OverFlag<>0 and SvcHBill.MakingDate>='2018-10-01' "
        lSql = lSql & "      and SvcAccount.InnerFeeType=0  "
        lSql = lSql & "and SvcAccount.lockfeedate < '2000-01-01'"
        lSql = lSql & "and SvcAccount.AccountType = 0"
        ' strAttSQL is appended with no separator after the previous condition, so it needs its
        ' own leading space.
        lSql = lSql & strAttSQL
        dtCur = G_objService.DB_ExecSelectSQLTable(lSql, False)

        ' When no currency matches, no per-currency sheets are added; the detail and home-currency
        ' sheets are still built afterwards.
        If dtCur.Rows.Count > 0 Then
            For tr As Integer = 0 To dtCur.Rows.Count - 1
                ' The sheet name is the currency code mapped by GetCurr after SB_MyVal. DISTINCT
                ' keeps the codes unique, and codes 0 to 15 give distinct labels, while any other
                ' code maps to an empty string.
                Dim sheet1 As NPOI.SS.UserModel.ISheet = oWork.CreateSheet(GetCurr(G_objService.SB_MyVal(dtCur.Rows(tr).Item(0).ToString)))
                Dim rowtitle As NPOI.SS.UserModel.IRow = sheet1.CreateRow(0)
                ' NPOI row heights are in twentieths of a point, so 20 * 48 = 960 gives a 48-point
                ' title row.
                rowtitle.Height = 20 * 48
                ' Styles and fonts are created inside the currency loop, so each sheet adds its
                ' own set of style and font records to the workbook.
                Dim maincellstyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                maincellstyle.Alignment = HorizontalAlignment.Center
                maincellstyle.VerticalAlignment = VerticalAlignment.Center
                maincellstyle.WrapText = True
                Dim mainfont1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                mainfont1.Boldweight = 32767
                ' Font heights are also in twentieths of a point: 13.5 * 20 = 270 gives a
                ' 13.5-point title font.
                mainfont1.FontHeight = 13.5 * 20
                mainfont1.FontName = "Arial Black"
                maincellstyle.SetFont(mainfont1)
                Dim colCount As System.Data.DataTable
                Dim lSql2 As String
                ' Lists the distinct settlement year and month pairs for this currency. Their
                ' count n fixes the sheet layout: profit center at column 0, currency at 1, months
                ' at 2 to n+1, total at n+2.
                lSql2 = "select distinct YEAR(SvcAccount.OverDate),Month(SvcAccount.OverDate)"
                lSql2 = lSql2 & "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
                lSql2 = lSql2 & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcAccount.OverFlag<>0  "
                lSql2 = lSql2 & "  and SvcAccount.CreditDebitType=0     "
                ' The currency code is the first column of the current dtCur row, quoted as a
                ' string literal so the query only returns this sheet's currency.
                lSql2 = lSql2 & " and SvcAccount.InnerFeeType=0    and SvcHBill.MakingDate>='2018-10-01' and SvcAccount.CurrencyType='" & dtCur.Rows(tr).Item(0).ToString & "'"
                lSql2 = lSql2 & " and SvcAccount.lockfeedate <'2000-01-01'"
                lSql2 = lSql2 & " and SvcAccount.AccountType = 0 " & strAttSQL
                ' The query has no ORDER BY, so month columns appear in whatever order the
                ' database returns. The header and SUM columns stay consistent only because both
                ' are built from this same table.
                colCount = G_objService.DB_ExecSelectSQLTable(lSql2, False)

                If colCount.Rows.Count > 0 Then
                    ' The loop runs to n+2 inclusive, covering every column from profit center to
                    ' total. With three months that is columns 0 to 5, each 30 * 150 = 4500 units
                    ' of 1/256 character, about 17.6 characters wide.
                    For tcou As Integer = 0 To colCount.Rows.Count + 2
                        sheet1.SetColumnWidth(tcou, 30 * 150)
                    Next

                End If

                Dim dttime As System.Data.DataTable
                dttime = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MBLCloseDate),MAX(SvcHBill.MBLCloseDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=0 and SvcAccount.CreditDebitType=0     and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0 and (MTObject.ObjTypeIdx  & Power(2,13))=0  and SvcHBill.MakingDate>'1900-01-01' and svcaccount.CurrencyType='" & dtCur.Rows(tr).Item(0).ToString & "'" & strAttSQL, False)

                ' The title is merged across the same 0 to n+2 span so it centres over the whole
                ' table. With no months the span is columns 0 to 2.
                sheet1.AddMergedRegion(New CellRangeAddress(0, 0, 0, colCount.Rows.Count + 2))
                Dim cell As NPOI.SS.UserModel.ICell = rowtitle.CreateCell(0)
                cell.SetCellValue("预付款")
                cell.CellStyle = maincellstyle
                ' Freezes the first two columns (profit center, currency) and the first two rows
                ' (title, header), so labels stay visible while months scroll.
                sheet1.CreateFreezePane(2, 2, 2, 2)

                ' Header style with medium borders on all sides; it is shared by every header cell
                ' of this sheet.
                Dim HCellStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                Dim HFont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                HCellStyle.Alignment = HorizontalAlignment.Center
                HCellStyle.VerticalAlignment = VerticalAlignment.Center
                HCellStyle.WrapText = True
                HCellStyle.BorderBottom = BorderStyle.Medium
                HCellStyle.BorderLeft = BorderStyle.Medium
                HCellStyle.BorderTop = BorderStyle.Medium
                HCellStyle.BorderRight = BorderStyle.Medium
                HFont.Boldweight = 32767
                HFont.FontHeight = 10.0 * 20
                HFont.FontName = "Arial"
                HCellStyle.SetFont(HFont)

                rowtitle = Nothing
                ' Row 1 is the header row; 1200 twentieths makes it 60 points tall so wrapped
                ' labels fit.
                rowtitle = sheet1.CreateRow(1)
                rowtitle.Height = 1200

                Dim cell1 As NPOI.SS.UserModel.ICell
                cell1 = Nothing
                cell1 = rowtitle.CreateCell(0)
                cell1.SetCellValue("利润中心")
                cell1.CellStyle = HCellStyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(1)
                cell1.SetCellValue("币种")
                cell1.CellStyle = HCellStyle

                ' strColu accumulates one SUM expression per month in the same order as the header
                ' cells, and is reused by both the detail query and the totals query.
                Dim strColu As String = ""
                If (colCount.Rows.Count > 0) Then
                    For j As Integer = 0 To colCount.Rows.Count - 1
                        Dim strMonth As String = ""
                        ' A month below 10 gets a zero inserted between year and month, so month 3
                        ' becomes "03" after the year and month 11 stays "11", giving headers of
                        ' equal length for four-digit years.
                        If G_objService.SB_MyVal(colCount.Rows(j).Item(1)) < 10 Then
                            strMonth = G_objService.SB_MyVal(colCount.Rows(j).Item(0).ToString) & "0" & G_objService.SB_MyVal(colCount.Rows(j).Item(1).ToString)
                        Else
                            strMonth = G_objService.SB_MyVal(colCount.Rows(j).Item(0).ToString) & "" & G_objService.SB_MyVal(colCount.Rows(j).Item(1).ToString)
                        End If
                        ' Each SUM(CASE...) counts OverFeeAmount only for accounts settled in that
                        ' year and month, and zero otherwise. The trailing comma lets the
                        ' grand-total SUM follow directly in the SELECT.
                        strColu = strColu & "sum(case when YEAR(SvcAccount.OverDate)=" & G_objService.SB_MyVal(colCount.Rows(j).Item(0).ToString) & " and Month(SvcAccount.OverDate)=" & G_objService.SB_MyVal(colCount.Rows(j).Item(1).ToString) & " then (SvcAccount.OverFeeAmount) else 0 end),"
                        cell1 = Nothing
                        cell1 = rowtitle.CreateCell(j + 2)
                        cell1.SetCellValue(strMonth)
                        cell1.CellStyle = HCellStyle
                    Next
                End If
                cell1 = Nothing
                ' The total column sits right after the last month, at index n+2; with no months
                ' it lands at column 2.
                cell1 = rowtitle.CreateCell(colCount.Rows.Count + 2)
                cell1.SetCellValue("合计")
                cell1.CellStyle = HCellStyle

                Dim lSql1 As String
                ' Result columns mirror the sheet: name at 0, currency at 1, month sums at 2 to
                ' n+1, overall SUM at n+2. With three months the query returns six columns.
                lSql1 = "select MTProfitCenter.ProfitCenterNameC,SvcAccount.CurrencyType," & strColu
                lSql1 = lSql1 & "sum(SvcAccount.OverFeeAmount) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
                lSql1 = lSql1 & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MakingDate>='2018-10-01'"
                lSql1 = lSql1 & "     and SvcAccount.CreditDebitType=0   "
                lSql1 = lSql1 & "  and SvcAccount.OverFlag<>0    and SvcAccount.InnerFeeType=0 "
                lSql1 = lSql1 & "    and svcaccount.CurrencyType='" & dtCur.Rows(tr).Item(0).ToString & "'"
                lSql1 = lSql1 & "and SvcAccount.lockfeedate < '2000-01-01'"
                lSql1 = lSql1 & "and SvcAccount.AccountType = 0"
                lSql1 = lSql1 & strAttSQL
                ' Grouping by name and currency with the currency already fixed yields one row per
                ' profit center name. Accounts without a matching profit center fall into a group
                ' whose null name is written as an empty cell.
                lSql1 = lSql1 & "  group by ProfitCenterNameC,SvcAccount.CurrencyType"

                Dim CellStyle1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                Dim Font1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                CellStyle1.Alignment = HorizontalAlignment.Center
                CellStyle1.VerticalAlignment = VerticalAlignment.Center
                CellStyle1.WrapText = True

                Font1.Boldweight = 32767
                Font1.FontHeight = 10.0 * 20
                Font1.FontName = "Arial"
                CellStyle1.SetFont(Font1)

                Dim CcellstyleFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                ' Builtin "0.00" number format applied to every amount cell, month and total
                ' alike.
                CcellstyleFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")

                Try
                    Dim dtTotal As System.Data.DataTable
                    ' The query runs inside the Try, so a failure in it is logged and rethrown
                    ' like failures in cell writing.
                    dtTotal = G_objService.DB_ExecSelectSQLTable(lSql1, False)

                    Dim inti As Integer = 0
                    Dim lSqlSum As String
                    ' Totals query with the same month SUMs but grouped only by currency, so it
                    ' yields at most one row. The leading blank literal keeps its column indices
                    ' equal to those of lSql1, so index j+2 means the same month in both tables.
                    lSqlSum = "select '',SvcAccount.CurrencyType," & strColu
                    lSqlSum = lSqlSum & "SUM(SvcAccount.OverFeeAmount) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
                    lSqlSum = lSqlSum & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MakingDate>='2018-10-01' "
                    lSqlSum = lSqlSum & "  and SvcAccount.OverFlag<>0   and SvcAccount.CreditDebitType=0 "
                    lSqlSum = lSqlSum & "     and SvcAccount.InnerFeeType=0  "
                    lSqlSum = lSqlSum & "    and svcaccount.CurrencyType='" & dtCur.Rows(tr).Item(0).ToString & "'"
                    lSqlSum = lSqlSum & " and SvcAccount.lockfeedate < '2000-01-01'"
                    lSqlSum = lSqlSum & " and SvcAccount.AccountType = 0"
                    lSqlSum = lSqlSum & strAttSQL
                    lSqlSum = lSqlSum & " group by SvcAccount.CurrencyType"
                    Dim dtSUm As System.Data.DataTable
                    dtSUm = G_objService.DB_ExecSelectSQLTable(lSqlSum, False)

                    Dim nSumCol As Integer = 0
                    For i = 0 To dtTotal.Rows.Count - 1
                        ' Data rows start at row 2, below the title and header; the profit center
                        ' name goes in column 0.
                        rowtitle = sheet1.CreateRow(i + 2)
                        rowtitle.Height = 40 * 20

                        cell1 = Nothing
                        cell1 = rowtitle.CreateCell(0)
                        cell1.SetCellValue(dtTotal.Rows(i).Item(0).ToString)
                        cell1.CellStyle = CellStyle1

                        cell1 = Nothing
                        cell1 = rowtitle.CreateCell(1)

                        ' The currency column repeats the sheet's currency, converted through
                        ' SB_MyVal and GetCurr.
                        cell1.SetCellValue(GetCurr(G_objService.SB_MyVal(dtTotal.Rows(i).Item(1).ToString)))
                        cell1.CellStyle = CellStyle1

                        If (colCount.Rows.Count > 0) Then
                            ' Cell j+2 takes result column j+2; the shared colCount index keeps
                            ' value, header and SUM expression aligned.
                            For j As Integer = 0 To colCount.Rows.Count - 1
                                cell1 = Nothing
                                cell1 = rowtitle.CreateCell(j + 2)
                                ' Amounts pass through SB_MyVal before being written and are shown
                                ' with the 0.00 format.
                                cell1.SetCellValue(G_objService.SB_MyVal(dtTotal.Rows(i).Item(j + 2).ToString))
                                cell1.CellStyle = CcellstyleFormat
                            Next
                        End If
                        cell1 = Nothing
                        cell1 = rowtitle.CreateCell(colCount.Rows.Count + 2)
                        ' The row total comes from the last result column, n+2, matching the
                        ' header placed at the same index.
                        cell1.SetCellValue(G_objService.SB_MyVal(dtTotal.Rows(i).Item(colCount.Rows.Count + 2).ToString))
                        cell1.CellStyle = CcellstyleFormat

                        ' After the last data row, a totals row is written directly below it at
                        ' i+3. It reads dtSUm.Rows(0), and is produced only when at least one data
                        ' row exists; an empty dtTotal leaves the sheet with just title and
                        ' header.
                        If i = dtTotal.Rows.Count - 1 Then
                            rowtitle = sheet1.CreateRow(i + 3)
                            rowtitle.Height = 40 * 20

                            cell1 = Nothing
                            cell1 = rowtitle.CreateCell(0)
                            cell1.SetCellValue("合计：")
                            cell1.CellStyle = CellStyle1

                            If (colCount.Rows.Count > 0) Then
                                For j As Integer = 0 To colCount.Rows.Count - 1
                                    cell1 = Nothing
                                    cell1 = rowtitle.CreateCell(j + 2)
                                    ' Grand totals use the same j+2 index as the data rows because
                                    ' lSqlSum mirrors lSql1's column layout.
                                    cell1.SetCellValue(G_objService.SB_MyVal(dtSUm.Rows(0).Item(j + 2).ToString))
                                    cell1.CellStyle = CcellstyleFormat
                                Next
                            End If
                            cell1 = Nothing
                            cell1 = rowtitle.CreateCell(colCount.Rows.Count + 2)
                            cell1.SetCellValue(G_objService.SB_MyVal(dtSUm.Rows(0).Item(colCount.Rows.Count + 2).ToString))
                            cell1.CellStyle = CcellstyleFormat

                        End If
                    Next
                Catch ex As Exception
                    ' Logs the message under the "SvcImportExcel" tag and rethrows, so the failure
                    ' reaches Page_Load and stops the download.
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    Throw ex
                End Try
                sheet1 = Nothing
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds the detail sheet: one row per matching account with bill, party, department, invoice,
    ''' settlement and amount fields, all written as text. Twenty-five header columns (0 to 24) are
    ''' laid out in the same order as the query's select list, so data cell k always takes result
    ''' column k.
    ''' </summary>
    Public Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)

        ' A fixed sheet name; this method is called once per request, after the per-currency
        ' sheets.
        Dim sheet1 As NPOI.SS.UserModel.ISheet = oWork.CreateSheet("费用详情表")
        Dim rowtitle As NPOI.SS.UserModel.IRow = sheet1.CreateRow(0)

        Dim cell1 As NPOI.SS.UserModel.ICell

        Dim maincellstyle1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim mainfont3 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        maincellstyle1.BorderTop = BorderStyle.Dotted
        maincellstyle1.BorderBottom = BorderStyle.Dotted
        maincellstyle1.BorderLeft = BorderStyle.Dotted
        maincellstyle1.BorderRight = BorderStyle.Dotted
        maincellstyle1.VerticalAlignment = VerticalAlignment.Center

        ' The title merge spans only columns 0 to 6, not the full width of the table.
        sheet1.AddMergedRegion(New CellRangeAddress(0, 0, 0, 6))

        cell1 = rowtitle.CreateCell(0)
        cell1.SetCellValue("费用数据明细表")
        cell1.CellStyle = maincellstyle1
        ' Every width is 30 * 150 = 4500 units of 1/256 character, about 17.6 characters per
        ' column.
        sheet1.SetColumnWidth(0, 30 * 150)
        sheet1.SetColumnWidth(1, 30 * 150)
        sheet1.SetColumnWidth(2, 30 * 150)
        sheet1.SetColumnWidth(3, 30 * 150)
        sheet1.SetColumnWidth(4, 30 * 150)
        sheet1.SetColumnWidth(5, 30 * 150)
        sheet1.SetColumnWidth(6, 30 * 150)
        sheet1.SetColumnWidth(7, 30 * 150)
        sheet1.SetColumnWidth(8, 30 * 150)
        sheet1.SetColumnWidth(9, 30 * 150)
        sheet1.SetColumnWidth(10, 30 * 150)
        sheet1.SetColumnWidth(11, 30 * 150)
        sheet1.SetColumnWidth(12, 30 * 150)
        sheet1.SetColumnWidth(13, 30 * 150)
        sheet1.SetColumnWidth(14, 30 * 150)
        sheet1.SetColumnWidth(15, 30 * 150)
        sheet1.SetColumnWidth(16, 30 * 150)
        sheet1.SetColumnWidth(17, 30 * 150)
        sheet1.SetColumnWidth(18, 30 * 150)
        sheet1.SetColumnWidth(19, 30 * 150)
        sheet1.SetColumnWidth(20, 30 * 150)
        sheet1.SetColumnWidth(21, 30 * 150)
        sheet1.SetColumnWidth(22, 30 * 150)
        sheet1.SetColumnWidth(23, 30 * 150)

        ' Header style with medium borders and wrapped, centred bold text.
        Dim HCellStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim HFont As NPOI.SS.UserModel.IFont = oWork.CreateFont()


        HCellStyle.Alignment = HorizontalAlignment.Center
        HCellStyle.VerticalAlignment = VerticalAlignment.Center
        HCellStyle.WrapText = True

        HCellStyle.BorderBottom = BorderStyle.Medium
        HCellStyle.BorderLeft = BorderStyle.Medium
        HCellStyle.BorderTop = BorderStyle.Medium
        HCellStyle.BorderRight = BorderStyle.Medium

        HFont.Boldweight = 32767
        HFont.FontHeight = 10.0 * 20
        HFont.FontName = "Arial"
        HCellStyle.SetFont(HFont)

        rowtitle = Nothing
        rowtitle = sheet1.CreateRow(1)
        rowtitle.Height = 1200

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(0)
        cell1.SetCellValue("工作号")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(1)
        cell1.SetCellValue("业务时间")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(2)
        cell1.SetCellValue("月份")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing '3
        cell1 = rowtitle.CreateCell(3)
        cell1.SetCellValue("结算单位")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(4)
        cell1.SetCellValue("币种")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(5)
        cell1.SetCellValue("已核销金额")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(6)
        cell1.SetCellValue("未核销金额")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(7)
        cell1.SetCellValue("接单分公司")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(8)
        cell1.SetCellValue("操作分公司")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(9)
        cell1.SetCellValue("利润中心")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(10)
        cell1.SetCellValue("业务部门")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(11)
        cell1.SetCellValue("操作部门")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(12)
        cell1.SetCellValue("税务发票号")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(13)
        cell1.SetCellValue("对账日期")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(14)
        cell1.SetCellValue("开票日期")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(15)
        cell1.SetCellValue("核销日期")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(16)
        cell1.SetCellValue("核销单编号")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(17)
        cell1.SetCellValue("费用名称")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(18)
        cell1.SetCellValue("应收")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(19)
        cell1.SetCellValue("应付")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(20)
        cell1.SetCellValue("本位币应收")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(21)
        cell1.SetCellValue("本位币应付")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(22)
        cell1.SetCellValue("锁费日期")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(23)
        cell1.SetCellValue("备注")
        cell1.CellStyle = HCellStyle

        cell1 = Nothing
        cell1 = rowtitle.CreateCell(24)
        cell1.SetCellValue("账单类型")
        cell1.CellStyle = HCellStyle

        ' Body style for every data cell: centred, wrapped, no borders, and no number format,
        ' since all values are written as strings.
        Dim cellstyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim font1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        cellstyle.Alignment = HorizontalAlignment.Center
        cellstyle.VerticalAlignment = VerticalAlignment.Center
        cellstyle.WrapText = True

        font1.Boldweight = 32767
        font1.FontHeight = 10.0 * 20
        font1.FontName = "Arial"
        cellstyle.SetFont(font1)

        Dim dt As System.Data.DataTable
        Dim strSvcSQL = "select MasterCode,"
        ' Business date column: the export date ETDDate when ImExType is 0, otherwise MakingDate
        ' when airseatype is 3, otherwise ETADate. It is formatted with CONVERT style 23
        ' (yyyy-mm-dd), and left blank when the chosen date is not after the 1900 sentinel.
        strSvcSQL = strSvcSQL & "(case when (case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end)>'1900-01-01 00:00:00.000' then Convert(varchar(100),(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),23) else '' end),"
        ' Month column: the same date choice, but CONVERT style 21 cut to its first seven
        ' characters gives yyyy-mm; blank under the same sentinel rule.
        strSvcSQL = strSvcSQL & "(case when (case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end)>'1900-01-01 00:00:00.000' then  left(convert(varchar,(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),21),7) else '' end),"
        ' Settled amount is OverFeeAmount and unsettled is TotalFeeAmount minus OverFeeAmount; a
        ' total of 100 with 40 settled shows 40 and 60.
        strSvcSQL = strSvcSQL & "obj.ObjectNameC, SvcAccount.CurrencyType, (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC, cosse.ProfitCenterNameC, MTSection.SectionNameC, ses.SectionNameC, SvcAccount.InvoiceCode,"
        ' The reconciliation, print and settlement dates use CONVERT style 120 (yyyy-mm-dd
        ' hh:mi:ss) and are blank when not after the 1900 sentinel.
        strSvcSQL = strSvcSQL & "( case  when SvcAccount.FinOverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.FinOverDate,120) else '' end) as 'finoverdate' , "
        strSvcSQL = strSvcSQL & "( case  when SvcAccount.PrintDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.PrintDate,120) else '' end) as 'PrintDate' ,"

        strSvcSQL = strSvcSQL & "( case  when SvcAccount.OverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.OverDate,120) else '' end) as 'OverDate',"
        strSvcSQL = strSvcSQL & " dbo.Fun_FMSFinvoercode(SvcAccount.AccountID), MTFeeType.FeeTypeNameC, "
        ' Splits TotalFeeAmount into receivable (CreditDebitType 1) and payable (CreditDebitType
        ' 0), plus home-currency versions multiplied by ExchangeRate. A rate of zero or less is
        ' replaced by 1, so 100 at rate 6.5 gives 650, and 100 at rate 0 gives 100.
        strSvcSQL = strSvcSQL & "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end),"
        strSvcSQL = strSvcSQL & "( case  when svcaccount.lockfeedate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),svcaccount.lockfeedate,120) else '' end) as 'lockfeedates',"
        ' The inner joins on SvcOrderCustomer and SvcAccount drop bills that have no
        ' order-customer row or no account rows; all other lookups are left joins, so a missing
        ' name appears as an empty cell.
        strSvcSQL = strSvcSQL & " SvcOrderFee.OrderFeeNote,svcaccount.accounttype from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        strSvcSQL = strSvcSQL & "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTProfitCenter cosse on  cosse.ProfitCenterNo=svcaccount.Costcenter"
        ' The filters repeat the per-currency summary's account filters and add DeleteFlag<>1 and
        ' HBillID>0 on the bill.
        strSvcSQL = strSvcSQL & " where SvcHBill.MakingDate>='2018-10-01' and SvcAccount.OverFlag<>0 and SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 "
        strSvcSQL = strSvcSQL & " and SvcAccount.CreditDebitType=0     and SvcAccount.InnerFeeType=0  "
        strSvcSQL = strSvcSQL & " and SvcAccount.lockfeedate < '2000-01-01'"
        strSvcSQL = strSvcSQL & " and SvcAccount.AccountType = 0"
        ' The same request fragment as the other sheets is appended last, so it narrows this
        ' detail list the same way.
        strSvcSQL = strSvcSQL & strAttSQL
        dt = G_objService.DB_ExecSelectSQLTable(strSvcSQL, False)

        Dim CcellstyleFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        CcellstyleFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Try

            ' Data rows start at row 2, under the title and header; an empty result leaves a
            ' header-only sheet.
            For i As Integer = 0 To dt.Rows.Count - 1
                rowtitle = sheet1.CreateRow(i + 2)
                rowtitle.Height = 40 * 20

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(0)
                ' ToString turns every value into text, DBNull included (as an empty string), so
                ' amounts on this sheet are stored as strings rather than numbers.
                cell1.SetCellValue(dt.Rows(i).Item(0).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(1)
                cell1.SetCellValue(dt.Rows(i).Item(1).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(2)
                cell1.SetCellValue(dt.Rows(i).Item(2).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(3)
                cell1.SetCellValue(dt.Rows(i).Item(3).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(4)
                ' The currency value is handed to GetCurr's Integer parameter through VB's
                ' implicit string-to-integer conversion; a value that cannot be converted raises a
                ' cast exception and aborts the sheet.
                cell1.SetCellValue(GetCurr(dt.Rows(i).Item(4).ToString))
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(5)
                cell1.SetCellValue(dt.Rows(i).Item(5).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(6)
                cell1.SetCellValue(dt.Rows(i).Item(6).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(7)
                cell1.SetCellValue(dt.Rows(i).Item(7).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(8)
                cell1.SetCellValue(dt.Rows(i).Item(8).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(9)
                cell1.SetCellValue(dt.Rows(i).Item(9).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(10)
                cell1.SetCellValue(dt.Rows(i).Item(10).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(11)
                cell1.SetCellValue(dt.Rows(i).Item(11).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(12)
                cell1.SetCellValue(dt.Rows(i).Item(12).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(13)
                cell1.SetCellValue(dt.Rows(i).Item(13).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(14)
                cell1.SetCellValue(dt.Rows(i).Item(14).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(15)
                cell1.SetCellValue(dt.Rows(i).Item(15).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(16)
                cell1.SetCellValue(dt.Rows(i).Item(16).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(17)
                cell1.SetCellValue(dt.Rows(i).Item(17).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(18)
                cell1.SetCellValue(dt.Rows(i).Item(18).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(19)
                cell1.SetCellValue(dt.Rows(i).Item(19).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(20)
                cell1.SetCellValue(dt.Rows(i).Item(20).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(21)
                cell1.SetCellValue(dt.Rows(i).Item(21).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(22)
                cell1.SetCellValue(dt.Rows(i).Item(22).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(23)
                cell1.SetCellValue(dt.Rows(i).Item(23).ToString)
                cell1.CellStyle = cellstyle

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(24)
                ' Column 24 maps accounttype through GetAcc with the same implicit conversion;
                ' codes outside 0 to 4 show as empty.
                cell1.SetCellValue(GetAcc(dt.Rows(i).Item(24).ToString))
                cell1.CellStyle = cellstyle
            Next
        Catch ex As Exception
            ' Logs under the same tag as the other builders and rethrows, so a failed row stops
            ' the whole download.
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        sheet1 = Nothing
    End Sub

    ''' <summary>
    ''' Adds the home-currency sheet: profit centers as rows and settlement year-months as columns.
    ''' Each cell sums OverFeeAmount multiplied by EXCHANGERATE across all currencies. Unlike
    ''' ImPortExcel, there is no currency column, so months start at column 1 and the total sits at
    ''' n+1 for n months.
    ''' </summary>
    Public Sub ImPortCurExl(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim sheet1 As NPOI.SS.UserModel.ISheet = oWork.CreateSheet("本位币")
        Dim rowtitle As NPOI.SS.UserModel.IRow = sheet1.CreateRow(0)
        rowtitle.Height = 20 * 48
        Dim maincellstyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        maincellstyle.Alignment = HorizontalAlignment.Center
        maincellstyle.VerticalAlignment = VerticalAlignment.Center
        maincellstyle.WrapText = True
        Dim mainfont1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        mainfont1.Boldweight = 32767
        mainfont1.FontHeight = 13.5 * 20
        mainfont1.FontName = "Arial Black"
        maincellstyle.SetFont(mainfont1)

        Dim colCount As System.Data.DataTable
        Dim lSql2 As String
        ' The month list uses the same account filters as the per-currency sheets but without a
        ' currency restriction, so it covers every month seen in any currency.
        lSql2 = "select distinct YEAR(SvcAccount.OverDate),Month(SvcAccount.OverDate)"
        lSql2 = lSql2 & "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
        lSql2 = lSql2 & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcAccount.OverFlag<>0   "
        lSql2 = lSql2 & "  and SvcAccount.CreditDebitType=0     and SvcAccount.InnerFeeType=0  "
        lSql2 = lSql2 & "  and SvcHBill.MakingDate>'2018-10-01' "
        lSql2 = lSql2 & " and SvcAccount.lockfeedate < '2000-01-01'"
        lSql2 = lSql2 & " and SvcAccount.AccountType = 0" & strAttSQL
        ' ORDER BY makes the month columns chronological; the header and the SUM columns both
        ' follow this order.
        lSql2 = lSql2 & " order by  YEAR(SvcAccount.OverDate),Month(SvcAccount.OverDate)"
        colCount = G_objService.DB_ExecSelectSQLTable(lSql2, False)

        If colCount.Rows.Count > 0 Then
            ' Widths are set for columns 0 to n+2, at the same 4500 units each as the other
            ' summary sheets.
            For tcou As Integer = 0 To colCount.Rows.Count + 2
                sheet1.SetColumnWidth(tcou, 30 * 150)
            Next

        End If

        Dim dttime As System.Data.DataTable
        dttime = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MBLCloseDate),MAX(SvcHBill.MBLCloseDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=0 and SvcAccount.CreditDebitType=0     and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0 and (MTObject.ObjTypeIdx  & Power(2,13))=0  and SvcHBill.MakingDate>'1900-01-01' " & strAttSQL, False)

        sheet1.AddMergedRegion(New CellRangeAddress(0, 0, 0, colCount.Rows.Count + 2))
        Dim cell As NPOI.SS.UserModel.ICell = rowtitle.CreateCell(0)
        cell.SetCellValue("本位币")
        cell.CellStyle = maincellstyle
        ' Freezes two columns and two rows, matching the per-currency sheets.
        sheet1.CreateFreezePane(2, 2, 2, 2)

        Dim HCellStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim HFont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        HCellStyle.Alignment = HorizontalAlignment.Center
        HCellStyle.VerticalAlignment = VerticalAlignment.Center
        HCellStyle.WrapText = True
        HCellStyle.BorderBottom = BorderStyle.Medium
        HCellStyle.BorderLeft = BorderStyle.Medium
        HCellStyle.BorderTop = BorderStyle.Medium
        HCellStyle.BorderRight = BorderStyle.Medium
        HFont.Boldweight = 32767
        HFont.FontHeight = 10.0 * 20
        HFont.FontName = "Arial"
        HCellStyle.SetFont(HFont)

        rowtitle = Nothing
        rowtitle = sheet1.CreateRow(1)
        rowtitle.Height = 1200

        Dim cell1 As NPOI.SS.UserModel.ICell
        cell1 = Nothing
        cell1 = rowtitle.CreateCell(0)
        cell1.SetCellValue("利润中心")
        cell1.CellStyle = HCellStyle

        ' As in ImPortExcel, strColu gains one SUM per month in header order and ends with a
        ' comma, ready for the total SUM.
        Dim strColu As String = ""
        If (colCount.Rows.Count > 0) Then
            For j As Integer = 0 To colCount.Rows.Count - 1
                Dim strMonth As String = ""
                If G_objService.SB_MyVal(colCount.Rows(j).Item(1)) < 10 Then
                    strMonth = G_objService.SB_MyVal(colCount.Rows(j).Item(0).ToString) & "0" & G_objService.SB_MyVal(colCount.Rows(j).Item(1).ToString)
                Else
                    strMonth = G_objService.SB_MyVal(colCount.Rows(j).Item(0).ToString) & "" & G_objService.SB_MyVal(colCount.Rows(j).Item(1).ToString)
                End If
                ' Each month sum converts to home currency by multiplying by EXCHANGERATE. There
                ' is no fallback for a zero rate, so such an account adds zero, and a null rate
                ' gives a null product that SUM skips.
                strColu = strColu & "sum(case when YEAR(SvcAccount.OverDate)=" & G_objService.SB_MyVal(colCount.Rows(j).Item(0).ToString) & " and Month(SvcAccount.OverDate)=" & G_objService.SB_MyVal(colCount.Rows(j).Item(1).ToString) & " then (SvcAccount.OverFeeAmount)*EXCHANGERATE else 0 end),"
                cell1 = Nothing
                ' Month headers start at column 1 here, one left of ImPortExcel, because this
                ' sheet has no currency column.
                cell1 = rowtitle.CreateCell(j + 1)
                cell1.SetCellValue(strMonth)
                cell1.CellStyle = HCellStyle
            Next
        End If
        cell1 = Nothing
        ' The total header goes at n+1; with three months the columns are 0 to 4.
        cell1 = rowtitle.CreateCell(colCount.Rows.Count + 1)
        cell1.SetCellValue("合计")
        cell1.CellStyle = HCellStyle

        Dim lSql As String
        ' Groups only by profit center name, so amounts from every currency are pooled into one
        ' row per profit center. Result columns are name at 0, months at 1 to n, total at n+1.
        lSql = "select MTProfitCenter.ProfitCenterNameC," & strColu
        lSql = lSql & " SUM((SvcAccount.OverFeeAmount)*EXCHANGERATE) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
        lSql = lSql & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MakingDate>='2018-10-01' "
        lSql = lSql & " and SvcAccount.CreditDebitType=0   and SvcAccount.OverFlag<>0  "
        lSql = lSql & "   and SvcAccount.InnerFeeType=0   "
        lSql = lSql & " and SvcAccount.lockfeedate < '2000-01-01'"
        lSql = lSql & " and SvcAccount.AccountType = 0"
        lSql = lSql & strAttSQL
        lSql = lSql & "  group by ProfitCenterNameC"

        Dim CellStyle1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Font1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        CellStyle1.Alignment = HorizontalAlignment.Center
        CellStyle1.VerticalAlignment = VerticalAlignment.Center
        CellStyle1.WrapText = True

        Font1.Boldweight = 32767
        Font1.FontHeight = 10.0 * 20
        Font1.FontName = "Arial"
        CellStyle1.SetFont(Font1)

        Dim CcellstyleFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        CcellstyleFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")

        Try
            Dim dtTotal As System.Data.DataTable
            dtTotal = G_objService.DB_ExecSelectSQLTable(lSql, False)

            Dim inti As Integer = 0
            Dim lSqlSum As String
            ' With no GROUP BY, this aggregate returns exactly one row even when nothing matches,
            ' so dtSUm.Rows(0) below is present. The leading blank literal keeps month indices at
            ' j+1, as in lSql.
            lSqlSum = "select ''," & strColu
            lSqlSum = lSqlSum & "SUM((SvcAccount.OverFeeAmount)*EXCHANGERATE) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
            lSqlSum = lSqlSum & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MakingDate>='2018-10-01' "
            lSqlSum = lSqlSum & " and SvcAccount.OverFlag<>0  and SvcAccount.CreditDebitType=0    "
            lSqlSum = lSqlSum & "  and SvcAccount.InnerFeeType=0   "
            lSqlSum = lSqlSum & " and SvcAccount.lockfeedate < '2000-01-01'"
            lSqlSum = lSqlSum & " and SvcAccount.AccountType = 0"
            lSqlSum = lSqlSum & strAttSQL
            Dim dtSUm As System.Data.DataTable
            dtSUm = G_objService.DB_ExecSelectSQLTable(lSqlSum, False)

            Dim nSumCol As Integer = 0
            ' One sheet row per profit center, starting at row 2.
            For i = 0 To dtTotal.Rows.Count - 1
                rowtitle = sheet1.CreateRow(i + 2)
                rowtitle.Height = 40 * 20

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(0)
                cell1.SetCellValue(dtTotal.Rows(i).Item(0).ToString)

                cell1.CellStyle = CellStyle1

                cell1 = Nothing
                cell1 = rowtitle.CreateCell(1)
                cell1.SetCellValue(GetCurr(G_objService.SB_MyVal(dtTotal.Rows(i).Item(1).ToString)))
                cell1.CellStyle = CellStyle1

                If (colCount.Rows.Count > 0) Then
                    For j As Integer = 0 To colCount.Rows.Count - 1
                        cell1 = Nothing
                        ' Cell j+1 takes result column j+1, the same index used for the month
                        ' header.
                        cell1 = rowtitle.CreateCell(j + 1)
                        cell1.SetCellValue(G_objService.SB_MyVal(dtTotal.Rows(i).Item(j + 1).ToString))
                        cell1.CellStyle = CcellstyleFormat
                    Next
                End If
                cell1 = Nothing
                cell1 = rowtitle.CreateCell(colCount.Rows.Count + 1)
                ' The row total comes from result column n+1.
                cell1.SetCellValue(G_objService.SB_MyVal(dtTotal.Rows(i).Item(colCount.Rows.Count + 1).ToString))
                cell1.CellStyle = CcellstyleFormat

                ' The totals row goes directly under the last data row; with no data rows no
                ' totals row is written.
                If i = dtTotal.Rows.Count - 1 Then
                    rowtitle = sheet1.CreateRow(i + 3)
                    rowtitle.Height = 40 * 20

                    cell1 = Nothing
                    cell1 = rowtitle.CreateCell(0)
                    cell1.SetCellValue("合计：")
                    cell1.CellStyle = CellStyle1

                    If (colCount.Rows.Count > 0) Then
                        For j As Integer = 0 To colCount.Rows.Count - 1
                            cell1 = Nothing
                            cell1 = rowtitle.CreateCell(j + 1)
                            ' Grand totals come from the single dtSUm row at the same j+1 indices
                            ' as the data rows.
                            cell1.SetCellValue(G_objService.SB_MyVal(dtSUm.Rows(0).Item(j + 1).ToString))
                            cell1.CellStyle = CcellstyleFormat
                        Next
                    End If
                    cell1 = Nothing
                    cell1 = rowtitle.CreateCell(colCount.Rows.Count + 1)
                    cell1.SetCellValue(G_objService.SB_MyVal(dtSUm.Rows(0).Item(colCount.Rows.Count + 1).ToString))
                    cell1.CellStyle = CcellstyleFormat

                End If
            Next
        Catch ex As Exception
            ' Logs and rethrows like the other builders, so a failure here discards the whole
            ' workbook.
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        sheet1 = Nothing
    End Sub

    ''' <summary>
    ''' Maps a numeric currency code to its three-letter label: 0 is RMB through 15 for NOK. Any
    ''' other code returns an empty string rather than raising an error.
    ''' </summary>
    Public Function GetCurr(lnum As Integer) As String
        Dim lstr As String = ""
        Select Case lnum
            Case 0
                lstr = "RMB"
            Case 1
                lstr = "USD"
            Case 2
                lstr = "HKD"
            Case 3
                lstr = "EUR"
            Case 4
                lstr = "JPY"
            Case 5
                lstr = "GBP"
            Case 6
                lstr = "AUD"
            Case 7
                lstr = "SGD"
            Case 8
                lstr = "TWD"
            Case 9
                lstr = "CHF"
            Case 10
                lstr = "SEK"
            Case 11
                lstr = "DKK"
            Case 12
                lstr = "CAD"
            Case 13
                lstr = "ZAR"
            Case 14
                lstr = "NZD"
            Case 15
                lstr = "NOK"
        End Select
        Return lstr
    End Function

    ''' <summary>
    ''' Maps an account type code 0 to 4 to its label; any other code returns an empty string.
    ''' </summary>
    Public Function GetAcc(lnum As Integer) As String
        Dim lstr As String = ""
        Select Case lnum
            Case 0
                lstr = " 国内发票"
            Case 1
                lstr = "国内专票"
            Case 2
                lstr = "海外账单"
            Case 3
                lstr = "预收付款"
            Case 4
                lstr = "代收代付"
        End Select
        Return lstr
    End Function
End Class
