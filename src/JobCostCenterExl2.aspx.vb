Imports System.Web.Caching
Imports System.Data.SqlClient
Imports System.Web
Imports AWSysBase.SysCommClass
Imports System.Text
Partial Class JobCostCenterExl2
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the MatchSQL request value after URL decoding and SB_CheckAttSQL. Page_Load puts it
    ''' before lTSQL when it builds the shared filter fragment.
    ''' </summary>
    Public lSql As String
    ''' <summary>
    ''' Holds the StrSQL request value after SB_CheckAttSQL, taken without URL decoding. It is
    ''' appended after lSql.
    ''' </summary>
    Public lTSQL As String

    ''' <summary>
    ''' Builds one workbook through three builder calls and streams it as an .xls download. The
    ''' calls run in a fixed order, so the sheets always come in this order: one payable sheet per
    ''' currency, then the detail sheet, then the base-currency sheet. The builders sit outside the
    ''' Try, so an exception they rethrow leaves this handler before any download header is set.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Response.Write("<script>window.close();</script>")
        Dim strAttSQL As String
        ' One HSSF (binary .xls) workbook is shared by all three builders. Each builder adds its
        ' own sheets, styles and fonts to it.
        Dim oWork As New NPOI.HSSF.UserModel.HSSFWorkbook()
        ' MatchSQL is URL-decoded here, while StrSQL below is not. Both results are then joined
        ' into one string.
        lSql = G_objService.SB_CheckAttSQL(HttpUtility.UrlDecode(Request("MatchSQL")))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))
        ' Every query appends this fragment right after its fixed WHERE conditions and before any
        ' GROUP BY or ORDER BY, so it has to continue a WHERE clause, for example by starting with
        ' " and ". An empty fragment leaves only the fixed filters.
        strAttSQL = lSql & lTSQL
        ' The per-currency payable sheets come first. ImPortExcel adds none when no currency row
        ' matches the filters.
        Call ImPortExcel(strAttSQL, oWork)
        Call ImPortACCExl(strAttSQL, oWork)
        Call ImPortCurExl(strAttSQL, oWork)

        ' The download name is URL-encoded as UTF-8 in the Content-Disposition header so the
        ' non-ASCII name survives inside the header.
        Dim filename As String = "应付款.xls"

        If (oWork Is Nothing) Then
        Else
            Try
                ' Clear drops whatever was buffered earlier, so the workbook bytes become the
                ' first body content.
                Response.Clear()
                Response.ContentType = "application/x-excel"
                Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
                Response.AddHeader("Content-Disposition", "attachment;filename=" + System.Web.HttpUtility.UrlEncode(filename, System.Text.Encoding.UTF8))
                ' Serialises the whole workbook into the response stream in one pass; sheets can't
                ' be changed after this point.
                oWork.Write(Response.OutputStream)
                Response.Flush()
                ' SuppressContent stops ASP.NET from sending any further body output after the
                ' flush, so later writes and page rendering are not appended to the file bytes.
                Response.SuppressContent = True
            Catch exx As Exception
                ' A failure while writing is only logged with its message, and the handler goes on
                ' to release the workbook.
                G_objService.Sys_WriteDebug("ex", exx.Message)
            End Try
            oWork = Nothing
            Me.Response.Write("<script>parent.G_DialogClose();</script>")
        End If
    End Sub

    ''' <summary>
    ''' Builds one sheet per distinct currency of the filtered payable accounts. For each currency
    ''' it reads the distinct lock-fee year/month pairs, turns each pair into a pivot column through
    ''' a generated conditional SUM, then reads a per-profit-center query and a one-row total query
    ''' with the same columns. Each sheet has the title in row 0, headers in row 1, profit-center
    ''' lines from row 2, then a grand-total row. With n months, column 0 is the profit center, 1
    ''' the currency, 2 to n+1 the months and n+2 the total.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim strSQL As String
        ' Reads the distinct currency codes of rows that pass the request fragment and the fixed
        ' filters shared by every query below. Each code drives one sheet, so no rows means this
        ' method adds no sheets.
        strSQL = " select distinct SvcAccount.CurrencyType from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo "
        strSQL = strSQL & "  where svcaccount.lockfeedate>='2000-01-01' "
        strSQL = strSQL & " and SvcAccount.CreditDebitType=0     and  svcaccount.feetypeno<>'281' "
        strSQL = strSQL & "   and SvcAccount.OverFlag<>1 "
        strSQL = strSQL & "  and SvcHBill.MakingDate>'1900-01-01'  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0  "
        strSQL = strSQL & strAttSQL

        Dim dtMBLCurrency As DataTable
        ' Every query on this page passes False as the second argument.
        dtMBLCurrency = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If dtMBLCurrency.Rows.Count > 0 Then
            Dim dtCostTotal As DataTable
            Dim dtCostDetail As DataTable
            Dim dg3sSql As String
            ' Each iteration builds a complete sheet. Styles and fonts are created again inside
            ' the loop, so every currency adds its own set to the workbook.
            For i As Integer = 0 To dtMBLCurrency.Rows.Count - 1
                Dim MBLsheet As NPOI.SS.UserModel.ISheet
                '单元格设置
                ' 设置表头
                MBLsheet = oWork.CreateSheet(GetCurr(G_objService.SB_MyVal(dtMBLCurrency.Rows(i)(0).ToString())))
                Dim Row As NPOI.SS.UserModel.IRow
                Row = MBLsheet.CreateRow(0)
                ' NPOI row height is in twentieths of a point, so 16 * 60 = 960 gives a 48-point
                ' title row.
                Row.Height = 16 * 60
                Dim HighColCel9 As NPOI.SS.UserModel.ICell
                Dim styleHigh9 As NPOI.SS.UserModel.ICellStyle
                styleHigh9 = oWork.CreateCellStyle()
                styleHigh9.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
                styleHigh9.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
                styleHigh9.WrapText = True
                Dim FontHigh9 As NPOI.SS.UserModel.IFont
                FontHigh9 = oWork.CreateFont()
                ' 2 ^ 15 - 1 is evaluated as a Double and converts to 32767 for the bold weight.
                FontHigh9.Boldweight = 2 ^ 15 - 1
                ' Font height is in twentieths of a point, so 270 is 13.5 points. The 200 used for
                ' the header and body fonts below is 10 points.
                FontHigh9.FontHeight = 270
                FontHigh9.FontName = "Arial Black"
                styleHigh9.SetFont(FontHigh9)
                Dim SqlStr As String
                ' Reads the distinct year and month of LockFeeDate for this currency, ordered by
                ' year and then month. This order fixes the left-to-right order of the month
                ' columns and must match the order in which the SUM expressions are generated
                ' below.
                SqlStr = "select distinct YEAR(SvcAccount.LockFeeDate),Month(SvcAccount.LockFeeDate)"
                SqlStr = SqlStr & "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
                SqlStr = SqlStr & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where svcaccount.lockfeedate>='2000-01-01' "
                SqlStr = SqlStr & "and SvcAccount.OverFlag<>1   and SvcAccount.CreditDebitType=0    and  svcaccount.feetypeno<>'281' "
                SqlStr = SqlStr & " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0   and SvcHBill.MakingDate>'1900-01-01' and SvcAccount.CurrencyType='" + dtMBLCurrency.Rows(i)(0).ToString + "'"
                SqlStr = SqlStr & strAttSQL
                SqlStr = SqlStr & " order by YEAR(SvcAccount.LockFeeDate),Month(SvcAccount.LockFeeDate)"

                ' dtCostTotal.Rows.Count is the month count n that sets every column position on
                ' this sheet.
                dtCostTotal = G_objService.DB_ExecSelectSQLTable(SqlStr, False)
                If dtCostTotal.Rows.Count > 0 Then
                    ' Sets widths for columns 0 through n+2, which covers two label columns, n
                    ' months and the total. Width 4500 is in 1/256 of a character, about 17.6
                    ' characters. When n is 0 the widths stay at the default.
                    For c As Integer = 0 To dtCostTotal.Rows.Count + 2
                        MBLsheet.SetColumnWidth(c, 4500)
                    Next
                End If

                dtCostDetail = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MBLCloseDate),MAX(SvcHBill.MBLCloseDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=1 and SvcAccount.CreditDebitType=0   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0 and (MTObject.ObjTypeIdx  & Power(2,13))=0  and SvcHBill.MakingDate>'1900-01-01' and svcaccount.CurrencyType='" + dtMBLCurrency.Rows(i)(0).ToString + "'" + strAttSQL, False)
                ' The title merge spans row 0 from column 0 to the total column n+2; with n = 0 it
                ' covers columns 0 to 2.
                MBLsheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, dtCostTotal.Rows.Count + 2))
                HighColCel9 = Row.CreateCell(0)
                HighColCel9.SetCellValue("应付款")
                HighColCel9.CellStyle = styleHigh9

                ' Freezes the two label columns and the title and header rows, so the first
                ' scrollable cell is column 2, row 2.
                MBLsheet.CreateFreezePane(2, 2, 2, 2)
                '定义表头样式
                Dim styleCost As NPOI.SS.UserModel.ICellStyle
                styleCost = oWork.CreateCellStyle()
                Dim fontCost As NPOI.SS.UserModel.IFont
                fontCost = oWork.CreateFont()
                styleCost.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
                styleCost.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
                styleCost.WrapText = True
                ' Medium borders on all four sides mark the header-row cells.
                styleCost.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
                styleCost.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
                styleCost.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
                styleCost.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
                fontCost.Boldweight = 2 ^ 15 - 1
                fontCost.FontHeight = 200
                fontCost.FontName = "Arial"
                styleCost.SetFont(fontCost)
                ' 设置表头
                Row = Nothing
                Row = MBLsheet.CreateRow(1)
                ' 20 * 60 = 1200 twentieths, or 60 points, which leaves room for wrapped header
                ' text.
                Row.Height = 20 * 60
                Dim ColCost As NPOI.SS.UserModel.ICell
                '设置第一行表头
                ColCost = Nothing
                ColCost = Row.CreateCell(0)
                ColCost.SetCellValue("利润中心")
                ColCost.CellStyle = styleCost
                ColCost = Nothing
                ColCost = Row.CreateCell(1)
                ColCost.SetCellValue("币种")
                ColCost.CellStyle = styleCost

                '拼年月的case语句
                Dim columnsnum As String = ""
                If dtCostTotal.Rows.Count > 0 Then
                    For c As Integer = 0 To dtCostTotal.Rows.Count - 1
                        Dim datestr As String = ""
                        ' Months below 10 get a leading zero, so every label is the year followed
                        ' by two month digits. Month 3 gives the year then 03; month 11 gives the
                        ' year then 11.
                        If G_objService.SB_MyVal(dtCostTotal.Rows(c)(1)) < 10 Then
                            datestr = G_objService.SB_MyVal(dtCostTotal.Rows(c)(0).ToString) & "0" & G_objService.SB_MyVal(dtCostTotal.Rows(c)(1).ToString)
                        Else
                            datestr = G_objService.SB_MyVal(dtCostTotal.Rows(c)(0).ToString) & "" & G_objService.SB_MyVal(dtCostTotal.Rows(c)(1).ToString)
                        End If

                        ' Each expression adds the unsettled amount, TotalFeeAmount minus
                        ' OverFeeAmount, only for accounts locked in that year and month, and adds
                        ' 0 otherwise. This lets one grouped query return all months side by side.
                        columnsnum = columnsnum & "sum(case when YEAR(SvcAccount.LockFeeDate)=" & G_objService.SB_MyVal(dtCostTotal.Rows(c)(0).ToString) & " and " &
                                                                    "Month(SvcAccount.LockFeeDate)=" & G_objService.SB_MyVal(dtCostTotal.Rows(c)(1).ToString) & " then (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) else 0 end),"
                        ColCost = Nothing
                        ColCost = Row.CreateCell(c + 2)
                        ColCost.SetCellValue(datestr)
                        ColCost.CellStyle = styleCost
                    Next
                End If
                ColCost = Nothing
                ' The total header goes right after the last month column, at n + 2; with no
                ' months it lands in column 2.
                ColCost = Row.CreateCell(dtCostTotal.Rows.Count + 2)
                ColCost.SetCellValue("合计")
                ColCost.CellStyle = styleCost
                ' The result has the profit-center name in column 0, the currency in 1, monthly
                ' sums from columnsnum in 2 to n+1 and the overall sum in n+2. The trailing comma
                ' left by columnsnum is followed by the final sum, and with n = 0 that sum falls
                ' at index 2, which is still n + 2.
                dg3sSql = "select MTProfitCenter.ProfitCenterNameC,SvcAccount.CurrencyType," + columnsnum
                dg3sSql = dg3sSql & "sum(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
                dg3sSql = dg3sSql & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where svcaccount.lockfeedate>='2000-01-01' "
                dg3sSql = dg3sSql & "  and SvcAccount.OverFlag<>1   and SvcAccount.CreditDebitType=0    and  svcaccount.feetypeno<>'281' "
                dg3sSql = dg3sSql & " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0   and SvcHBill.MakingDate>'1900-01-01' and SvcAccount.CurrencyType='" + dtMBLCurrency.Rows(i)(0).ToString + "'"
                dg3sSql = dg3sSql & strAttSQL
                ' The WHERE clause already fixes the currency, so this yields one row per
                ' profit-center name. Centers that share a name merge into one row, and accounts
                ' with no matching cost center form one null-name row.
                dg3sSql = dg3sSql & "  group by ProfitCenterNameC,SvcAccount.CurrencyType"

                '定义表头样式
                Dim style As NPOI.SS.UserModel.ICellStyle
                Dim font As NPOI.SS.UserModel.IFont
                ' Plain centered bold 10-point style for label cells, without the medium borders
                ' of the header style.
                style = oWork.CreateCellStyle()
                font = oWork.CreateFont()
                style.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
                style.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
                style.WrapText = True
                font.Boldweight = 2 ^ 15 - 1
                font.FontHeight = 200
                font.FontName = "Arial"
                style.SetFont(font)

                '初始化列表数据的格式
                Dim styleCel As NPOI.SS.UserModel.ICellStyle
                styleCel = oWork.CreateCellStyle()
                ' The built-in format "0.00" shows numeric cells with two decimals. It is applied
                ' to month and total cells only, not to labels.
                styleCel.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
                Try
                    Dim dtCostSum As DataTable
                    ' Returns one row per profit-center name for the current currency, in the
                    ' column layout described above.
                    dtCostSum = G_objService.DB_ExecSelectSQLTable(dg3sSql, False)
                    Dim iMBL3s As Integer = 0
                    '获取列合计
                    Dim strsqlsum As String = "select '',SvcAccount.CurrencyType," + columnsnum
                    strsqlsum = strsqlsum & "SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
                    strsqlsum = strsqlsum & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where svcaccount.lockfeedate>='2000-01-01' "
                    strsqlsum = strsqlsum & "  and SvcAccount.OverFlag<>1   and SvcAccount.CreditDebitType=0    and  svcaccount.feetypeno<>'281' "
                    strsqlsum = strsqlsum & " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0   and SvcHBill.MakingDate>'1900-01-01' and SvcAccount.CurrencyType='" + dtMBLCurrency.Rows(i)(0).ToString + "'"
                    strsqlsum = strsqlsum & strAttSQL
                    strsqlsum = strsqlsum & " group by SvcAccount.CurrencyType"
                    Dim dtCostSumTotal As DataTable = G_objService.DB_ExecSelectSQLTable(strsqlsum, False)
                    Dim iHBL3s As Integer = 0
                    For iMBL3 As Integer = 0 To dtCostSum.Rows.Count - 1
                        ' Data rows start at row 2, directly under the header row.
                        Row = MBLsheet.CreateRow(iMBL3 + 2)
                        Row.Height = 16 * 50
                        ColCost = Nothing
                        ColCost = Row.CreateCell(0)
                        ColCost.SetCellValue(dtCostSum.Rows(iMBL3)(0).ToString())
                        ColCost.CellStyle = style
                        ColCost = Nothing
                        ColCost = Row.CreateCell(1)
                        ' Turns the currency code back into its three-letter name with the same
                        ' mapping used for the sheet name.
                        ColCost.SetCellValue(GetCurr(G_objService.SB_MyVal(dtCostSum.Rows(iMBL3)(1).ToString())))
                        ColCost.CellStyle = style
                        If dtCostTotal.Rows.Count > 0 Then
                            For c As Integer = 0 To dtCostTotal.Rows.Count - 1
                                ColCost = Nothing
                                ColCost = Row.CreateCell(c + 2)
                                ' Each month value comes from query column c + 2, which matches
                                ' header column c + 2 built from the same dtCostTotal row.
                                ColCost.SetCellValue(G_objService.SB_MyVal(dtCostSum.Rows(iMBL3)(c + 2).ToString()))
                                ColCost.CellStyle = styleCel
                            Next
                        End If
                        ColCost = Nothing
                        ColCost = Row.CreateCell(dtCostTotal.Rows.Count + 2)
                        ' The overall sum is read from query index n + 2 and written to sheet
                        ' column n + 2.
                        ColCost.SetCellValue(G_objService.SB_MyVal(dtCostSum.Rows(iMBL3)(dtCostTotal.Rows.Count + 2).ToString()))
                        ColCost.CellStyle = styleCel
                        ' The grand-total row is written only while handling the last data row,
                        ' one row below it. When the per-center query returns no rows, no total
                        ' row is written. Column 1 of the total row stays empty.
                        If (iMBL3 = dtCostSum.Rows.Count - 1) Then
                            Row = MBLsheet.CreateRow(iMBL3 + 3)
                            Row.Height = 16 * 50
                            ColCost = Nothing
                            ColCost = Row.CreateCell(0)
                            ColCost.SetCellValue("合计：")
                            ColCost.CellStyle = style
                            If dtCostTotal.Rows.Count > 0 Then
                                For c As Integer = 0 To dtCostTotal.Rows.Count - 1
                                    ColCost = Nothing
                                    ColCost = Row.CreateCell(c + 2)
                                    ' Column totals come from the single row of the total query,
                                    ' at the same indices as the data rows.
                                    ColCost.SetCellValue(G_objService.SB_MyVal(dtCostSumTotal.Rows(0)(c + 2).ToString()))
                                    ColCost.CellStyle = styleCel
                                Next
                            End If
                            ColCost = Nothing
                            ColCost = Row.CreateCell(dtCostTotal.Rows.Count + 2)
                            ColCost.SetCellValue(G_objService.SB_MyVal(dtCostSumTotal.Rows(0)(dtCostTotal.Rows.Count + 2).ToString()))
                            ColCost.CellStyle = styleCel
                        End If

                    Next
                Catch ex As Exception
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    ' The message is logged and the exception rethrown, which stops the remaining
                    ' currencies and leaves Page_Load.
                    Throw ex
                End Try
                MBLsheet = Nothing
            Next
        End If
    End Sub
    ''' <summary>
    ''' Adds one flat sheet listing each filtered payable account line with its bill, parties,
    ''' departments, dates, amounts and remark. Row 0 holds a title and row 1 holds 25 headers in
    ''' columns 0 to 24. Each query row becomes one sheet row from row 2 on, with query column k
    ''' written to sheet column k.
    ''' </summary>
    Public Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim msSheet As NPOI.SS.UserModel.ISheet
        msSheet = oWork.CreateSheet("费用详情表")
        Dim Row As NPOI.SS.UserModel.IRow
        Row = msSheet.CreateRow(0)
        Dim HighColCel9 As NPOI.SS.UserModel.ICell
        Dim styleHigh9 As NPOI.SS.UserModel.ICellStyle
        styleHigh9 = oWork.CreateCellStyle()
        Dim FontHigh9 As NPOI.SS.UserModel.IFont
        FontHigh9 = oWork.CreateFont()
        ' The title cell gets dotted borders on all four sides. Its style sets no font or
        ' horizontal alignment, so those come from the workbook defaults.
        styleHigh9.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        styleHigh9.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        styleHigh9.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        styleHigh9.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        styleHigh9.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        ' The title merge covers only columns 0 to 6 of row 0.
        msSheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, 6))
        HighColCel9 = Row.CreateCell(0)
        HighColCel9.SetCellValue("费用数据明细表")
        HighColCel9.CellStyle = styleHigh9

        ' Columns 0 to 23 get width 4500, about 17.6 characters; column 24 keeps the default
        ' width.
        msSheet.SetColumnWidth(0, 4500)
        msSheet.SetColumnWidth(1, 4500)
        msSheet.SetColumnWidth(2, 4500)
        msSheet.SetColumnWidth(3, 4500)
        msSheet.SetColumnWidth(4, 4500)
        msSheet.SetColumnWidth(5, 4500)
        msSheet.SetColumnWidth(6, 4500)
        msSheet.SetColumnWidth(7, 4500)
        msSheet.SetColumnWidth(8, 4500)
        msSheet.SetColumnWidth(9, 4500)

        msSheet.SetColumnWidth(10, 4500)
        msSheet.SetColumnWidth(11, 4500)
        msSheet.SetColumnWidth(12, 4500)
        msSheet.SetColumnWidth(13, 4500)
        msSheet.SetColumnWidth(14, 4500)
        msSheet.SetColumnWidth(15, 4500)
        msSheet.SetColumnWidth(16, 4500)
        msSheet.SetColumnWidth(17, 4500)
        msSheet.SetColumnWidth(18, 4500)
        msSheet.SetColumnWidth(19, 4500)

        msSheet.SetColumnWidth(20, 4500)
        msSheet.SetColumnWidth(21, 4500)
        msSheet.SetColumnWidth(22, 4500)
        msSheet.SetColumnWidth(23, 4500)
        '定义表头样式
        Dim styleSvcHbill As NPOI.SS.UserModel.ICellStyle
        styleSvcHbill = oWork.CreateCellStyle()
        Dim fontSvcHbill As NPOI.SS.UserModel.IFont
        fontSvcHbill = oWork.CreateFont()
        styleSvcHbill.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleSvcHbill.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleSvcHbill.WrapText = True
        styleSvcHbill.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        styleSvcHbill.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        styleSvcHbill.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        styleSvcHbill.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        fontSvcHbill.Boldweight = 2 ^ 15 - 1
        fontSvcHbill.FontHeight = 200
        fontSvcHbill.FontName = "Arial"
        styleSvcHbill.SetFont(fontSvcHbill)
        ' 设置表头
        Row = Nothing
        Row = msSheet.CreateRow(1)
        Row.Height = 20 * 60
        Dim ColSvcHbill As NPOI.SS.UserModel.ICell
        '设置第一行表头
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(0)
        ' Header cells 0 to 24 must stay in the same order as the select list of sqlstrRCCD,
        ' because data cells are written by matching index.
        ColSvcHbill.SetCellValue("工作号")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(1)
        ColSvcHbill.SetCellValue("业务时间")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(2)
        ColSvcHbill.SetCellValue("月份")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(3)
        ColSvcHbill.SetCellValue("结算单位")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(4)
        ColSvcHbill.SetCellValue("币种")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(5)
        ColSvcHbill.SetCellValue("已核销金额")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(6)
        ColSvcHbill.SetCellValue("未核销金额")
        ColSvcHbill.CellStyle = styleSvcHbill

        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(7)
        ColSvcHbill.SetCellValue("接单分公司")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(8)
        ColSvcHbill.SetCellValue("操作分公司")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(9)
        ColSvcHbill.SetCellValue("利润中心")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(10)
        ColSvcHbill.SetCellValue("业务部门")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(11)
        ColSvcHbill.SetCellValue("操作部门")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(12)
        ColSvcHbill.SetCellValue("税务发票号")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(13)
        ColSvcHbill.SetCellValue("对账日期")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(14)
        ColSvcHbill.SetCellValue("开票日期")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(15)
        ColSvcHbill.SetCellValue("核销日期")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(16)
        ColSvcHbill.SetCellValue("核销单编号")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(17)
        ColSvcHbill.SetCellValue("费用名称")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(18)
        ColSvcHbill.SetCellValue("应收")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(19)
        ColSvcHbill.SetCellValue("应付")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(20)
        ColSvcHbill.SetCellValue("本位币应收")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(21)
        ColSvcHbill.SetCellValue("本位币应付")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(22)
        ColSvcHbill.SetCellValue("锁费日期")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(23)
        ColSvcHbill.SetCellValue("备注")
        ColSvcHbill.CellStyle = styleSvcHbill
        ColSvcHbill = Nothing
        ColSvcHbill = Row.CreateCell(24)
        ColSvcHbill.SetCellValue("账单类型")
        ColSvcHbill.CellStyle = styleSvcHbill

        Dim stylec As NPOI.SS.UserModel.ICellStyle
        Dim fontc As NPOI.SS.UserModel.IFont
        stylec = oWork.CreateCellStyle()
        fontc = oWork.CreateFont()
        stylec.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        stylec.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        stylec.WrapText = True
        fontc.Boldweight = 2 ^ 15 - 1
        fontc.FontHeight = 200
        fontc.FontName = "Arial"
        stylec.SetFont(fontc)

        Dim dtRCCD As DataTable
        Dim RCCDCel As NPOI.SS.UserModel.ICellStyle
        ' The select list follows sheet order: 0 MasterCode, 1 business date, 2 month, 3 object
        ' name, 4 currency, 5 OverFeeAmount, 6 remaining amount, 7 to 11 department, profit-center
        ' and section names, 12 InvoiceCode, 13 to 15 formatted dates, 16 the Fun_FMSFinvoercode
        ' result, 17 fee-type name, 18 to 21 amounts, 22 lock-fee date, 23 order-fee note, 24
        ' account type.
        Dim sqlstrRCCD As String = "select MasterCode,"
        ' The business date is ETDDate when ImExType is 0, otherwise MakingDate when airseatype is
        ' 3, otherwise ETADate. Style 23 formats it as yyyy-mm-dd, and a date not after 1900-01-01
        ' becomes an empty string.
        sqlstrRCCD = sqlstrRCCD & "(case when (case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end)>'1900-01-01 00:00:00.000' then Convert(varchar(100),(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),23) else '' end),"
        ' Uses the same date choice. Style 21 starts with yyyy-mm, so left(..., 7) keeps the year
        ' and month; a March date becomes the year, a dash and 03.
        sqlstrRCCD = sqlstrRCCD & "(case when (case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end)>'1900-01-01 00:00:00.000' then  left(convert(varchar,(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),21),7) else '' end),"
        sqlstrRCCD = sqlstrRCCD & "obj.ObjectNameC, SvcAccount.CurrencyType, (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC, cosse.ProfitCenterNameC, MTSection.SectionNameC, ses.SectionNameC, SvcAccount.InvoiceCode,"
        ' Each of these dates is formatted with style 120 (yyyy-mm-dd hh:mi:ss) when it is after
        ' 1900-01-01 and becomes an empty string otherwise, so unset dates show as blank cells.
        sqlstrRCCD = sqlstrRCCD & "( case  when SvcAccount.FinOverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.FinOverDate,120) else '' end) as 'finoverdate' , "
        sqlstrRCCD = sqlstrRCCD & "( case  when SvcAccount.PrintDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.PrintDate,120) else '' end) as 'PrintDate' ,"
        sqlstrRCCD = sqlstrRCCD & "( case  when SvcAccount.OverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.OverDate,120) else '' end) as 'OverDate',"
        sqlstrRCCD = sqlstrRCCD & " dbo.Fun_FMSFinvoercode(SvcAccount.AccountID), MTFeeType.FeeTypeNameC, "
        ' The four amounts split by CreditDebitType: columns 18 and 20 take type 1, and columns 19
        ' and 21 take type 0. Columns 20 and 21 multiply by ExchangeRate when it is positive and
        ' by 0 otherwise. The WHERE clause keeps only CreditDebitType 0, so columns 18 and 20 are
        ' always 0 here.
        sqlstrRCCD = sqlstrRCCD & "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),"
        sqlstrRCCD = sqlstrRCCD & "( case  when svcaccount.lockfeedate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),svcaccount.lockfeedate,120) else '' end) as 'lockfeedates',"
        ' SvcOrderCustomer and SvcAccount are inner joins here, so bills without an order customer
        ' or an account drop out. The lookup tables are left joins and may yield null names, which
        ' ToString writes as empty text. SvcOrderFee is left-joined per account, so an account
        ' with more than one matching order-fee row appears once per row.
        sqlstrRCCD = sqlstrRCCD & " SvcOrderFee.OrderFeeNote,svcaccount.accounttype from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        sqlstrRCCD = sqlstrRCCD & "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTProfitCenter cosse on  cosse.ProfitCenterNo=svcaccount.Costcenter"
        ' Besides the shared filters, this sheet also drops bills with DeleteFlag 1 and bills
        ' whose HBillID is not above 0. AccountType is fixed to 0, so column 24 always goes
        ' through GetAcc(0).
        sqlstrRCCD = sqlstrRCCD & " where  SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 and svcaccount.lockfeedate>='2000-01-01' "
        sqlstrRCCD = sqlstrRCCD & "  and SvcAccount.OverFlag<>1   and SvcAccount.CreditDebitType=0    and  svcaccount.feetypeno<>'281' "
        sqlstrRCCD = sqlstrRCCD & " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0   and SvcHBill.MakingDate>'1900-01-01' "
        sqlstrRCCD = sqlstrRCCD & strAttSQL

        dtRCCD = G_objService.DB_ExecSelectSQLTable(sqlstrRCCD, False)
        RCCDCel = oWork.CreateCellStyle()
        RCCDCel.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Try
            ' Writes one sheet row per result row; this sheet has no total row.
            For iNun As Integer = 0 To dtRCCD.Rows.Count - 1
                Row = msSheet.CreateRow(iNun + 2)
                Row.Height = 16 * 50
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(0)
                ' Values are written as text through ToString, amounts included, so these cells
                ' hold strings rather than numbers.
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(0).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(1)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(1).ToString())
                ColSvcHbill.CellStyle = stylec

                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(2)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(2).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(3)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(3).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(4)
                ' VB converts the currency string implicitly to Integer for GetCurr. A value that
                ' isn't numeric throws a cast exception, which is logged and rethrown below.
                ColSvcHbill.SetCellValue(GetCurr(dtRCCD.Rows(iNun)(4).ToString))
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(5)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(5).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(6)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(6).ToString())
                ColSvcHbill.CellStyle = stylec

                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(7)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(7).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(8)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(8).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(9)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(9).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(10)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(10).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(11)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(11).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(12)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(12).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(13)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(13).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(14)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(14).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(15)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(15).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(16)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(16).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(17)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(17).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(18)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(18).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(19)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(19).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(20)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(20).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(21)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(21).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(22)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(22).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(23)
                ColSvcHbill.SetCellValue(dtRCCD.Rows(iNun)(23).ToString())
                ColSvcHbill.CellStyle = stylec
                ColSvcHbill = Nothing
                ColSvcHbill = Row.CreateCell(24)
                ' The account type goes through GetAcc, converted implicitly to Integer in the
                ' same way as the currency.
                ColSvcHbill.SetCellValue(GetAcc(dtRCCD.Rows(iNun)(24).ToString))
                ColSvcHbill.CellStyle = stylec
            Next
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            ' The error is logged and rethrown, so a failure here also keeps ImPortCurExl from
            ' running.
            Throw ex
        End Try
        msSheet = Nothing
    End Sub
    ''' <summary>
    ''' Adds one pivot sheet in base currency. It uses the same lock-fee month columns as the
    ''' currency sheets, but across all currencies together, with each unsettled amount multiplied
    ''' by EXCHANGERATE. There is no currency column, so the layout shifts left by one: column 0 is
    ''' the profit center, 1 to n the months and n+1 the total. Rows follow the same pattern of
    ''' title, headers, one row per profit center, then a total row.
    ''' </summary>
    Public Sub ImPortCurExl(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim msSheet As NPOI.SS.UserModel.ISheet
        msSheet = oWork.CreateSheet("本位币")
        Dim Row As NPOI.SS.UserModel.IRow
        Row = msSheet.CreateRow(0)
        Row.Height = 16 * 60
        Dim styleHigh9 As NPOI.SS.UserModel.ICellStyle
        styleHigh9 = oWork.CreateCellStyle()
        styleHigh9.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleHigh9.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleHigh9.WrapText = True
        Dim FontHigh9 As NPOI.SS.UserModel.IFont
        FontHigh9 = oWork.CreateFont()
        FontHigh9.Boldweight = 2 ^ 15 - 1
        FontHigh9.FontHeight = 270
        FontHigh9.FontName = "Arial Black"
        styleHigh9.SetFont(FontHigh9)
        Dim strSQL As String
        ' Reads the distinct lock-fee year/month pairs across all currencies, ordered by year and
        ' then month. This order drives both the header cells and the generated SUM expressions.
        strSQL = "select distinct YEAR(SvcAccount.LockFeeDate),Month(SvcAccount.LockFeeDate)"
        strSQL = strSQL & "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
        strSQL = strSQL & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where svcaccount.lockfeedate>='2000-01-01' "
        strSQL = strSQL & " and SvcAccount.OverFlag<>1   and SvcAccount.CreditDebitType=0    and  svcaccount.feetypeno<>'281' "
        strSQL = strSQL & " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0   and SvcHBill.MakingDate>'1900-01-01' "
        strSQL = strSQL & strAttSQL
        strSQL = strSQL & " order by YEAR(SvcAccount.LockFeeDate),Month(SvcAccount.LockFeeDate)"
        Dim dtMBLTCC As DataTable
        dtMBLTCC = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If dtMBLTCC.Rows.Count > 0 Then
            ' Sets width 4500 on columns 0 through n+2, one more than the last used column n+1.
            For c As Integer = 0 To dtMBLTCC.Rows.Count + 2
                msSheet.SetColumnWidth(c, 4500)
            Next
        End If
        Dim dtCostDetail As DataTable
        dtCostDetail = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MBLCloseDate),MAX(SvcHBill.MBLCloseDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=1 and SvcAccount.CreditDebitType=0   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0 and (MTObject.ObjTypeIdx  & Power(2,13))=0  and SvcHBill.MakingDate>'1900-01-01' " + strAttSQL, False)
        ' The title merge also reaches column n+2, one past the total column n+1.
        msSheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, dtMBLTCC.Rows.Count + 2))
        Dim HighColCel10 As NPOI.SS.UserModel.ICell
        HighColCel10 = Row.CreateCell(0)
        HighColCel10.SetCellValue("本位币")
        HighColCel10.CellStyle = styleHigh9

        ' Freezes two columns and two rows as on the currency sheets, although only column 0 is a
        ' label here.
        msSheet.CreateFreezePane(2, 2, 2, 2)
        '定义表头样式
        Dim styleTCC As NPOI.SS.UserModel.ICellStyle
        styleTCC = oWork.CreateCellStyle()
        Dim fontTCC As NPOI.SS.UserModel.IFont
        fontTCC = oWork.CreateFont()
        styleTCC.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleTCC.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleTCC.WrapText = True
        styleTCC.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        styleTCC.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        styleTCC.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        styleTCC.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        fontTCC.Boldweight = 2 ^ 15 - 1
        fontTCC.FontHeight = 200
        fontTCC.FontName = "Arial"
        styleTCC.SetFont(fontTCC)
        Dim ColTCC As NPOI.SS.UserModel.ICell
        ' 设置表头
        Row = Nothing
        Row = msSheet.CreateRow(1)
        Row.Height = 20 * 60
        '设置第一行表头
        ColTCC = Nothing
        ColTCC = Row.CreateCell(0)
        ColTCC.SetCellValue("利润中心")
        ColTCC.CellStyle = styleTCC

        '拼年月的case语句
        Dim columnsnum As String = ""
        If dtMBLTCC.Rows.Count > 0 Then
            For c As Integer = 0 To dtMBLTCC.Rows.Count - 1
                Dim datestr As String = ""
                ' Uses the same label rule as the currency sheets, so a month below 10 gets a
                ' leading zero.
                If G_objService.SB_MyVal(dtMBLTCC.Rows(c)(1)) < 10 Then
                    datestr = G_objService.SB_MyVal(dtMBLTCC.Rows(c)(0).ToString) & "0" & G_objService.SB_MyVal(dtMBLTCC.Rows(c)(1).ToString)
                Else
                    datestr = G_objService.SB_MyVal(dtMBLTCC.Rows(c)(0).ToString) & "" & G_objService.SB_MyVal(dtMBLTCC.Rows(c)(1).ToString)
                End If

                ' Each month sum multiplies the unsettled amount by EXCHANGERATE before adding,
                ' which lets different currencies be summed together. For example, amounts of 100
                ' at rate 7 and 50 at rate 1 in one month give 750.
                columnsnum = columnsnum & "sum(case when YEAR(SvcAccount.LockFeeDate)=" & G_objService.SB_MyVal(dtMBLTCC.Rows(c)(0).ToString) & " and " &
                                                            "Month(SvcAccount.LockFeeDate)=" & G_objService.SB_MyVal(dtMBLTCC.Rows(c)(1).ToString) & " then (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE else 0 end),"
                ColTCC = Nothing
                ' Month headers start at column 1 here because there is no currency column.
                ColTCC = Row.CreateCell(c + 1)
                ColTCC.SetCellValue(datestr)
                ColTCC.CellStyle = styleTCC
            Next
        End If
        ColTCC = Nothing
        ' The total header goes at n + 1; with no months it is column 1.
        ColTCC = Row.CreateCell(dtMBLTCC.Rows.Count + 1)
        ColTCC.SetCellValue("合计")
        ColTCC.CellStyle = styleTCC
        Dim dgSsql As String
        ' The result has the profit-center name in column 0, monthly sums in 1 to n and the
        ' converted overall sum in n+1. It is grouped by profit-center name only, so all
        ' currencies of one center merge into one row.
        dgSsql = "select MTProfitCenter.ProfitCenterNameC," + columnsnum
        dgSsql = dgSsql & " SUM((SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE)  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
        dgSsql = dgSsql & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where svcaccount.lockfeedate>='2000-01-01' "
        dgSsql = dgSsql & " and SvcAccount.OverFlag<>1   and SvcAccount.CreditDebitType=0    and  svcaccount.feetypeno<>'281' "
        dgSsql = dgSsql & " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0   and SvcHBill.MakingDate>'1900-01-01' "
        dgSsql = dgSsql & strAttSQL
        dgSsql = dgSsql & "  group by ProfitCenterNameC"

        '定义表头样式
        Dim styletcc7 As NPOI.SS.UserModel.ICellStyle
        Dim fonttcc7 As NPOI.SS.UserModel.IFont
        styletcc7 = oWork.CreateCellStyle()
        fonttcc7 = oWork.CreateFont()
        styletcc7.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styletcc7.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styletcc7.WrapText = True
        fonttcc7.Boldweight = 2 ^ 15 - 1
        fonttcc7.FontHeight = 200
        fonttcc7.FontName = "Arial"
        styletcc7.SetFont(fonttcc7)

        '初始化列表数据的格式
        Dim styletcc8 As NPOI.SS.UserModel.ICellStyle
        styletcc8 = oWork.CreateCellStyle()
        styletcc8.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Try
            Dim dttc7 As DataTable
            dttc7 = G_objService.DB_ExecSelectSQLTable(dgSsql, False)
            Dim iMBL8 As Integer = 0
            '获取列合计
            Dim strsqlsum As String = "select ''," + columnsnum
            strsqlsum = strsqlsum & "SUM((SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
            strsqlsum = strsqlsum & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo  where svcaccount.lockfeedate>='2000-01-01' "
            strsqlsum = strsqlsum & " and SvcAccount.OverFlag<>1   and SvcAccount.CreditDebitType=0    and  svcaccount.feetypeno<>'281' "
            strsqlsum = strsqlsum & " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0   and SvcHBill.MakingDate>'1900-01-01' "
            strsqlsum = strsqlsum & strAttSQL
            Dim dttotal As DataTable = G_objService.DB_ExecSelectSQLTable(strsqlsum, False)
            Dim iHBL8 As Integer = 0
            For iMBL7 As Integer = 0 To dttc7.Rows.Count - 1
                ' Data rows start at row 2, under the header.
                Row = msSheet.CreateRow(iMBL7 + 2)
                Row.Height = 16 * 50
                ColTCC = Nothing
                ColTCC = Row.CreateCell(0)
                ColTCC.SetCellValue(dttc7.Rows(iMBL7)(0).ToString())
                ColTCC.CellStyle = styletcc7
                If dtMBLTCC.Rows.Count > 0 Then
                    For c As Integer = 0 To dtMBLTCC.Rows.Count - 1
                        ColTCC = Nothing
                        ColTCC = Row.CreateCell(c + 1)
                        ' The month value for sheet column c + 1 comes from query column c + 1,
                        ' which matches the header position.
                        ColTCC.SetCellValue(G_objService.SB_MyVal(dttc7.Rows(iMBL7)(c + 1).ToString()))
                        ColTCC.CellStyle = styletcc8
                    Next
                End If
                ColTCC = Nothing
                ColTCC = Row.CreateCell(dtMBLTCC.Rows.Count + 1)
                ColTCC.SetCellValue(G_objService.SB_MyVal(dttc7.Rows(iMBL7)(dtMBLTCC.Rows.Count + 1).ToString()))
                ColTCC.CellStyle = styletcc8
                ' The total row is written only after the last data row, one row below it. When no
                ' profit-center row exists, no total row is written.
                If (iMBL7 = dttc7.Rows.Count - 1) Then
                    Row = msSheet.CreateRow(iMBL7 + 3)
                    Row.Height = 16 * 50
                    ColTCC = Nothing
                    ColTCC = Row.CreateCell(0)
                    ColTCC.SetCellValue("合计：")
                    ColTCC.CellStyle = styletcc7
                    If dtMBLTCC.Rows.Count > 0 Then
                        For c As Integer = 0 To dtMBLTCC.Rows.Count - 1
                            ColTCC = Nothing
                            ColTCC = Row.CreateCell(c + 1)
                            ColTCC.SetCellValue(G_objService.SB_MyVal(dttotal.Rows(0)(c + 1).ToString()))
                            ColTCC.CellStyle = styletcc8
                        Next
                    End If
                    ColTCC = Nothing
                    ColTCC = Row.CreateCell(dtMBLTCC.Rows.Count + 1)
                    ColTCC.SetCellValue(G_objService.SB_MyVal(dttotal.Rows(0)(dtMBLTCC.Rows.Count + 1).ToString()))
                    ColTCC.CellStyle = styletcc8
                End If
            Next
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            ' The error is logged and rethrown to Page_Load, as in the other builders.
            Throw ex
        End Try
        msSheet = Nothing
    End Sub
    ''' <summary>
    ''' Maps a numeric currency code to a three-letter currency name: 0 gives RMB, 1 gives USD, and
    ''' so on up to 15, which gives NOK. Any other value returns an empty string. It supplies both
    ''' the sheet names and the currency cells.
    ''' </summary>
    Public Function GetCurr(ByVal lnum As Integer) As String
        Dim strReturn As String = ""
        Select Case lnum
            Case 0
                strReturn = "RMB"
            Case 1
                strReturn = "USD"
            Case 2
                strReturn = "HKD"
            Case 3
                strReturn = "EUR"
            Case 4
                strReturn = "JPY"
            Case 5
                strReturn = "GBP"
            Case 6
                strReturn = "AUD"
            Case 7
                strReturn = "SGD"
            Case 8
                strReturn = "TWD"
            Case 9
                strReturn = "CHF"
            Case 10
                strReturn = "SEK"
            Case 11
                strReturn = "DKK"
            Case 12
                strReturn = "CAD"
            Case 13
                strReturn = "ZAR"
            Case 14
                strReturn = "NZD"
            Case 15
                strReturn = "NOK"
            Case Else

        End Select
        Return strReturn
    End Function
    ''' <summary>
    ''' Maps an account-type code from 0 to 4 to its label, and returns an empty string for any
    ''' other value. The label for 0 begins with a space, which is written into the cell as is.
    ''' </summary>
    Public Function GetAcc(ByVal lnum As Integer) As String
        Dim strReturn As String = ""

        Select Case lnum
            Case 0
                strReturn = " 国内发票"
            Case 1
                strReturn = "国内专票"
            Case 2
                strReturn = "海外账单"
            Case 3
                strReturn = "预收付款"
            Case 4
                strReturn = "代收代付"
            Case Else
        End Select

        Return strReturn
    End Function
End Class
