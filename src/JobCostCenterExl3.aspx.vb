Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

''' <summary>
''' Builds a multi-sheet .xls workbook from account queries and streams it to the browser as a
''' download. Page_Load runs three sheet builders in a fixed order: the per-currency sheets first,
''' then the detail sheet, then the converted-amount sheet. All three share one workbook instance
''' and the same extra filter text. GetCurr and GetAcc turn stored integer codes into display
''' labels.
''' </summary>
Public Class JobCostCenterExl3
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Both fields are set once in Page_Load from request parameters, after SB_CheckAttSQL has
    ''' processed them. They are read only to build the combined filter passed to every builder.
    ''' </summary>
    Public lSql As String, lTSQL As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        Dim strSQL As String
        Dim workBook As New HSSFWorkbook 'excel工作簿
        ' MatchSQL is URL-decoded before the check. StrSQL is passed through as received.
        lSql = G_objService.SB_CheckAttSQL(System.Web.HttpUtility.UrlDecode(Request("MatchSQL")))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))

        ' The combined text is appended directly after each query's own WHERE conditions, and
        ' before any GROUP BY or ORDER BY. It must therefore be a valid continuation of a WHERE
        ' clause, such as one starting with " and". An empty string leaves every query unfiltered
        ' beyond its fixed conditions.
        strSQL = lSql & lTSQL
        ' The call order sets the sheet order in the file. None of these three calls is inside the
        ' Try below, so an exception rethrown by a builder leaves Page_Load before any workbook
        ' bytes are written.
        Call ImPortExcel(strSQL, workBook)
        Call ImPortACCExl(strSQL, workBook)
        Call ImPortCurExl(strSQL, workBook)
        Dim fileName As String = "预收款.xls"
        If workBook Is Nothing Then
            Exit Sub
        End If
        Try
            ' Clear discards buffered output, such as the script written at the start, so the
            ' response body holds only the workbook bytes.
            Response.Clear()
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The file name is URL-encoded as UTF-8 so its non-ASCII characters survive in the
            ' Content-Disposition header.
            Response.AddHeader("Content-Disposition", "attachment;filename=" + System.Web.HttpUtility.UrlEncode(fileName, System.Text.Encoding.UTF8))
            ' Serialises the whole HSSF workbook in legacy .xls format directly into the response
            ' stream.
            workBook.Write(Response.OutputStream)
            Response.Flush()
            Response.SuppressContent = True
        Catch ex As System.Exception
            ' A write failure is only logged under the tag "ex" and is not rethrown, so the page
            ' still finishes normally.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        workBook = Nothing

        Response.Write("<script>parent.G_DialogClose();</script>")
    End Sub
    ''' <summary>
    ''' Builds one sheet per distinct currency. Each sheet has a title row, a header row of
    ''' year-month columns, one row per profit center, and a closing totals row. Every query here
    ''' repeats the same fixed account conditions plus strAttSQL, so that the header columns, the
    ''' detail sums and the totals describe the same set of accounts.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim strSQL As String
        strSQL = " select distinct SvcAccount.CurrencyType from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo "
        strSQL = strSQL & "  where svcaccount.lockfeedate<'2000-01-01' "
        strSQL = strSQL & " and SvcAccount.CreditDebitType=1 and SvcAccount.OverFlag<>0 and SvcHBill.MakingDate>='2018-10-01'"
        strSQL = strSQL & "     and SvcAccount.InnerFeeType=0 and SvcAccount.AccountType=0  "
        strSQL = strSQL & strAttSQL
        ' Each row of dtCur yields one sheet. If no rows come back, this method adds no sheets at
        ' all.
        Dim dtCur As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)

        If dtCur.Rows.Count > 0 Then
            For mind As Integer = 0 To dtCur.Rows.Count - 1
                ' The raw currency code is mapped through GetCurr to a label, which becomes the
                ' sheet name.
                Dim oSheet As ISheet = oWork.CreateSheet(GetCurr(G_objService.SB_MyVal(dtCur.Rows(mind).Item(0).ToString)))
                Dim oRow As NPOI.SS.UserModel.IRow = oSheet.CreateRow(0)
                ' Row height is in twentieths of a point, so 20 * 48 gives a 48-point title row.
                oRow.Height = 20 * 48
                Dim osty As ICellStyle = oWork.CreateCellStyle
                osty.Alignment = HorizontalAlignment.CENTER '水平居中
                osty.VerticalAlignment = VerticalAlignment.CENTER '垂直居中
                osty.WrapText = True '自动换行
                Dim oFont As IFont = oWork.CreateFont '创建字体
                oFont.Boldweight = Short.MaxValue
                ' FontHeight is also in twentieths of a point, so 270 gives 13.5-point text.
                oFont.FontHeight = 270 '高度
                oFont.FontName = "Arial Black"
                osty.SetFont(oFont)
                Dim strTSQL1 As String
                ' These are the distinct (year, month) pairs of OverDate for this currency, sorted
                ' ascending. This order fixes both the left-to-right header columns and the order
                ' of the SUM expressions built below, which keeps labels and values aligned.
                strTSQL1 = "select distinct YEAR(SvcAccount.OverDate),Month(SvcAccount.OverDate)"
                strTSQL1 = strTSQL1 & "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
                strTSQL1 = strTSQL1 & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo"
                strTSQL1 = strTSQL1 & "  where svcaccount.lockfeedate<'2000-01-01' "
                strTSQL1 = strTSQL1 & "  and SvcAccount.OverFlag<>0   and SvcAccount.CreditDebitType=1    and SvcAccount.InnerFeeType=0 and SvcAccount.AccountType=0    and SvcHBill.MakingDate>'2018-10-01' and SvcAccount.CurrencyType='" & dtCur.Rows(mind).Item(0).ToString & "'" & strAttSQL
                strTSQL1 = strTSQL1 & " order by YEAR(SvcAccount.OverDate),Month(SvcAccount.OverDate)"

                Dim dtYM As DataTable = G_objService.DB_ExecSelectSQLTable(strTSQL1, False)
                If dtYM.Rows.Count > 0 Then
                    ' The layout uses N + 3 columns for N months: profit center, currency, N month
                    ' columns and a total. Indices 0..N+2 cover exactly those. A width of 4500
                    ' units at 1/256 of a character is about 17.6 characters.
                    For i As Integer = 0 To dtYM.Rows.Count + 2
                        oSheet.SetColumnWidth(i, 20 * 225)
                    Next
                End If
                Dim dtExRate As DataTable = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MBLCloseDate),MAX(SvcHBill.MBLCloseDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=0 and SvcAccount.CreditDebitType=1    and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0 and (MTObject.ObjTypeIdx  & Power(2,13))=0  and SvcHBill.MakingDate>'1900-01-01' and svcaccount.CurrencyType='" & dtCur.Rows(mind).Item(0).ToString & "'" & strAttSQL, False)

                ' The title is merged across every used column. For example, with N = 3 the merge
                ' spans columns 0..5. With no months it spans 0..2.
                oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, dtYM.Rows.Count + 2))
                Dim m_Cell0 As ICell = oRow.CreateCell(0) 'excel 第一列第一行
                m_Cell0.SetCellValue("预收款")
                m_Cell0.CellStyle = osty
                ' Freezes the top two rows (title and header) and the left two columns (profit
                ' center and currency) while scrolling.
                oSheet.CreateFreezePane(2, 2, 2, 2)

                ' The header style has medium borders on all four sides and bold 10-point text.
                ' The body style below omits the borders.
                Dim oFromty As ICellStyle = oWork.CreateCellStyle
                Dim oFrom_Font As IFont = oWork.CreateFont '创建字体
                '设置字体样式
                oFromty.Alignment = HorizontalAlignment.CENTER '水平居中
                oFromty.VerticalAlignment = VerticalAlignment.CENTER '垂直居中
                oFromty.WrapText = True '自动换行
                oFromty.BorderBottom = BorderStyle.Medium
                oFromty.BorderLeft = BorderStyle.Medium
                oFromty.BorderTop = BorderStyle.Medium
                oFromty.BorderRight = BorderStyle.Medium
                oFrom_Font.Boldweight = Short.MaxValue
                oFrom_Font.FontHeight = 20 * 10 '高度
                oFrom_Font.FontName = "Arial"
                oFromty.SetFont(oFrom_Font)

                oRow = Nothing
                ' Row 1 holds the headers. Data starts at row 2.
                oRow = oSheet.CreateRow(1)
                oRow.Height = 20 * 60
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(0)
                m_Cell0.SetCellValue("利润中心")
                m_Cell0.CellStyle = oFromty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(1)
                m_Cell0.SetCellValue("币种")
                m_Cell0.CellStyle = oFromty
                Dim strTSQL As String = ""
                ' This loop builds, in lockstep, one header label and one SUM(CASE ...) expression
                ' per year-month. Each expression ends with a comma so that the overall SUM can
                ' follow it directly in the select list.
                If dtYM.Rows.Count > 0 Then
                    For i As Integer = 0 To dtYM.Rows.Count - 1
                        Dim strCols As String = ""
                        ' Months below 10 get a leading zero so every label has six digits. For
                        ' example, (2019, 3) becomes "201903" and (2019, 11) becomes "201911".
                        If G_objService.SB_MyVal(dtYM.Rows(i).Item(1)) < 10 Then
                            strCols = G_objService.SB_MyVal(dtYM.Rows(i).Item(0).ToString) & "0" & G_objService.SB_MyVal(dtYM.Rows(i).Item(1).ToString)
                        Else
                            strCols = G_objService.SB_MyVal(dtYM.Rows(i).Item(0).ToString) & "" & G_objService.SB_MyVal(dtYM.Rows(i).Item(1).ToString)
                        End If
                        ' For each account, the expression adds OverFeeAmount only when its
                        ' OverDate falls in that exact year and month; otherwise it adds 0. An
                        ' amount therefore lands in at most one month column.
                        strTSQL = strTSQL & "sum(case when YEAR(SvcAccount.OverDate)=" & G_objService.SB_MyVal(dtYM.Rows(i).Item(0).ToString) & " and Month(SvcAccount.OverDate)=" & G_objService.SB_MyVal(dtYM.Rows(i).Item(1).ToString) & " then (SvcAccount.OverFeeAmount) else 0 end),"
                        m_Cell0 = Nothing
                        m_Cell0 = oRow.CreateCell(i + 2)
                        m_Cell0.SetCellValue(strCols)
                        m_Cell0.CellStyle = oFromty
                    Next
                End If
                m_Cell0 = Nothing
                ' The total column sits at index N + 2, immediately after the last month column.
                m_Cell0 = oRow.CreateCell(dtYM.Rows.Count + 2)
                m_Cell0.SetCellValue("合计")
                m_Cell0.CellStyle = oFromty

                ' The result columns are: 0 profit center name, 1 currency, 2..N+1 one per month,
                ' and N+2 the overall sum. Grouping by name and currency under a single-currency
                ' filter gives one row per profit center name.
                Dim strTSQL2 As String = "select MTProfitCenter.ProfitCenterNameC,SvcAccount.CurrencyType," & strTSQL
                strTSQL2 = strTSQL2 & "sum(SvcAccount.OverFeeAmount) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
                strTSQL2 = strTSQL2 & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo "
                strTSQL2 = strTSQL2 & " where SvcAccount.OverFlag<>0 and SvcHBill.MakingDate>='2018-10-01' "
                strTSQL2 = strTSQL2 & " and svcaccount.lockfeedate<'2000-01-01' "
                strTSQL2 = strTSQL2 & " and SvcAccount.CreditDebitType=1    and SvcAccount.InnerFeeType=0 and SvcAccount.AccountType=0   and svcaccount.CurrencyType='" & dtCur.Rows(mind).Item(0).ToString & "'"
                strTSQL2 = strTSQL2 & strAttSQL
                strTSQL2 = strTSQL2 & "  group by ProfitCenterNameC,SvcAccount.CurrencyType"

                ' Body text style: centred, wrapped, bold 10-point Arial, with no borders.
                Dim oLeftty As ICellStyle = oWork.CreateCellStyle
                Dim oLeft_Font As IFont = oWork.CreateFont '创建字体
                '设置字体样式
                oLeftty.Alignment = HorizontalAlignment.CENTER '水平居中
                oLeftty.VerticalAlignment = VerticalAlignment.CENTER '垂直居中
                oLeftty.WrapText = True '自动换行
                oLeft_Font.Boldweight = Short.MaxValue
                oLeft_Font.FontHeight = 20 * 10 '高度
                oLeft_Font.FontName = "Arial"
                oLeftty.SetFont(oLeft_Font)

                Dim oNumberty As ICellStyle = oWork.CreateCellStyle
                ' The built-in "0.00" format displays numeric cells with two decimals.
                oNumberty.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
                Try

                    Dim dtAcc As DataTable = G_objService.DB_ExecSelectSQLTable(strTSQL2, False)
                    Dim igg As Integer = 0
                    ' This uses the same month sums, but grouped only by currency, so the result
                    ' is one grand-total row. The empty first column shifts the values so their
                    ' indices match dtAcc's: months at 2..N+1 and the total at N+2.
                    Dim strSQL1 As String = "select '',SvcAccount.CurrencyType," & strTSQL
                    strSQL1 = strSQL1 & "SUM(SvcAccount.OverFeeAmount) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
                    strSQL1 = strSQL1 & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo"
                    strSQL1 = strSQL1 & " where SvcHBill.MakingDate>='2018-10-01' and SvcAccount.OverFlag<>0 "
                    strSQL1 = strSQL1 & "and svcaccount.lockfeedate<'2000-01-01' "
                    strSQL1 = strSQL1 & " and SvcAccount.CreditDebitType=1    and SvcAccount.InnerFeeType=0 and SvcAccount.AccountType=0   and svcaccount.CurrencyType='" & dtCur.Rows(mind).Item(0).ToString & "'"
                    strSQL1 = strSQL1 & strAttSQL
                    strSQL1 = strSQL1 & " group by SvcAccount.CurrencyType"
                    Dim dtSettleAcc1 As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL1, False)
                    Dim t1 As Integer = 0
                    For g As Integer = 0 To dtAcc.Rows.Count - 1
                        ' Detail row g goes to sheet row g + 2, below the title and header rows.
                        oRow = oSheet.CreateRow(g + 2)
                        oRow.Height = 20 * 40
                        ''明细数据
                        m_Cell0 = Nothing
                        m_Cell0 = oRow.CreateCell(0)
                        m_Cell0.SetCellValue(dtAcc.Rows(g).Item(0).ToString)
                        m_Cell0.CellStyle = oLeftty
                        m_Cell0 = Nothing
                        m_Cell0 = oRow.CreateCell(1)
                        m_Cell0.SetCellValue(GetCurr(G_objService.SB_MyVal(dtAcc.Rows(g).Item(1).ToString)))
                        m_Cell0.CellStyle = oLeftty
                        If dtYM.Rows.Count > 0 Then
                            For i As Integer = 0 To dtYM.Rows.Count - 1
                                m_Cell0 = Nothing
                                m_Cell0 = oRow.CreateCell(i + 2)
                                ' Result column i + 2 lines up with header cell i + 2, so each
                                ' value sits under its own year-month label.
                                m_Cell0.SetCellValue(G_objService.SB_MyVal(dtAcc.Rows(g).Item(i + 2).ToString))
                                m_Cell0.CellStyle = oNumberty
                            Next
                        End If

                        m_Cell0 = Nothing
                        m_Cell0 = oRow.CreateCell(dtYM.Rows.Count + 2)
                        ' The overall sum is read from index N + 2 of the result and written under
                        ' the header "合计".
                        m_Cell0.SetCellValue(G_objService.SB_MyVal(dtAcc.Rows(g).Item(dtYM.Rows.Count + 2).ToString))
                        m_Cell0.CellStyle = oNumberty
                        ' The totals row is written only while handling the last detail row, at
                        ' sheet row g + 3. If dtAcc is empty the loop never runs and no totals row
                        ' appears. Column 1 of the totals row stays blank.
                        If g = dtAcc.Rows.Count - 1 Then
                            oRow = oSheet.CreateRow(g + 3)
                            oRow.Height = 20 * 40
                            ''明细数据
                            m_Cell0 = Nothing
                            m_Cell0 = oRow.CreateCell(0)
                            m_Cell0.SetCellValue("合计：")
                            m_Cell0.CellStyle = oLeftty
                            If dtYM.Rows.Count > 0 Then
                                For i As Integer = 0 To dtYM.Rows.Count - 1
                                    m_Cell0 = Nothing
                                    m_Cell0 = oRow.CreateCell(i + 2)
                                    ' Totals come from row 0 of the single-row grand-total result,
                                    ' using the same index offsets as the detail rows.
                                    m_Cell0.SetCellValue(G_objService.SB_MyVal(dtSettleAcc1.Rows(0).Item(i + 2).ToString))
                                    m_Cell0.CellStyle = oNumberty
                                Next
                            End If

                            m_Cell0 = Nothing
                            m_Cell0 = oRow.CreateCell(dtYM.Rows.Count + 2)
                            m_Cell0.SetCellValue(G_objService.SB_MyVal(dtSettleAcc1.Rows(0).Item(dtYM.Rows.Count + 2).ToString))
                            m_Cell0.CellStyle = oNumberty
                        End If
                    Next
                Catch ex As System.Exception
                    ' Logs the message under "SvcImportExcel" and rethrows. The exception then
                    ' propagates out of Page_Load, and the download is not written.
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    Throw ex
                End Try
                oSheet = Nothing
            Next
        End If


    End Sub
    ''' <summary>
    ''' Builds one flat sheet listing every matching account line, with one row per result row and
    ''' 25 fixed columns. Every header index here must match the position of the same value in the
    ''' SELECT list below.
    ''' </summary>
    Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)


        Dim m_Cell0 As ICell
        Dim oSheet As ISheet = oWork.CreateSheet("费用详情表")
        Dim oRow As NPOI.SS.UserModel.IRow = oSheet.CreateRow(0)
        Dim oty As ICellStyle = oWork.CreateCellStyle
        Dim oFont As IFont = oWork.CreateFont '创建字体
        oty.BorderTop = BorderStyle.Dotted
        oty.BorderBottom = BorderStyle.Dotted
        oty.BorderLeft = BorderStyle.Dotted
        oty.BorderRight = BorderStyle.Dotted
        oty.VerticalAlignment = VerticalAlignment.CENTER
        ' The title cell is merged across columns 0..6 only.
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 6))
        m_Cell0 = oRow.CreateCell(0) 'excel 第一列第一行
        m_Cell0.SetCellValue("费用数据明细表")
        m_Cell0.CellStyle = oty

        ' Widths are set for columns 0..23. The header row below uses indices 0..24.
        oSheet.SetColumnWidth(0, 20 * 225)
        oSheet.SetColumnWidth(1, 20 * 225)
        oSheet.SetColumnWidth(2, 20 * 225)
        oSheet.SetColumnWidth(3, 20 * 225)
        oSheet.SetColumnWidth(4, 20 * 225)
        oSheet.SetColumnWidth(5, 20 * 225)
        oSheet.SetColumnWidth(6, 20 * 225)
        oSheet.SetColumnWidth(7, 20 * 225)
        oSheet.SetColumnWidth(8, 20 * 225)
        oSheet.SetColumnWidth(9, 20 * 225)
        oSheet.SetColumnWidth(10, 20 * 225)
        oSheet.SetColumnWidth(11, 20 * 225)
        oSheet.SetColumnWidth(12, 20 * 225)
        oSheet.SetColumnWidth(13, 20 * 225)
        oSheet.SetColumnWidth(14, 20 * 225)
        oSheet.SetColumnWidth(15, 20 * 225)
        oSheet.SetColumnWidth(16, 20 * 225)
        oSheet.SetColumnWidth(17, 20 * 225)
        oSheet.SetColumnWidth(18, 20 * 225)
        oSheet.SetColumnWidth(19, 20 * 225)
        oSheet.SetColumnWidth(20, 20 * 225)
        oSheet.SetColumnWidth(21, 20 * 225)
        oSheet.SetColumnWidth(22, 20 * 225)
        oSheet.SetColumnWidth(23, 20 * 225)

        Dim oFromty As ICellStyle = oWork.CreateCellStyle
        Dim oFrom_Font As IFont = oWork.CreateFont '创建字体
        '设置字体样式
        oFromty.Alignment = HorizontalAlignment.CENTER '水平居中
        oFromty.VerticalAlignment = VerticalAlignment.CENTER '垂直居中
        oFromty.WrapText = True '自动换行
        oFromty.BorderBottom = BorderStyle.Medium
        oFromty.BorderLeft = BorderStyle.Medium
        oFromty.BorderTop = BorderStyle.Medium
        oFromty.BorderRight = BorderStyle.Medium
        oFrom_Font.Boldweight = Short.MaxValue
        oFrom_Font.FontHeight = 20 * 10 '高度
        oFrom_Font.FontName = "Arial"
        oFromty.SetFont(oFrom_Font)

        oRow = Nothing
        ' Row 1 carries the 25 column labels. Data rows start at row 2.
        oRow = oSheet.CreateRow(1)
        oRow.Height = 20 * 60
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(0)
        m_Cell0.SetCellValue("工作号")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(1)
        m_Cell0.SetCellValue("业务时间")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(2)
        m_Cell0.SetCellValue("月份")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(3)
        m_Cell0.SetCellValue("结算单位")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(4)
        m_Cell0.SetCellValue("币种")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(5)
        m_Cell0.SetCellValue("已核销金额")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(6)
        m_Cell0.SetCellValue("未核销金额")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(7)
        m_Cell0.SetCellValue("接单分公司")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(8)
        m_Cell0.SetCellValue("操作分公司")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(9)
        m_Cell0.SetCellValue("利润中心")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(10)
        m_Cell0.SetCellValue("业务部门")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(11)
        m_Cell0.SetCellValue("操作部门")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(12)
        m_Cell0.SetCellValue("税务发票号")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(13)
        m_Cell0.SetCellValue("对账日期")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(14)
        m_Cell0.SetCellValue("开票日期")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(15)
        m_Cell0.SetCellValue("核销日期")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(16)
        m_Cell0.SetCellValue("核销单编号")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(17)
        m_Cell0.SetCellValue("费用名称")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(18)
        m_Cell0.SetCellValue("应收")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(19)
        m_Cell0.SetCellValue("应付")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(20)
        m_Cell0.SetCellValue("本位币应收")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(21)
        m_Cell0.SetCellValue("本位币应付")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(22)
        m_Cell0.SetCellValue("锁费日期")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(23)
        m_Cell0.SetCellValue("备注")
        m_Cell0.CellStyle = oFromty
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(24)
        m_Cell0.SetCellValue("账单类型")
        m_Cell0.CellStyle = oFromty

        Dim oLeftty As ICellStyle = oWork.CreateCellStyle
        Dim oLeft_Font As IFont = oWork.CreateFont '创建字体
        '设置字体样式
        oLeftty.Alignment = HorizontalAlignment.CENTER '水平居中
        oLeftty.VerticalAlignment = VerticalAlignment.CENTER '垂直居中
        oLeftty.WrapText = True '自动换行
        oLeft_Font.Boldweight = Short.MaxValue
        oLeft_Font.FontHeight = 20 * 10 '高度
        oLeft_Font.FontName = "Arial"
        oLeftty.SetFont(oLeft_Font)
        ' The select list returns 25 columns in header order. Column 4 holds the currency code and
        ' column 24 the account type; both are translated when written.
        Dim strSQL As String = "select MasterCode,"
        ' The business date is ETDDate when ImExType is 0, otherwise MakingDate when airseatype is
        ' 3, otherwise ETADate. It is formatted with style 23 as yyyy-mm-dd, and becomes an empty
        ' string when not after the minimum sentinel date.
        strSQL = strSQL & "(case when (case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end)>'1900-01-01 00:00:00.000' then Convert(varchar(100),(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),23) else '' end),"
        ' This is the same chosen date in style 21, cut to its first 7 characters, giving the
        ' yyyy-mm month label.
        strSQL = strSQL & "(case when (case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end)>'1900-01-01 00:00:00.000' then  left(convert(varchar,(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),21),7) else '' end),"
        ' Column 5 is the settled amount and column 6 is the remainder. For example,
        ' TotalFeeAmount 100 with OverFeeAmount 30 gives 30 and 70.
        strSQL = strSQL & "obj.ObjectNameC, SvcAccount.CurrencyType, (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC, cosse.ProfitCenterNameC, MTSection.SectionNameC, ses.SectionNameC, SvcAccount.InvoiceCode,"
        ' Each date uses style 120, yyyy-mm-dd hh:mi:ss, and becomes empty when the stored value
        ' is not after the sentinel.
        strSQL = strSQL & "( case  when SvcAccount.FinOverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.FinOverDate,120) else '' end) as 'finoverdate' , "
        strSQL = strSQL & "( case  when SvcAccount.PrintDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.PrintDate,120) else '' end) as 'PrintDate' ,"
        strSQL = strSQL & "( case  when SvcAccount.OverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.OverDate,120) else '' end) as 'OverDate',"
        ' Column 16 comes from a database function called with each AccountID.
        strSQL = strSQL & " dbo.Fun_FMSFinvoercode(SvcAccount.AccountID), MTFeeType.FeeTypeNameC, "
        ' Columns 18..21 split TotalFeeAmount by CreditDebitType: 1 goes to 18 and 20, 0 goes to
        ' 19 and 21. Columns 20 and 21 multiply by ExchangeRate, or by 1 when the rate is not
        ' positive. For example, 100 at rate 7 gives 700, and 100 at rate 0 gives 100. With the
        ' CreditDebitType = 1 condition below, columns 19 and 21 always come out 0.
        strSQL = strSQL & "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end),"
        strSQL = strSQL & "( case  when svcaccount.lockfeedate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),svcaccount.lockfeedate,120) else '' end) as 'lockfeedates',"
        ' The inner joins drop bills that have no matching order customer or account row. This
        ' differs from the left joins used by the summary sheets.
        strSQL = strSQL & " SvcOrderFee.OrderFeeNote,svcaccount.accounttype from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        strSQL = strSQL & "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTProfitCenter cosse on  cosse.ProfitCenterNo=svcaccount.Costcenter"
        ' The DeleteFlag and HBillID conditions appear only in this query, not in the per-currency
        ' or base-currency summaries.
        strSQL = strSQL & " where SvcAccount.OverFlag<>0 and SvcHBill.MakingDate>='2018-10-01' and SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 "
        strSQL = strSQL & " and SvcAccount.CreditDebitType=1    and SvcAccount.InnerFeeType=0 "
        strSQL = strSQL & " and SvcAccount.AccountType=0 and SvcAccount.LockFeeDate<'2000-01-01' "
        strSQL = strSQL & strAttSQL
        Dim dtSettleAcc As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        Dim oNumberty As ICellStyle = oWork.CreateCellStyle
        oNumberty.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Try
            For m As Integer = 0 To dtSettleAcc.Rows.Count - 1
                ' Data row m goes to sheet row m + 2, below the title and header rows.
                oRow = oSheet.CreateRow(m + 2)
                oRow.Height = 20 * 40
                ''明细数据
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(0)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(0).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(1)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(1).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(2)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(2).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(3)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(3).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(4)
                ' The currency text is converted to Integer when passed to GetCurr, so this column
                ' must hold a numeric code.
                m_Cell0.SetCellValue(GetCurr(dtSettleAcc.Rows(m).Item(4).ToString))
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(5)
                ' Amounts are written via ToString, so they become text cells, not numbers. The
                ' two-decimal style created above is not applied on this sheet.
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(5).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(6)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(6).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(7)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(7).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(8)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(8).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(9)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(9).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(10)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(10).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(11)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(11).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(12)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(12).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(13)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(13).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(14)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(14).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(15)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(15).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(16)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(16).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(17)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(17).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(18)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(18).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(19)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(19).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(20)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(20).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(21)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(21).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(22)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(22).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(23)
                m_Cell0.SetCellValue(dtSettleAcc.Rows(m).Item(23).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(24)
                ' The account type is mapped by GetAcc. Because the query keeps only AccountType
                ' 0, every row gets that code's label.
                m_Cell0.SetCellValue(GetAcc(dtSettleAcc.Rows(m).Item(24).ToString))
                m_Cell0.CellStyle = oLeftty
            Next
        Catch ex As System.Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        oSheet = Nothing
    End Sub
    ''' <summary>
    ''' Builds a single sheet that sums OverFeeAmount multiplied by EXCHANGERATE across all
    ''' currencies, with one row per profit center and one column per year-month. The layout is
    ''' column 0 profit center, months at 1..N and the total at N + 1. This is one column fewer than
    ''' the per-currency sheets, because there is no currency column.
    ''' </summary>
    Sub ImPortCurExl(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim oSheet As ISheet = oWork.CreateSheet("本位币")
        Dim oRow As NPOI.SS.UserModel.IRow = oSheet.CreateRow(0)
        oRow.Height = 20 * 48
        Dim osty As ICellStyle = oWork.CreateCellStyle
        osty.Alignment = HorizontalAlignment.CENTER '水平居中
        osty.VerticalAlignment = VerticalAlignment.CENTER '垂直居中
        osty.WrapText = True '自动换行
        Dim oFont As IFont = oWork.CreateFont '创建字体
        oFont.Boldweight = Short.MaxValue
        oFont.FontHeight = 270 '高度
        oFont.FontName = "Arial Black"
        osty.SetFont(oFont)
        Dim strTSQL1 As String
        ' This query has no currency filter, so the month columns cover the settlement months of
        ' every currency.
        strTSQL1 = "select distinct YEAR(SvcAccount.OverDate),Month(SvcAccount.OverDate)"
        strTSQL1 = strTSQL1 & "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
        strTSQL1 = strTSQL1 & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where   SvcAccount.LockFeeDate<'2000-01-01' "
        strTSQL1 = strTSQL1 & "   and SvcAccount.OverFlag<>0   and SvcAccount.CreditDebitType=1    "
        strTSQL1 = strTSQL1 & "   and SvcAccount.InnerFeeType=0 and SvcAccount.AccountType=0  and SvcHBill.MakingDate>'2018-10-01' " & strAttSQL
        strTSQL1 = strTSQL1 & " order by YEAR(SvcAccount.OverDate),Month(SvcAccount.OverDate) "
        Dim dtYM As DataTable = G_objService.DB_ExecSelectSQLTable(strTSQL1, False)
        If dtYM.Rows.Count > 0 Then
            For i As Integer = 0 To dtYM.Rows.Count + 2
                oSheet.SetColumnWidth(i, 20 * 225)
            Next
        End If
        ' The title is merged over columns 0..N+1. For example, three months give a merge over
        ' 0..4.
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, dtYM.Rows.Count + 1))
        Dim m_Cell0 As ICell = oRow.CreateCell(0) 'excel 第一列第一行
        m_Cell0.SetCellValue("本位币")
        m_Cell0.CellStyle = osty
        oSheet.CreateFreezePane(2, 2, 2, 2)

        Dim oFromty As ICellStyle = oWork.CreateCellStyle
        Dim oFrom_Font As IFont = oWork.CreateFont '创建字体
        '设置字体样式
        oFromty.Alignment = HorizontalAlignment.CENTER '水平居中
        oFromty.VerticalAlignment = VerticalAlignment.CENTER '垂直居中
        oFromty.WrapText = True '自动换行
        oFromty.BorderBottom = BorderStyle.Medium
        oFromty.BorderLeft = BorderStyle.Medium
        oFromty.BorderTop = BorderStyle.Medium
        oFromty.BorderRight = BorderStyle.Medium
        oFrom_Font.Boldweight = Short.MaxValue
        oFrom_Font.FontHeight = 20 * 10 '高度
        oFrom_Font.FontName = "Arial"
        oFromty.SetFont(oFrom_Font)

        oRow = Nothing
        oRow = oSheet.CreateRow(1)
        oRow.Height = 20 * 60
        m_Cell0 = Nothing
        m_Cell0 = oRow.CreateCell(0)
        m_Cell0.SetCellValue("利润中心")
        m_Cell0.CellStyle = oFromty
        Dim strTSQL As String = ""
        If dtYM.Rows.Count > 0 Then
            For i As Integer = 0 To dtYM.Rows.Count - 1
                Dim strCols As String = ""
                If G_objService.SB_MyVal(dtYM.Rows(i).Item(1)) < 10 Then
                    strCols = G_objService.SB_MyVal(dtYM.Rows(i).Item(0).ToString) & "0" & G_objService.SB_MyVal(dtYM.Rows(i).Item(1).ToString)
                Else
                    strCols = G_objService.SB_MyVal(dtYM.Rows(i).Item(0).ToString) & "" & G_objService.SB_MyVal(dtYM.Rows(i).Item(1).ToString)
                End If
                ' Each month sum multiplies OverFeeAmount by EXCHANGERATE. For example, 100 at
                ' rate 7.1 adds 710. A rate of 0 adds nothing, because this query has no fallback
                ' to 1.
                strTSQL = strTSQL & "sum(case when YEAR(SvcAccount.OverDate)=" & G_objService.SB_MyVal(dtYM.Rows(i).Item(0).ToString) & " and Month(SvcAccount.OverDate)=" & G_objService.SB_MyVal(dtYM.Rows(i).Item(1).ToString) & " then (SvcAccount.OverFeeAmount)*EXCHANGERATE else 0 end),"
                m_Cell0 = Nothing
                ' Month headers start at column 1, directly after the profit center label.
                m_Cell0 = oRow.CreateCell(i + 1)
                m_Cell0.SetCellValue(strCols)
                m_Cell0.CellStyle = oFromty
            Next
        End If
        m_Cell0 = Nothing
        ' The total header sits at N + 1.
        m_Cell0 = oRow.CreateCell(dtYM.Rows.Count + 1)
        m_Cell0.SetCellValue("合计")
        m_Cell0.CellStyle = oFromty

        ' The result columns are: 0 profit center name, 1..N one per month, and N+1 the overall
        ' converted sum. The rows are grouped by profit center name only.
        Dim strTSQL2 As String = "select MTProfitCenter.ProfitCenterNameC," & strTSQL
        strTSQL2 = strTSQL2 & " SUM((SvcAccount.OverFeeAmount)*EXCHANGERATE) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
        strTSQL2 = strTSQL2 & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo "
        strTSQL2 = strTSQL2 & " where SvcHBill.MakingDate>='2018-10-01' and  SvcAccount.LockFeeDate<'2000-01-01' "
        strTSQL2 = strTSQL2 & " and SvcAccount.CreditDebitType=1   and SvcAccount.OverFlag<>0  "
        strTSQL2 = strTSQL2 & "   and SvcAccount.InnerFeeType=0 and SvcAccount.AccountType=0  "
        strTSQL2 = strTSQL2 & strAttSQL
        strTSQL2 = strTSQL2 & "  group by ProfitCenterNameC"

        Dim oLeftty As ICellStyle = oWork.CreateCellStyle
        Dim oLeft_Font As IFont = oWork.CreateFont '创建字体
        '设置字体样式
        oLeftty.Alignment = HorizontalAlignment.CENTER '水平居中
        oLeftty.VerticalAlignment = VerticalAlignment.CENTER '垂直居中
        oLeftty.WrapText = True '自动换行
        oLeft_Font.Boldweight = Short.MaxValue
        oLeft_Font.FontHeight = 20 * 10 '高度
        oLeft_Font.FontName = "Arial"
        oLeftty.SetFont(oLeft_Font)

        Dim oNumberty As ICellStyle = oWork.CreateCellStyle
        oNumberty.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Try

            Dim dtAcc As DataTable = G_objService.DB_ExecSelectSQLTable(strTSQL2, False)
            Dim igg As Integer = 0
            ' Without GROUP BY, the aggregates give exactly one row. The empty first column keeps
            ' the month sums at 1..N and the total at N + 1.
            Dim strSQL1 As String = "select ''," & strTSQL
            strSQL1 = strSQL1 & "SUM((SvcAccount.OverFeeAmount)*EXCHANGERATE) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
            strSQL1 = strSQL1 & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo "
            strSQL1 = strSQL1 & " where SvcAccount.OverFlag<>0 and SvcHBill.MakingDate>='2018-10-01'"
            strSQL1 = strSQL1 & "  and SvcAccount.LockFeeDate<'2000-01-01' "
            strSQL1 = strSQL1 & " and SvcAccount.CreditDebitType=1    "
            strSQL1 = strSQL1 & " and SvcAccount.InnerFeeType=0 and SvcAccount.AccountType=0 "
            strSQL1 = strSQL1 & strAttSQL
            Dim dtSettleAcc1 As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL1, False)
            Dim t1 As Integer = 0
            For g As Integer = 0 To dtAcc.Rows.Count - 1
                ' Detail row g is placed at sheet row g + 2.
                oRow = oSheet.CreateRow(g + 2)
                oRow.Height = 20 * 40
                ''明细数据
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(0)
                m_Cell0.SetCellValue(dtAcc.Rows(g).Item(0).ToString)
                m_Cell0.CellStyle = oLeftty
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(1)
                m_Cell0.SetCellValue(GetCurr(G_objService.SB_MyVal(dtAcc.Rows(g).Item(1).ToString)))
                m_Cell0.CellStyle = oLeftty
                If dtYM.Rows.Count > 0 Then
                    For i As Integer = 0 To dtYM.Rows.Count - 1
                        m_Cell0 = Nothing
                        m_Cell0 = oRow.CreateCell(i + 1)
                        ' Result column i + 1 fills sheet column i + 1, matching the header offset
                        ' used on this sheet.
                        m_Cell0.SetCellValue(G_objService.SB_MyVal(dtAcc.Rows(g).Item(i + 1).ToString))
                        m_Cell0.CellStyle = oNumberty
                    Next

                End If
                m_Cell0 = Nothing
                m_Cell0 = oRow.CreateCell(dtYM.Rows.Count + 1)
                ' The converted overall sum is read from index N + 1 of the result.
                m_Cell0.SetCellValue(G_objService.SB_MyVal(dtAcc.Rows(g).Item(dtYM.Rows.Count + 1).ToString))
                m_Cell0.CellStyle = oNumberty
                ' The totals row follows the last profit-center row at g + 3. When there are no
                ' profit-center rows, it is never written.
                If g = dtAcc.Rows.Count - 1 Then
                    oRow = oSheet.CreateRow(g + 3)
                    oRow.Height = 20 * 40
                    ''明细数据
                    m_Cell0 = Nothing
                    m_Cell0 = oRow.CreateCell(0)
                    m_Cell0.SetCellValue("合计：")
                    m_Cell0.CellStyle = oLeftty
                    If dtYM.Rows.Count > 0 Then
                        For i As Integer = 0 To dtYM.Rows.Count - 1
                            m_Cell0 = Nothing
                            m_Cell0 = oRow.CreateCell(i + 1)
                            ' Grand totals come from row 0 of dtSettleAcc1, using the same i + 1
                            ' offsets.
                            m_Cell0.SetCellValue(G_objService.SB_MyVal(dtSettleAcc1.Rows(0).Item(i + 1).ToString))
                            m_Cell0.CellStyle = oNumberty
                        Next
                    End If
                    m_Cell0 = Nothing
                    m_Cell0 = oRow.CreateCell(dtYM.Rows.Count + 1)
                    m_Cell0.SetCellValue(G_objService.SB_MyVal(dtSettleAcc1.Rows(0).Item(dtYM.Rows.Count + 1).ToString))
                    m_Cell0.CellStyle = oNumberty
                End If
            Next
        Catch ex As System.Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        oSheet = Nothing
    End Sub
    ''' <summary>
    ''' Maps currency codes 0..15 to three-letter labels. Any other value, including a negative one,
    ''' returns an empty string.
    ''' </summary>
    Function GetCurr(ByVal lnum As Integer) As String
        Dim lCurr As String = ""
        Select Case lnum
            Case 0
                lCurr = "RMB"
            Case 1
                lCurr = "USD"
            Case 2
                lCurr = "HKD"
            Case 3
                lCurr = "EUR"
            Case 4
                lCurr = "JPY"
            Case 5
                lCurr = "GBP"
            Case 6
                lCurr = "AUD"
            Case 7
                lCurr = "SGD"
            Case 8
                lCurr = "TWD"
            Case 9
                lCurr = "CHF"
            Case 10
                lCurr = "SEK"
            Case 11
                lCurr = "DKK"
            Case 12
                lCurr = "CAD"
            Case 13
                lCurr = "ZAR"
            Case 14
                lCurr = "NZD"
            Case 15
                lCurr = "NOK"
        End Select
        Return lCurr
    End Function
    ''' <summary>
    ''' Maps account-type codes 0..4 to display labels. Any other value returns an empty string.
    ''' </summary>
    Function GetAcc(ByVal lnum As Integer) As String
        Dim lCurr As String = ""
        Select Case lnum
            Case 0
                lCurr = " 国内发票"
            Case 1
                lCurr = "国内专票"
            Case 2
                lCurr = "海外账单"
            Case 3
                lCurr = "预收付款"
            Case 4
                lCurr = "代收代付"
        End Select
        Return lCurr
    End Function
End Class
