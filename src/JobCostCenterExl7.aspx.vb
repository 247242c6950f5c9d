Imports NPOI.HSSF.UserModel
Partial Public Class JobCostCenterExl7
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the StrSQL request value after it passes G_objService.SB_CheckAttSQL. Page_Load sets
    ''' it before any sheet is built and joins it after lSql into the filter text given to all three
    ''' builders.
    ''' </summary>
    Public lTSQL As String
    ''' <summary>
    ''' Holds the URL-decoded MatchSQL request value after SB_CheckAttSQL. ImPortExcel and
    ''' ImPortACCExl each declare a local with the same name (VB names ignore case). That local
    ''' hides this field inside those methods, so they see the filter only through their strAttSQL
    ''' parameter.
    ''' </summary>
    Public lSql As String
    ''' <summary>
    ''' Builds one workbook from three builders in a fixed order, so the tabs come out as the
    ''' per-currency sheets, then the detail sheet, then the base-currency sheet. The workbook is
    ''' then streamed as an .xls attachment. An exception from any builder leaves Page_Load before
    ''' any response header is set.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Writes a script that closes the browser window into the response buffer, before any
        ' sheet is built.
        Response.Write("<script>window.close();</script>")
        Dim strAttSQL As String
        Dim OutWorkbook As New HSSFWorkbook()
        ' MatchSQL arrives URL-encoded, so it is decoded before the check, while StrSQL goes to
        ' the check as received. The two results are joined in this order into strAttSQL.
        lSql = G_objService.SB_CheckAttSQL(System.Web.HttpUtility.UrlDecode(Request("MatchSQL")))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))
        ' strAttSQL is appended right after the last condition of every WHERE clause below, and
        ' before GROUP BY where one follows. It must therefore be empty or start with its own
        ' connective, such as " and ".
        strAttSQL = lSql & lTSQL
        ' Each builder adds its sheets to this one workbook object, so the call order below is the
        ' tab order in the file.
        ImPortExcel(strAttSQL, OutWorkbook)
        ImPortACCExl(strAttSQL, OutWorkbook)
        ImPortCurExl(strAttSQL, OutWorkbook)
        ' The download name is fixed and does not depend on the filter values.
        Dim filename As String = "海外应付款" & ".xls"
        If OutWorkbook Is Nothing Then
            Exit Sub
        End If
        Try
            ' Clear discards whatever has been buffered so far, so the body sent is only the
            ' workbook bytes written below.
            Response.Clear()
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The file name is URL-encoded as UTF-8 so that its non-ASCII characters survive
            ' inside the header value.
            Response.AddHeader("Content-Disposition", "attachment;filename=" + System.Web.HttpUtility.UrlEncode(filename, System.Text.Encoding.UTF8))
            ' NPOI serialises the whole workbook in the .xls (BIFF) format straight into the
            ' response stream.
            OutWorkbook.Write(Response.OutputStream)
            Response.Flush()
            ' After Flush, SuppressContent stops ASP.NET from appending any further page output to
            ' the spreadsheet bytes.
            Response.SuppressContent = True
        Catch ex As Exception
            ' If writing fails, the message is logged and headers and body are cleared, so no
            ' partial file goes out under attachment headers. The bare Throw then rethrows the
            ' same exception.
            G_objService.Sys_WriteDebug("ex", ex.Message)
            Response.ClearHeaders()
            Response.Clear()
            Throw
        End Try
        OutWorkbook = Nothing
    End Sub

    ''' <summary>
    ''' Adds one sheet per distinct non-zero CurrencyType. Each sheet is a profit-center by month
    ''' table of open amounts (TotalFeeAmount minus OverFeeAmount) in that currency. For each
    ''' currency, one query gets the year/month pairs that fix the columns, one gets
    ''' per-profit-center sums, and one gets a single grand-total row. Layout for N months: column 0
    ''' profit center, 1 currency, 2 to N+1 months, N+2 total.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim lBG As Integer
        Dim lsql As String
        Dim dt As DataTable
        ' Chooses which currencies get a sheet. The same filters (CreditDebitType 0, InnerFeeType
        ' not 2, AccountType 2, MakingDate from 2018-10-01, lockfeedate after 2000-01-01, OverFlag
        ' not 1) are repeated in each per-sheet query. If they diverge, the month columns, rows
        ' and totals stop describing the same set of lines.
        lsql = " select distinct SvcAccount.CurrencyType from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo  "
        lsql = lsql + " where SvcAccount.CreditDebitType=0  and SvcHBill.MakingDate>='2018-10-01'   "
        lsql = lsql + " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2 "
        lsql = lsql + "and SvcAccount.lockfeedate > '2000-01-01'"
        ' CurrencyType 0 is excluded, so no sheet here is named with GetCurr's code-0 label.
        lsql = lsql + "and SvcAccount.CurrencyType <> 0"
        lsql = lsql + "and SvcAccount.OverFlag <> 1"
        lsql = lsql + strAttSQL

        Dim loTable As DataTable
        loTable = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' If no currency matches, this method adds no sheet, and the workbook still gets the
        ' detail and base-currency sheets.
        If loTable.Rows.Count > 0 Then


            ' The sheet name is the GetCurr label of the code; for example, code 1 gives a sheet
            ' named USD, and codes outside 0 to 15 give an empty label.
            For lBG = 0 To loTable.Rows.Count - 1

                '/*新建一个sheet*/

                Dim oSheet As NPOI.SS.UserModel.ISheet = oWork.CreateSheet(GetCurr(G_objService.SB_MyVal(loTable.Rows(lBG)(0).ToString)))

                '/*创建第一行*/
                Dim OutRow As NPOI.SS.UserModel.IRow = oSheet.CreateRow(0)
                ' Row 0 is the title row; heights are in twentieths of a point, so 960 is 48
                ' points.
                OutRow.Height = 960

                '/*创建样式*/
                Dim InStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                InStyle.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center

                '//垂直居中

                InStyle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
                '//自动换行
                InStyle.WrapText = True
                '//设置标题字体
                Dim TitleFont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                ' FontHeight is also in twentieths of a point, so 270 makes a 13.5-point title
                ' font.
                TitleFont.Boldweight = 32767
                TitleFont.FontHeight = 270
                TitleFont.FontName = "Arial Black"
                InStyle.SetFont(TitleFont)

                Dim lrsql As String
                Dim Brdt As DataTable
                ' Each distinct year/month pair becomes one month column; for example, rows
                ' (2018,11) and (2019,1) give two month columns. The header loop and the SUM loop
                ' both walk Brdt in row order, so each header sits over its own sum.
                lrsql = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"

                lrsql = lrsql + "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
                lrsql = lrsql + "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where "
                lrsql = lrsql + "  SvcAccount.CreditDebitType=0   "
                lrsql = lrsql + "  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2     and SvcHBill.MakingDate>='2018-10-01' "
                ' The code is quoted exactly as read from loTable, which limits this query to the
                ' current sheet's currency.
                lrsql = lrsql + " and SvcAccount.CurrencyType='" & loTable.Rows(lBG)(0).ToString & "'"
                lrsql = lrsql + "and SvcAccount.lockfeedate > '2000-01-01'"
                lrsql = lrsql + "and SvcAccount.OverFlag <> 1" & strAttSQL

                Brdt = G_objService.DB_ExecSelectSQLTable(lrsql, False)
                If Brdt.Rows.Count > 0 Then
                    ' With N month rows, widths are set for columns 0 through N+2, the full layout
                    ' including the total column. The unit is 1/256 of a character, so 4500 is
                    ' about 17.5 characters.
                    For i = 0 To Brdt.Rows.Count + 2
                        oSheet.SetColumnWidth(i, 4500)
                    Next
                End If

                dt = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MakingDate),MAX(SvcHBill.MakingDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where Svchbill.MBLCloseFlag=1 and SvcAccount.OverFlag=0 and SvcAccount.CreditDebitType=0   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2  and SvcHBill.MakingDate>='2018-10-01' and svcaccount.CurrencyType='" & loTable.Rows(lBG)(0).ToString & "'" & strAttSQL, False)

                ' The title in row 0 is merged across columns 0 to N+2, for example 0 to 5 for
                ' three months, or 0 to 2 when there are no months.
                oSheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, Brdt.Rows.Count + 2))

                Dim Row1Cell1 As NPOI.SS.UserModel.ICell = OutRow.CreateCell(0)
                Row1Cell1.SetCellValue("海外应付款")
                Row1Cell1.CellStyle = InStyle

                ' Freezes the first two columns (profit center and currency) and the first two
                ' rows (title and headers); scrolling starts at column 2, row 2.
                oSheet.CreateFreezePane(2, 2, 2, 2)

                Dim InStyle2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                InStyle2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center

                '//垂直居中

                InStyle2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
                '//自动换行
                InStyle2.WrapText = True
                ' Header cells get medium borders on all four sides and a 10-point font (200
                ' twentieths).
                InStyle2.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
                InStyle2.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
                InStyle2.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
                InStyle2.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
                '//设置标题字体
                Dim TitleFont2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                TitleFont2.Boldweight = 32767
                TitleFont2.FontHeight = 200
                TitleFont2.FontName = "Arial"
                InStyle2.SetFont(TitleFont2)

                OutRow = Nothing
                OutRow = oSheet.CreateRow(1)
                ' Header row height is 1200 twentieths, 60 points, so wrapped header text has
                ' room.
                OutRow.Height = 1200
                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(0)
                Row1Cell1.SetCellValue("利润中心")
                Row1Cell1.CellStyle = InStyle2

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(1)
                Row1Cell1.SetCellValue("币种")
                Row1Cell1.CellStyle = InStyle2


                ' lsum collects one SUM expression per month and is reused verbatim in both lBH
                ' and lSrql, so the two result sets have the same column count and positions.
                Dim lsum As String = ""


                Dim loopA As Integer
                If Brdt.Rows.Count > 0 Then
                    For loopA = 0 To Brdt.Rows.Count - 1
                        Dim strmon As String = ""
                        ' Month labels take the form yyyyMM. Year 2019, month 3 goes through the
                        ' padding branch and becomes 201903, while month 11 gives 201911 directly.
                        If G_objService.SB_MyVal(Brdt.Rows(loopA)(1)) < 10 Then
                            strmon = G_objService.SB_MyVal(Brdt.Rows(loopA)(0).ToString) & "0" & G_objService.SB_MyVal(Brdt.Rows(loopA)(1).ToString)
                        Else
                            strmon = G_objService.SB_MyVal(Brdt.Rows(loopA)(0).ToString) & "" & G_objService.SB_MyVal(Brdt.Rows(loopA)(1).ToString)
                        End If
                        ' Each month adds a conditional SUM ending in a comma, and the
                        ' overall-total SUM always follows lsum, so that comma is required. For
                        ' (2019,3) it adds sum(case when YEAR(...)=2019 and Month(...)=3 then open
                        ' amount else 0 end),.
                        lsum = lsum & "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(Brdt.Rows(loopA)(0).ToString) & " " & "and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(Brdt.Rows(loopA)(1).ToString) & " then (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) else 0 end),"
                        Row1Cell1 = Nothing
                        ' Month k's header goes in column k+2, after the two fixed columns, which
                        ' is also its column index in the lBH result.
                        Row1Cell1 = OutRow.CreateCell(loopA + 2)
                        Row1Cell1.SetCellValue(strmon)
                        Row1Cell1.CellStyle = InStyle2
                    Next
                End If

                Row1Cell1 = Nothing
                ' The total header sits just after the last month, at column N+2; with no months
                ' it lands in column 2.
                Row1Cell1 = OutRow.CreateCell(Brdt.Rows.Count + 2)
                Row1Cell1.SetCellValue("合计")
                Row1Cell1.CellStyle = InStyle2
                Dim lBH As String
                Dim lsr As DataTable

                ' Result columns are: 0 profit-center name, 1 currency code, 2 to N+1 one sum per
                ' month, N+2 the overall open amount. The WHERE clause fixes the currency, so
                ' grouping by name and currency gives one row per profit-center name. Accounts
                ' with no matching profit center group under a null name, which prints as an empty
                ' cell.
                lBH = "select MTProfitCenter.ProfitCenterNameC,SvcAccount.CurrencyType," & lsum
                lBH = lBH & "sum(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
                lBH = lBH & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcHBill.MakingDate>='2018-10-01' "
                lBH = lBH & " and SvcAccount.CreditDebitType=0    and  SvcAccount.InnerFeeType<>2 "
                lBH = lBH & "  and SvcAccount.AccountType=2    and svcaccount.CurrencyType='" & loTable.Rows(lBG)(0).ToString & "'"
                lBH = lBH & "and SvcAccount.lockfeedate > '2000-01-01'"
                lBH = lBH & "and SvcAccount.OverFlag <> 1"
                lBH = lBH & strAttSQL
                lBH = lBH & "  group by ProfitCenterNameC,SvcAccount.CurrencyType"
                '/*创建样式*/
                Dim InStyle1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                InStyle1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center

                '//垂直居中

                InStyle1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
                '//自动换行
                InStyle1.WrapText = True
                '//设置标题字体
                Dim TitleFont1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                TitleFont1.Boldweight = 32767
                TitleFont1.FontHeight = 200
                TitleFont1.FontName = "Arial"
                InStyle1.SetFont(TitleFont1)


                Dim InStyle5 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
                ' Amount cells use the built-in 0.00 format, two decimal places.
                InStyle5.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")

                ' A failure in the queries or cell writes below is logged under SvcImportExcel and
                ' rethrown, which ends the whole export.
                Try


                    lsr = G_objService.DB_ExecSelectSQLTable(lBH, False)
                    Dim iNum As Integer = 0
                    Dim lSrql As String
                    Dim Arr As DataTable
                    ' The grand-total query's constant empty first column keeps its indices the
                    ' same as lBH: 1 currency, 2 to N+1 months, N+2 total. Grouping by currency,
                    ' already fixed by the WHERE clause, yields one row, which is read later as
                    ' Arr.Rows(0).
                    lSrql = "select '',SvcAccount.CurrencyType," & lsum
                    lSrql = lSrql & "SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
                    lSrql = lSrql & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where "
                    lSrql = lSrql & " SvcHBill.MakingDate>='2018-10-01' and SvcAccount.CreditDebitType=0   "
                    lSrql = lSrql & " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2    and svcaccount.CurrencyType='" & loTable.Rows(lBG)(0).ToString & "'"
                    lSrql = lSrql & "and SvcAccount.lockfeedate > '2000-01-01'"
                    lSrql = lSrql & "and SvcAccount.OverFlag <> 1"
                    lSrql = lSrql & strAttSQL
                    lSrql = lSrql & " group by SvcAccount.CurrencyType"

                    Arr = G_objService.DB_ExecSelectSQLTable(lSrql, False)

                    Dim num As Integer = 0
                    Dim subnum As Integer = 0
                    ' Data rows start at row 2 under the headers, so result row i goes to sheet
                    ' row i+2.
                    For iNum = 0 To lsr.Rows.Count - 1

                        OutRow = oSheet.CreateRow(iNum + 2)
                        OutRow.Height = 800
                        Row1Cell1 = Nothing
                        Row1Cell1 = OutRow.CreateCell(0)
                        Row1Cell1.SetCellValue(lsr.Rows(iNum)(0).ToString)
                        Row1Cell1.CellStyle = InStyle1

                        Row1Cell1 = Nothing
                        Row1Cell1 = OutRow.CreateCell(1)
                        ' The currency code in column 1 is shown as its GetCurr label rather than
                        ' the number.
                        Row1Cell1.SetCellValue(GetCurr(CInt(G_objService.SB_MyVal(lsr.Rows(iNum)(1).ToString))))
                        Row1Cell1.CellStyle = InStyle1
                        If Brdt.Rows.Count > 0 Then
                            For subnum = 0 To Brdt.Rows.Count - 1
                                Row1Cell1 = Nothing
                                Row1Cell1 = OutRow.CreateCell(subnum + 2)
                                ' Month subnum's value is result column subnum+2, the same index
                                ' as its header. With months 201811 and 201901, the values in
                                ' columns 2 and 3 are those two sums.
                                Row1Cell1.SetCellValue(G_objService.SB_MyVal(lsr.Rows(iNum)(subnum + 2).ToString))

                                Row1Cell1.CellStyle = InStyle5
                            Next
                        End If

                        Row1Cell1 = Nothing
                        Row1Cell1 = OutRow.CreateCell(Brdt.Rows.Count + 2)
                        ' The row total is result column N+2, the last column of lBH.
                        Row1Cell1.SetCellValue(G_objService.SB_MyVal(lsr.Rows(iNum)(Brdt.Rows.Count + 2).ToString))
                        Row1Cell1.CellStyle = InStyle5
                        ' The totals row goes directly under the last profit center. If lsr has no
                        ' rows, the loop never runs, so neither data rows nor the totals row
                        ' appear, though the headers do.
                        If iNum = lsr.Rows.Count - 1 Then
                            OutRow = oSheet.CreateRow(iNum + 3)
                            OutRow.Height = 800
                            Row1Cell1 = Nothing
                            Row1Cell1 = OutRow.CreateCell(0)
                            Row1Cell1.SetCellValue("合计：")
                            Row1Cell1.CellStyle = InStyle1
                            If Brdt.Rows.Count > 0 Then
                                For subnum = 0 To Brdt.Rows.Count - 1
                                    Row1Cell1 = Nothing
                                    Row1Cell1 = OutRow.CreateCell(subnum + 2)
                                    ' Totals are read from the single Arr row using the same
                                    ' column indices as the data rows.
                                    Row1Cell1.SetCellValue(G_objService.SB_MyVal(Arr.Rows(0)(subnum + 2).ToString))

                                    Row1Cell1.CellStyle = InStyle5
                                Next

                            End If


                            Row1Cell1 = Nothing
                            Row1Cell1 = OutRow.CreateCell(Brdt.Rows.Count + 2)
                            Row1Cell1.SetCellValue(G_objService.SB_MyVal(Arr.Rows(0)(Brdt.Rows.Count + 2).ToString))
                            Row1Cell1.CellStyle = InStyle5
                        End If
                    Next

                Catch ex As Exception
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    Throw ex

                End Try
                oSheet = Nothing
            Next
        End If
    End Sub
    ''' <summary>
    ''' Adds one flat detail sheet listing individual account lines under the same base filters. It
    ''' also drops deleted bills (DeleteFlag 1) and requires HBillID above 0. Inner joins to
    ''' SvcOrderCustomer and SvcAccount drop bills without those rows. Row 0 is a title, row 1 holds
    ''' 25 headers, and query column k is copied to sheet column k for k from 0 to 24.
    ''' </summary>
    Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim oSheet As NPOI.SS.UserModel.ISheet = oWork.CreateSheet("费用详情表")


        '/*创建第一行*/
        Dim OutRow As NPOI.SS.UserModel.IRow = oSheet.CreateRow(0)

        Dim Row1Cell1 As NPOI.SS.UserModel.ICell
        ' The title style has dotted borders on all sides and vertical centering, with no font of
        ' its own.
        Dim InStyle3 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim TitleFont3 As NPOI.SS.UserModel.IFont = oWork.CreateFont()

        InStyle3.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        InStyle3.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        InStyle3.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        InStyle3.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted

        '//垂直居中

        InStyle3.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        '//合并单元格
        oSheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, 6))
        ' The title cell in row 0 spans columns 0 to 6, merged just before it is written.
        Row1Cell1 = OutRow.CreateCell(0)
        '/*第一行创建第一个单元格， 将文字写入第一个单元格中， 这个时候创建默认样式*/
        Row1Cell1.SetCellValue("费用数据明细表")
        Row1Cell1.CellStyle = InStyle3
        ' Widths are set one by one for columns 0 to 23, at 4500 units each.
        oSheet.SetColumnWidth(0, 4500)
        oSheet.SetColumnWidth(1, 4500)
        oSheet.SetColumnWidth(2, 4500)
        oSheet.SetColumnWidth(3, 4500)
        oSheet.SetColumnWidth(4, 4500)
        oSheet.SetColumnWidth(5, 4500)
        oSheet.SetColumnWidth(6, 4500)
        oSheet.SetColumnWidth(7, 4500)
        oSheet.SetColumnWidth(8, 4500)
        oSheet.SetColumnWidth(9, 4500)
        oSheet.SetColumnWidth(10, 4500)
        oSheet.SetColumnWidth(11, 4500)
        oSheet.SetColumnWidth(12, 4500)
        oSheet.SetColumnWidth(13, 4500)
        oSheet.SetColumnWidth(14, 4500)
        oSheet.SetColumnWidth(15, 4500)
        oSheet.SetColumnWidth(16, 4500)
        oSheet.SetColumnWidth(17, 4500)
        oSheet.SetColumnWidth(18, 4500)
        oSheet.SetColumnWidth(19, 4500)
        oSheet.SetColumnWidth(20, 4500)
        oSheet.SetColumnWidth(21, 4500)
        oSheet.SetColumnWidth(22, 4500)
        oSheet.SetColumnWidth(23, 4500)
        Dim InStyle2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        InStyle2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center

        '//垂直居中

        InStyle2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        '//自动换行
        InStyle2.WrapText = True
        InStyle2.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        InStyle2.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        InStyle2.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        InStyle2.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        '//设置标题字体
        Dim TitleFont2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        TitleFont2.Boldweight = 32767
        TitleFont2.FontHeight = 200
        TitleFont2.FontName = "Arial"
        InStyle2.SetFont(TitleFont2)

        ' Header order here must match the SELECT column order below, because the data loop copies
        ' values purely by index.
        OutRow = Nothing
        OutRow = oSheet.CreateRow(1)
        OutRow.Height = 1200
        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(0)
        Row1Cell1.SetCellValue("工作号")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(1)
        Row1Cell1.SetCellValue("制单时间")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(2)
        Row1Cell1.SetCellValue("制单月份")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(3)
        Row1Cell1.SetCellValue("结算单位")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(4)
        Row1Cell1.SetCellValue("币种")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(5)
        Row1Cell1.SetCellValue("已核销金额")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(6)
        Row1Cell1.SetCellValue("未核销金额")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(7)
        Row1Cell1.SetCellValue("接单分公司")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(8)
        Row1Cell1.SetCellValue("操作分公司")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(9)
        Row1Cell1.SetCellValue("利润中心")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(10)
        Row1Cell1.SetCellValue("业务部门")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(11)
        Row1Cell1.SetCellValue("操作部门")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(12)
        Row1Cell1.SetCellValue("税务发票号")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(13)
        Row1Cell1.SetCellValue("对账日期")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(14)
        Row1Cell1.SetCellValue("开票日期")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(15)
        Row1Cell1.SetCellValue("核销日期")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(16)
        Row1Cell1.SetCellValue("核销单编号")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(17)
        Row1Cell1.SetCellValue("费用名称")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(18)
        Row1Cell1.SetCellValue("应收")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(19)
        Row1Cell1.SetCellValue("应付")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(20)
        Row1Cell1.SetCellValue("本位币应收")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(21)
        Row1Cell1.SetCellValue("本位币应付")
        Row1Cell1.CellStyle = InStyle2
        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(22)
        Row1Cell1.SetCellValue("锁费日期")
        Row1Cell1.CellStyle = InStyle2
        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(23)
        Row1Cell1.SetCellValue("备注")
        Row1Cell1.CellStyle = InStyle2

        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(24)
        Row1Cell1.SetCellValue("账单类型")
        Row1Cell1.CellStyle = InStyle2

        ' The data cell style is centered and wrapped with a 10-point font, and every detail cell
        ' uses it, numeric or not.
        Dim InStyl As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim TitleFo As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        InStyl.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        InStyl.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        '//自动换行
        InStyl.WrapText = True
        '//设置标题字体
        TitleFo.Boldweight = 32767
        TitleFo.FontHeight = 200
        TitleFo.FontName = "Arial"
        InStyl.SetFont(TitleFo)
        Dim lSql As String
        Dim dtel As DataTable
        ' Result columns 0 to 12 are: MasterCode; making date in style 23 as yyyy-mm-dd; the first
        ' seven characters of style 21, i.e. yyyy-mm such as 2019-03; fee object name; currency
        ' code; OverFeeAmount; open amount; two department names; profit center; two section
        ' names; invoice code.
        lSql = "select MasterCode,convert(varchar,svchbill.MakingDate,23), left(convert(varchar, svchbill.MakingDate,21),7),"
        lSql = lSql & "obj.ObjectNameC, SvcAccount.CurrencyType, (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC, cosse.ProfitCenterNameC, MTSection.SectionNameC, ses.SectionNameC, SvcAccount.InvoiceCode,"
        ' Columns 13 to 15 are dates in style 120 (yyyy-mm-dd hh:mi:ss). A date not after
        ' 1900-01-01 becomes an empty string, so unset dates print blank.
        lSql = lSql & "( case  when SvcAccount.FinOverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.FinOverDate,120) else '' end) as 'finoverdate' , "
        lSql = lSql & "( case  when SvcAccount.PrintDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.PrintDate,120) else '' end) as 'PrintDate' ,"
        lSql = lSql & "( case  when SvcAccount.OverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.OverDate,120) else '' end) as 'OverDate',"
        ' Column 16 is the result of dbo.Fun_FMSFinvoercode for each AccountID, and column 17 is
        ' the fee type name.
        lSql = lSql & " dbo.Fun_FMSFinvoercode(SvcAccount.AccountID), MTFeeType.FeeTypeNameC, "
        ' Columns 18 to 21 split TotalFeeAmount by CreditDebitType and multiply it by ExchangeRate
        ' when the rate is positive, else by 0. The WHERE clause keeps only CreditDebitType 0, so
        ' columns 18 and 20 are always 0. A line with total 100 and rate 1.5 shows 100 in column
        ' 19 and 150 in column 21.
        lSql = lSql & "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),"
        ' Column 22 is lockfeedate in style 120, column 23 the order fee note, and column 24 the
        ' account type code.
        lSql = lSql & "( case  when svcaccount.lockfeedate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),svcaccount.lockfeedate,120) else '' end) as 'lockfeedates',"
        lSql = lSql & " SvcOrderFee.OrderFeeNote,svcaccount.AccountType from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        lSql = lSql & "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTProfitCenter cosse on  cosse.ProfitCenterNo=svcaccount.Costcenter"
        ' These are the same filters as the pivot sheets, so CurrencyType 0 is excluded here too.
        lSql = lSql & " where  SvcHBill.MakingDate>='2018-10-01' and SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 "
        lSql = lSql & "  and SvcAccount.CreditDebitType=0    and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2   "
        lSql = lSql & "and SvcAccount.lockfeedate > '2000-01-01'"
        lSql = lSql & "and SvcAccount.CurrencyType <> 0"
        lSql = lSql & "and SvcAccount.OverFlag <> 1"
        lSql = lSql & strAttSQL
        dtel = G_objService.DB_ExecSelectSQLTable(lSql, False)
        Dim InStyle5 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        InStyle5.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")

        Try

            ' Result row i goes to sheet row i+2, under the title and header rows.
            For ilid = 0 To dtel.Rows.Count - 1
                OutRow = oSheet.CreateRow(ilid + 2)
                OutRow.Height = 800
                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(0)
                ' Values are written via ToString, so amounts and dates land as text cells.
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(0).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(1)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(1).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(2)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(2).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(3)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(3).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(4)
                ' The currency code string is converted implicitly to Integer for GetCurr; for
                ' example, "1" shows as USD.
                Row1Cell1.SetCellValue(GetCurr(dtel.Rows(ilid)(4).ToString))
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(5)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(5).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(6)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(6).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(7)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(7).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(8)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(8).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(9)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(9).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(10)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(10).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(11)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(11).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(12)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(12).ToString)
                Row1Cell1.CellStyle = InStyl
                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(13)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(13).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(14)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(14).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(15)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(15).ToString)
                Row1Cell1.CellStyle = InStyl
                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(16)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(16).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(17)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(17).ToString)
                Row1Cell1.CellStyle = InStyl
                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(18)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(18).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(19)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(19).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(20)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(20).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(21)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(21).ToString)
                Row1Cell1.CellStyle = InStyl
                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(22)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(22).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(23)
                Row1Cell1.SetCellValue(dtel.Rows(ilid)(23).ToString)
                Row1Cell1.CellStyle = InStyl

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(24)
                ' Column 24 is AccountType, which the WHERE clause fixes at 2, so every row shows
                ' GetAcc's label for code 2.
                Row1Cell1.SetCellValue(GetAcc(dtel.Rows(ilid)(24).ToString))
                Row1Cell1.CellStyle = InStyl
            Next

        Catch ex As Exception
            ' Failures are logged under SvcImportExcel and rethrown, which ends the export.
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex

        End Try


        oSheet = Nothing

    End Sub
    ''' <summary>
    ''' Adds one base-currency sheet. Each line's open amount is multiplied by EXCHANGERATE before
    ''' summing, so all non-zero currencies are pooled per profit center. There is no currency
    ''' column: column 0 profit center, 1 to N months, N+1 total. Every data index is therefore one
    ''' less than in ImPortExcel.
    ''' </summary>
    Public Sub ImPortCurExl(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim oSheet As NPOI.SS.UserModel.ISheet = oWork.CreateSheet("本位币")

        Dim OutRow As NPOI.SS.UserModel.IRow = oSheet.CreateRow(0)
        OutRow.Height = 960

        '/*创建样式*/
        Dim TitleStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        TitleStyle.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center

        '//垂直居中

        TitleStyle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        '//自动换行
        TitleStyle.WrapText = True
        '//设置标题字体
        Dim TitleFont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        TitleFont.Boldweight = 32767
        TitleFont.FontHeight = 270
        TitleFont.FontName = "Arial Black"
        TitleStyle.SetFont(TitleFont)
        Dim Brdt As DataTable
        Dim Brsql As String
        ' Unlike the per-currency sheets, this month list is limited only to non-zero codes, so a
        ' month appears if any currency has lines in it.
        Brsql = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"

        Brsql = Brsql & "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
        Brsql = Brsql & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  "
        Brsql = Brsql & "  SvcAccount.CreditDebitType=0   "
        Brsql = Brsql & "  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2    and SvcHBill.MakingDate>='2018-10-01' "
        Brsql = Brsql & " and SvcAccount.lockfeedate > '2000-01-01'"
        Brsql = Brsql & " and SvcAccount.CurrencyType <> 0"
        Brsql = Brsql & " and SvcAccount.OverFlag <> 1" & strAttSQL

        Brdt = G_objService.DB_ExecSelectSQLTable(Brsql, False)
        If Brdt.Rows.Count > 0 Then
            ' Widths are set for columns 0 to N+2; for example, 0 to 5 for three months.
            For i = 0 To Brdt.Rows.Count + 2
                oSheet.SetColumnWidth(i, 4500)
            Next
        End If
        Dim dt As DataTable
        dt = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MakingDate),MAX(SvcHBill.MakingDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where Svchbill.MBLCloseFlag=1 and SvcAccount.OverFlag=0 and SvcAccount.CreditDebitType=0   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2   and SvcHBill.MakingDate>='2018-10-01' " & strAttSQL, False)
        ' The title in row 0 is merged over columns 0 to N+2.
        oSheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, Brdt.Rows.Count + 2))

        Dim Row1Cell1 As NPOI.SS.UserModel.ICell = OutRow.CreateCell(0)
        Row1Cell1.SetCellValue("本位币")
        Row1Cell1.CellStyle = TitleStyle

        ' Same freeze as the per-currency sheets: the first two columns and the first two rows
        ' stay in place.
        oSheet.CreateFreezePane(2, 2, 2, 2)
        Dim InStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        InStyle.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center

        '//垂直居中

        InStyle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        '//自动换行
        InStyle.WrapText = True
        InStyle.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        InStyle.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        InStyle.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        InStyle.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        '//设置标题字体
        Dim TitleFont2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        TitleFont2.Boldweight = 32767
        TitleFont2.FontHeight = 200
        TitleFont2.FontName = "Arial"
        InStyle.SetFont(TitleFont2)

        OutRow = Nothing
        OutRow = oSheet.CreateRow(1)
        OutRow.Height = 1200
        Row1Cell1 = Nothing
        Row1Cell1 = OutRow.CreateCell(0)
        Row1Cell1.SetCellValue("利润中心")
        Row1Cell1.CellStyle = InStyle
        ' lsum is shared verbatim by strBH and lSrql, keeping their month columns at the same
        ' indices.
        Dim lsum As String = ""


        Dim loopA As Integer
        If Brdt.Rows.Count > 0 Then
            For loopA = 0 To Brdt.Rows.Count - 1
                Dim strmon As String = ""
                ' Labels take the same yyyyMM form as ImPortExcel: (2018,12) gives 201812 and
                ' (2019,2) gives 201902.
                If G_objService.SB_MyVal(Brdt.Rows(loopA)(1)) < 10 Then
                    strmon = G_objService.SB_MyVal(Brdt.Rows(loopA)(0).ToString) & "0" & G_objService.SB_MyVal(Brdt.Rows(loopA)(1).ToString)
                Else
                    strmon = G_objService.SB_MyVal(Brdt.Rows(loopA)(0).ToString) & "" & G_objService.SB_MyVal(Brdt.Rows(loopA)(1).ToString)
                End If
                ' Each month's SUM multiplies the open amount by EXCHANGERATE; an open amount of
                ' 200 at rate 7 adds 1400 to that month.
                lsum = lsum & "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(Brdt.Rows(loopA)(0).ToString) & " " & "and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(Brdt.Rows(loopA)(1).ToString) & " then (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE else 0 end),"
                Row1Cell1 = Nothing
                ' Month k's header goes in column k+1, directly after the profit-center column.
                Row1Cell1 = OutRow.CreateCell(loopA + 1)
                Row1Cell1.SetCellValue(strmon)
                Row1Cell1.CellStyle = InStyle
            Next
        End If

        Row1Cell1 = Nothing
        ' The total header sits at column N+1, just after the last month.
        Row1Cell1 = OutRow.CreateCell(Brdt.Rows.Count + 1)
        Row1Cell1.SetCellValue("合计")
        Row1Cell1.CellStyle = InStyle
        Dim strBH As String
        '/*创建样式*/
        Dim InStyle1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        InStyle1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center

        '//垂直居中

        InStyle1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        '//自动换行
        InStyle1.WrapText = True
        '//设置标题字体
        Dim TitleFont1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        TitleFont1.Boldweight = 32767
        TitleFont1.FontHeight = 200
        TitleFont1.FontName = "Arial"
        InStyle1.SetFont(TitleFont1)

        ' Result columns are: 0 profit-center name, 1 to N month sums, N+1 the converted total.
        ' Grouping by name alone merges all currencies of one profit center into one row.
        strBH = "select MTProfitCenter.ProfitCenterNameC," & lsum
        strBH = strBH & " SUM((SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
        strBH = strBH & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where "
        strBH = strBH & "  SvcHBill.MakingDate>='2018-10-01' and SvcAccount.CreditDebitType=0    "
        strBH = strBH & "  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2  "
        strBH = strBH & " and SvcAccount.lockfeedate > '2000-01-01'"
        strBH = strBH & " and SvcAccount.CurrencyType <> 0"
        strBH = strBH & " and SvcAccount.OverFlag <> 1"
        strBH = strBH & strAttSQL
        strBH = strBH & "  group by ProfitCenterNameC"


        Dim InStyle5 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        InStyle5.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")

        Try
            Dim lSrqls As DataTable

            lSrqls = G_objService.DB_ExecSelectSQLTable(strBH, False)
            Dim iNum As Integer = 0
            Dim lSrql As String
            Dim Arr As DataTable
            ' There is no GROUP BY, so the aggregates return exactly one row even when no line
            ' matches; it is read as Arr.Rows(0). The constant empty first column keeps indices
            ' aligned with strBH.
            lSrql = "select ''," & lsum


            lSrql = lSrql & "SUM((SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
            lSrql = lSrql & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where "
            lSrql = lSrql & " SvcHBill.MakingDate>='2018-10-01' and SvcAccount.CreditDebitType=0   "
            lSrql = lSrql & " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2 "
            lSrql = lSrql & " and SvcAccount.lockfeedate > '2000-01-01'"
            lSrql = lSrql & " and SvcAccount.CurrencyType <> 0"
            lSrql = lSrql & " and SvcAccount.OverFlag <> 1"
            lSrql = lSrql & strAttSQL

            Arr = G_objService.DB_ExecSelectSQLTable(lSrql, False)

            Dim num As Integer = 0
            Dim subnum As Integer = 0
            ' Rows start at 2. As in ImPortExcel, the totals row follows only the last profit
            ' center, so none is written when strBH returns no rows.
            For iNum = 0 To lSrqls.Rows.Count - 1

                OutRow = oSheet.CreateRow(iNum + 2)
                OutRow.Height = 800
                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(0)
                Row1Cell1.SetCellValue(lSrqls.Rows(iNum)(0).ToString)
                Row1Cell1.CellStyle = InStyle1
                If Brdt.Rows.Count > 0 Then
                    For subnum = 0 To Brdt.Rows.Count - 1
                        Row1Cell1 = Nothing
                        Row1Cell1 = OutRow.CreateCell(subnum + 1)
                        ' Month subnum's value is result column subnum+1, matching its header
                        ' column.
                        Row1Cell1.SetCellValue(G_objService.SB_MyVal(lSrqls.Rows(iNum)(subnum + 1).ToString))
                        Row1Cell1.CellStyle = InStyle5
                    Next
                End If

                Row1Cell1 = Nothing
                Row1Cell1 = OutRow.CreateCell(Brdt.Rows.Count + 1)
                ' The row total comes from result column N+1, the last column of strBH.
                Row1Cell1.SetCellValue(G_objService.SB_MyVal(lSrqls.Rows(iNum)(Brdt.Rows.Count + 1).ToString))
                Row1Cell1.CellStyle = InStyle5
                If iNum = lSrqls.Rows.Count - 1 Then
                    OutRow = oSheet.CreateRow(iNum + 3)
                    OutRow.Height = 800
                    Row1Cell1 = Nothing
                    Row1Cell1 = OutRow.CreateCell(0)
                    Row1Cell1.SetCellValue("合计：")
                    Row1Cell1.CellStyle = InStyle1
                    If Brdt.Rows.Count > 0 Then
                        For subnum = 0 To Brdt.Rows.Count - 1
                            Row1Cell1 = Nothing
                            Row1Cell1 = OutRow.CreateCell(subnum + 1)
                            ' The totals row uses the same one-column shift, reading the single
                            ' Arr row.
                            Row1Cell1.SetCellValue(G_objService.SB_MyVal(Arr.Rows(0)(subnum + 1).ToString))

                            Row1Cell1.CellStyle = InStyle5
                        Next
                    End If

                    Row1Cell1 = Nothing
                    Row1Cell1 = OutRow.CreateCell(Brdt.Rows.Count + 1)
                    Row1Cell1.SetCellValue(G_objService.SB_MyVal(Arr.Rows(0)(Brdt.Rows.Count + 1).ToString))
                    Row1Cell1.CellStyle = InStyle5
                End If
            Next
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex

        End Try
        oSheet = Nothing

    End Sub
    ''' <summary>
    ''' Maps currency codes 0 to 15 to three-letter codes; any other value gives an empty string.
    ''' Callers also pass strings, which VB converts implicitly to Integer and which throw if the
    ''' text is not a number.
    ''' </summary>
    Public Function GetCurr(ByVal lnum As Integer) As String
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
            Case Else
                GetCurr = ""
        End Select
    End Function
    ''' <summary>
    ''' Maps account-type codes 0 to 4 to labels and any other value to an empty string. Code 0's
    ''' label begins with a space, which carries into the exported cell text.
    ''' </summary>
    Public Function GetAcc(ByVal lnum As Integer) As String
        Select Case lnum
            Case 0
                GetAcc = " 国内发票"

            Case 1
                GetAcc = "国内专票"

            Case 2
                GetAcc = "海外账单"

            Case 3
                GetAcc = "预收付款"

            Case 4
                GetAcc = "代收代付"

            Case Else
                GetAcc = ""
        End Select
    End Function
End Class
