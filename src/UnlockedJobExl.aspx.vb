Imports Newtonsoft.Json
Imports System.Data
Imports System.Data.SqlClient
Imports NPOI.HSSF.UserModel
Imports System.Text
Imports NPOI.SS.Util
Imports NPOI.SS.UserModel
Imports System.Math
Imports System.Web
Imports System.Web.Security


''' <summary>
''' Builds an Excel (.xls) workbook that summarises fee records with the NPOI HSSF model and streams
''' it to the browser as a download. Page_Load assembles one filter fragment from the request and
''' passes it to both builders, so every query in the page is narrowed the same way. ImPortExcel
''' adds one sheet per cost center, with month totals as a grid. ImPortACCExl then appends one
''' detail sheet listing individual fee rows. Both builders write into the same workbook passed by
''' reference, so sheet order follows call order: summary sheets first, detail sheet last.
''' </summary>
Public Class UnlockedJobExl
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Filter text taken from the MatchSQL request field after SB_Base64Decode; Page_Load later
    ''' URL-decodes it and runs it through SB_CheckAttSQL before use.
    ''' </summary>
    Public lSql As String
    ''' <summary>
    ''' Filter text from the StrSQL request field after SB_CheckAttSQL, appended directly after the
    ''' MatchSQL part.
    ''' </summary>
    Public lTSQL As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Emits a script that closes the window that opened this request, so the popup does not
        ' stay open while the file downloads.
        Response.Write("<script>window.close();</script>")
        Dim oWork As New HSSFWorkbook
        lSql = G_objService.SB_Base64Decode(Request("MatchSQL"))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))
        ' The combined fragment is appended verbatim to the end of each WHERE clause in both
        ' builders, so it must be empty or begin with whitespace and a connective such as " and
        ' ...".
        Dim exlparam As String = G_objService.SB_CheckAttSQL(System.Web.HttpUtility.UrlDecode(lSql)) + lTSQL
        ' Order matters: the per-cost-center sheets are created first, then the detail sheet,
        ' which gives the tab order in the saved file. An exception rethrown by either builder is
        ' not caught here, so no file is sent.
        ImPortExcel(exlparam, oWork)
        ImPortACCExl(exlparam, oWork)
        Dim newfilename As String
        ' Download file name, which translates to "unlocked JOB paid".
        newfilename = "未锁JOB已付款.xls"
        If oWork Is Nothing Then
            Exit Sub
        End If
        Try
            Response.Clear()
            ' Clears anything already buffered, so only the workbook bytes and these headers make
            ' up the response.
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The name is UTF-8 URL-encoded so that its Chinese characters survive in the header.
            Response.AddHeader("Content-Disposition", "attachment;filename=" &
                                        System.Web.HttpUtility.UrlEncode(newfilename,
                                         System.Text.Encoding.UTF8))
            ' Serialises the whole HSSF workbook in binary .xls format straight into the response
            ' stream.
            oWork.Write(Response.OutputStream)
            Response.Flush()
            ' After the flush, suppresses the rest of the page's output so that no page markup is
            ' appended to the file bytes.
            Response.SuppressContent = True
        Catch ex As Exception
            ' Errors while writing are only logged, so the client may receive a partial or empty
            ' download.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        oWork = Nothing
    End Sub
    ''' <summary>
    ''' Adds one sheet per distinct cost center among confirmed, fully settled, non-internal
    ''' accounts on bills whose MBLCloseFlag is 0. Each sheet has a title row, a header row of
    ''' year-month columns, one data row per row key from Sqlx, and a closing total row. With N
    ''' distinct months for a cost center, the columns are: 0 for the row key, 1..N for the months,
    ''' and N+1 for the total.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        ' Column 0 is the cost center code and column 1 is its profit center name; the loop below
        ' uses both of them to name the sheet and to filter.
        Dim pSqla As String = "  select distinct Costcenter,MTProfitCenter.ProfitCenterNameC  from SvcHBill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo=SvcAccount.Costcenter where SvcHBill.MBLCloseFlag=0"
        pSqla = pSqla + "and SvcAccount.CreditDebitType=0 and SvcAccount.ConfirmFlag=1 and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<=0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3"
        ' The caller's fragment narrows which cost centers get a sheet. The same fragment is
        ' appended to every per-sheet query, so the sheet list and its contents stay consistent.
        pSqla = pSqla + strAttSQL
        Dim mySql As System.Data.DataTable = G_objService.DB_ExecSelectSQLTable(pSqla, False)
        If mySql.Rows.Count > 0 Then

            For i = 0 To mySql.Rows.Count - 1
                Dim sheetName As String = mySql.Rows(i)(1).ToString
                ' NPOI rejects duplicate sheet names, and a blank name is not usable, so the code
                ' code is appended in those cases. For example, two cost centers sharing a profit
                ' center name get "Name" and "NameCODE".
                If sheetName.Trim() = "" OrElse oWork.GetSheet(sheetName) IsNot Nothing Then
                    sheetName = sheetName & mySql.Rows(i)(0).ToString
                End If
                Dim osheet As ISheet = oWork.CreateSheet(sheetName)

                Dim orow0 As IRow = osheet.CreateRow(0)
                ' Height is in twips, so 960 gives a 48-point title row.
                orow0.Height = 960
                Dim ostyle As ICellStyle = oWork.CreateCellStyle()
                ostyle.Alignment = HorizontalAlignment.CENTER
                ostyle.VerticalAlignment = VerticalAlignment.CENTER
                ostyle.WrapText = True
                Dim ofont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                ofont.Boldweight = System.Int16.MaxValue
                ' FontHeight is in twentieths of a point, so 18 * 15 = 270 gives 13.5-point text.
                ofont.FontHeight = 18 * 15
                ofont.FontName = "Arial Black"
                ostyle.SetFont(ofont)
                ' Lists each distinct (year, month) of SvcHBill.MakingDate for this cost center,
                ' and the rows after it are built from this list. Its row count N drives the
                ' number of month columns, the title merge width and the column indexes everywhere
                ' below.
                Dim Sqla As String = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"
                Sqla = Sqla + "  from SvcHBill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID where SvcHBill.MBLCloseFlag=0  "
                ' The MakingDate > '1900-01-01' condition drops placeholder dates, so they do not
                ' produce a month column.
                Sqla = Sqla + "  and SvcAccount.CreditDebitType=0 and SvcAccount.ConfirmFlag=1 and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<=0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3    and SvcHBill.MakingDate>'1900-01-01' and svcaccount.Costcenter='" & mySql.Rows(i)(0).ToString & "'" + strAttSQL
                Dim mySql2 As System.Data.DataTable = G_objService.DB_ExecSelectSQLTable(Sqla, False)
                If mySql2.Rows.Count > 0 Then

                    ' Widths are set for columns 0..N+2, one column more than the N+2 columns that
                    ' are used. With no months, no widths are set.
                    For o = 0 To mySql2.Rows.Count + 2

                        ' Width is in 1/256 of a character, so 15 * 300 = 4500 is roughly 17.5
                        ' characters.
                        osheet.SetColumnWidth(o, 15 * 300)
                    Next
                End If
                Dim objTime As DataTable = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MakingDate),MAX(SvcHBill.MakingDate) from SvcHBill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID where SvcHBill.MBLCloseFlag=0   and SvcAccount.CreditDebitType=0 and SvcAccount.ConfirmFlag=1 and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<=0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3 and  SvcHBill.MakingDate>'1900-01-01' and svcaccount.Costcenter='" & mySql.Rows(i)(0).ToString & "'" + strAttSQL, False)
                ' Merges row 0 from column 0 to column N+1, so the title spans the key, month and
                ' total columns. With N = 3 it covers columns 0 to 4.
                osheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, mySql2.Rows.Count + 1))
                Dim ocell As ICell = orow0.CreateCell(0)
                ocell.SetCellValue("未锁JOB已付款")
                ocell.CellStyle = ostyle
                ' Freezes the first two rows (title and header) and the first two columns while
                ' scrolling.
                osheet.CreateFreezePane(2, 2, 2, 2)
                Dim Sstyle As ICellStyle = oWork.CreateCellStyle()
                Dim Sfont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                Sstyle.Alignment = HorizontalAlignment.CENTER
                Sstyle.VerticalAlignment = VerticalAlignment.CENTER
                Sstyle.WrapText = True
                Sstyle.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
                Sstyle.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
                Sstyle.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
                Sstyle.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
                Sfont.Boldweight = System.Int16.MaxValue
                Sfont.FontHeight = 10 * 20
                Sfont.FontName = "Arial"
                Sstyle.SetFont(Sfont)
                orow0 = Nothing
                orow0 = osheet.CreateRow(1)
                ' Row 1 is the header row and is 60 points tall (1200 twips); its first cell is
                ' the "bill month" label.
                orow0.Height = 20 * 60
                ocell = Nothing
                ocell = orow0.CreateCell(0)
                ocell.SetCellValue("账单月份")
                ocell.CellStyle = Sstyle

                Dim Sqlb As String = ""
                If mySql2.Rows.Count > 0 Then
                    For n = 0 To mySql2.Rows.Count - 1
                        Dim MMY As String = ""

                        ' Zero-pads single-digit months so that each header is year digits
                        ' followed by two month digits. Month 7 yields the year followed by "07",
                        ' and month 12 yields the year followed by "12".
                        If G_objService.SB_MyVal(mySql2.Rows(n)(1)) < 10 Then
                            MMY = G_objService.SB_MyVal(mySql2.Rows(n)(0).ToString) & "0" & G_objService.SB_MyVal(mySql2.Rows(n)(1).ToString)
                        Else
                            MMY = G_objService.SB_MyVal(mySql2.Rows(n)(0).ToString) & G_objService.SB_MyVal(mySql2.Rows(n)(1).ToString)
                        End If
                        ' Adds one conditional SUM per month, in the same order as the header
                        ' cells. Each sum adds TotalFeeAmount times ExchangeRate, or times 1 when
                        ' the rate is not positive, so an amount of 100 at rate 0 counts as 100.
                        ' The trailing comma is always followed by the total SUM in Sqlx and Sqly.
                        Sqlb = Sqlb & "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(mySql2.Rows(n)(0).ToString) & " and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(mySql2.Rows(n)(1).ToString) & " then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end),"
                        ocell = Nothing
                        ocell = orow0.CreateCell(n + 1)
                        ocell.SetCellValue(MMY)
                        ocell.CellStyle = Sstyle
                    Next
                End If

                ocell = Nothing
                ' The total header goes at column N+1, right after the last month column; with no
                ' months it lands in column 1.
                ocell = orow0.CreateCell(mySql2.Rows.Count + 1)
                ocell.SetCellValue("合计")
                ocell.CellStyle = Sstyle
                Dim Sqlx As String
                ' The result columns are 0 for the row key, 1..N for the month sums in Sqlb order,
                ' and N+1 for the overall sum; the writing loop reads them by these positions. The
                ' key is the first seven characters of the style-120 date (year-month), cut to the
                ' right five and with the dash removed: the last two year digits followed by two
                ' month digits.
                Sqlx = "select REPLACE( RIGHT( CONVERT(varchar(7),SvcAccount.MakingDate,120),5),'-','')," & Sqlb
                Sqlx = Sqlx & "SUM(SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end)) from SvcHBill  "
                Sqlx = Sqlx & "  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID where SvcHBill.MBLCloseFlag=0 and SvcAccount.CreditDebitType=0 and SvcAccount.ConfirmFlag=1 and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<=0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3  and svcaccount.Costcenter='" & mySql.Rows(i)(0).ToString & "'"
                Sqlx = Sqlx & strAttSQL
                ' Groups by the month key of SvcAccount.MakingDate, while the month columns test
                ' SvcHBill.MakingDate. A row therefore holds the amounts whose account month
                ' equals its key, spread across the bill-month columns.
                Sqlx = Sqlx & "  group by svcaccount.Costcenter,REPLACE( RIGHT( CONVERT(varchar(7),SvcAccount.MakingDate,120),5),'-','')"
                Dim Fstyle As ICellStyle = oWork.CreateCellStyle()
                Dim Ffont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                Fstyle.Alignment = HorizontalAlignment.CENTER
                Fstyle.VerticalAlignment = VerticalAlignment.CENTER
                Fstyle.WrapText = True
                Ffont.Boldweight = System.Int16.MaxValue
                Ffont.FontHeight = 10 * 20
                Ffont.FontName = "Arial"
                Fstyle.SetFont(Ffont)
                Dim Fstyle2 As ICellStyle = oWork.CreateCellStyle()
                ' Built-in "0.00" format for the amount cells, so they show two decimals while
                ' keeping their numeric value.
                Fstyle2.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
                Try
                    Dim mySqlx As System.Data.DataTable = G_objService.DB_ExecSelectSQLTable(Sqlx, False)
                    Dim j As Integer = 0
                    ' Uses the same column list as Sqlx but has no GROUP BY, so it returns one row
                    ' of grand totals for the cost center. The empty first column keeps the
                    ' indexes aligned with Sqlx, so m + 1 and N + 1 address the same month and
                    ' total.
                    Dim Sqly As String = "select ''," & Sqlb
                    Sqly = Sqly & "SUM(SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end)) from SvcHBill  "
                    Sqly = Sqly & "  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID where SvcHBill.MBLCloseFlag=0 and SvcAccount.CreditDebitType=0 and SvcAccount.ConfirmFlag=1 and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<=0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType<>3  and svcaccount.Costcenter='" & mySql.Rows(i)(0).ToString & "'"
                    Sqly = Sqly & strAttSQL
                    Dim mySqly As System.Data.DataTable = G_objService.DB_ExecSelectSQLTable(Sqly, False)
                    Dim k As Integer = 0
                    ' Data rows start at sheet row 2, below the title and the header; result row j
                    ' goes to sheet row j + 2.
                    For j = 0 To mySqlx.Rows.Count - 1
                        orow0 = osheet.CreateRow(j + 2)
                        orow0.Height = 20 * 40
                        ocell = Nothing
                        ocell = orow0.CreateCell(0)
                        ocell.SetCellValue(mySqlx.Rows(j)(0).ToString())
                        ocell.CellStyle = Fstyle
                        ' Each month cell takes the SB_MyVal result of column k + 1, so the cell
                        ' holds a number formatted by Fstyle2 rather than text.
                        If mySql2.Rows.Count > 0 Then

                            For k = 0 To mySql2.Rows.Count - 1
                                ocell = Nothing
                                ocell = orow0.CreateCell(k + 1)
                                ocell.SetCellValue(G_objService.SB_MyVal(mySqlx.Rows(j)(k + 1).ToString()))
                                ocell.CellStyle = Fstyle2
                            Next
                        End If
                        ocell = Nothing
                        ocell = orow0.CreateCell(mySql2.Rows.Count + 1)
                        ' The row total comes from the last Sqlx column, N + 1.
                        ocell.SetCellValue(G_objService.SB_MyVal(mySqlx.Rows(j)(mySql2.Rows.Count + 1).ToString()))
                        ocell.CellStyle = Fstyle2
                        ' The grand-total row is written only after the last data row, at sheet
                        ' row j + 3. If Sqlx returns no rows, the sheet has no total row.
                        If j = mySqlx.Rows.Count - 1 Then
                            orow0 = osheet.CreateRow(j + 3)
                            orow0.Height = 20 * 40
                            ocell = Nothing
                            ocell = orow0.CreateCell(0)
                            ocell.SetCellValue("合计：")
                            ocell.CellStyle = Fstyle
                            If mySql2.Rows.Count > 0 Then
                                For m = 0 To mySql2.Rows.Count - 1
                                    ocell = Nothing
                                    ocell = orow0.CreateCell(m + 1)
                                    ocell.SetCellValue(G_objService.SB_MyVal(mySqly.Rows(0)(m + 1).ToString()))
                                    ocell.CellStyle = Fstyle2
                                Next
                            End If
                            ocell = Nothing
                            ocell = orow0.CreateCell(mySql2.Rows.Count + 1)
                            ocell.SetCellValue(G_objService.SB_MyVal(mySqly.Rows(0)(mySql2.Rows.Count + 1).ToString()))
                            ocell.CellStyle = Fstyle2
                        End If

                    Next
                Catch ex As Exception
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    ' After logging, the exception is rethrown, so the whole export stops and
                    ' Page_Load sends no file.
                    Throw ex
                End Try
                osheet = Nothing
            Next


        End If

    End Sub
    ''' <summary>
    ''' Appends a single detail sheet with a fixed layout of 24 columns: a title in row 0, headers
    ''' in row 1 and one row per matching account from row 2 onward. Every value except the currency
    ''' is written as its ToString text, so the amount columns here are text cells, not numbers.
    ''' </summary>
    Public Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)

        ' The sheet name translates to "fee detail sheet"; it is created after the cost-center
        ' sheets, so it appears last in the workbook.
        Dim osheet As ISheet = oWork.CreateSheet("费用详情表")
        Dim orow0 As IRow = osheet.CreateRow(0)
        Dim ostyletime As ICellStyle = oWork.CreateCellStyle()
        Dim ofonttime As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        ostyletime.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        ostyletime.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        ostyletime.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        ostyletime.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        ostyletime.VerticalAlignment = VerticalAlignment.CENTER
        ' The title merge covers only columns 0 to 6, not all 24 columns.
        osheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 6))
        Dim ocell As ICell = orow0.CreateCell(0)
        ocell.SetCellValue("费用数据明细表")
        ocell.CellStyle = ostyletime
        ' All 24 columns (0 to 23) get the same width of 4500 units, about 17.5 characters each.
        osheet.SetColumnWidth(0, 15 * 300)
        osheet.SetColumnWidth(1, 15 * 300)
        osheet.SetColumnWidth(2, 15 * 300)
        osheet.SetColumnWidth(3, 15 * 300)
        osheet.SetColumnWidth(4, 15 * 300)
        osheet.SetColumnWidth(5, 15 * 300)
        osheet.SetColumnWidth(6, 15 * 300)
        osheet.SetColumnWidth(7, 15 * 300)

        osheet.SetColumnWidth(8, 15 * 300)
        osheet.SetColumnWidth(9, 15 * 300)
        osheet.SetColumnWidth(10, 15 * 300)
        osheet.SetColumnWidth(11, 15 * 300)
        osheet.SetColumnWidth(12, 15 * 300)
        osheet.SetColumnWidth(13, 15 * 300)
        osheet.SetColumnWidth(14, 15 * 300)
        osheet.SetColumnWidth(15, 15 * 300)

        osheet.SetColumnWidth(16, 15 * 300)
        osheet.SetColumnWidth(17, 15 * 300)
        osheet.SetColumnWidth(18, 15 * 300)
        osheet.SetColumnWidth(19, 15 * 300)
        osheet.SetColumnWidth(20, 15 * 300)
        osheet.SetColumnWidth(21, 15 * 300)
        osheet.SetColumnWidth(22, 15 * 300)
        osheet.SetColumnWidth(23, 15 * 300)

        Dim ostyle As ICellStyle = oWork.CreateCellStyle()
        Dim ofont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        ostyle.Alignment = HorizontalAlignment.CENTER
        ostyle.VerticalAlignment = VerticalAlignment.CENTER
        ostyle.WrapText = True
        ostyle.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        ostyle.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        ostyle.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        ostyle.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        ofont.Boldweight = System.Int16.MaxValue
        ofont.FontHeight = 10 * 20
        ofont.FontName = "Arial"
        ostyle.SetFont(ofont)
        orow0 = Nothing
        ' Header row, 60 points tall; the 24 header captions below match, in order, the 24 columns
        ' selected by pSql.
        orow0 = osheet.CreateRow(1)
        orow0.Height = 20 * 60
        ocell = Nothing
        ocell = orow0.CreateCell(0)
        ocell.SetCellValue("工作号")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(1)
        ocell.SetCellValue("业务时间")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(2)
        ocell.SetCellValue("月份")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(3)
        ocell.SetCellValue("结算单位")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(4)
        ocell.SetCellValue("币种")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(5)
        ocell.SetCellValue("已核销金额")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(6)
        ocell.SetCellValue("未核销金额")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(7)
        ocell.SetCellValue("接单分公司")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(8)
        ocell.SetCellValue("操作分公司")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(9)
        ocell.SetCellValue("利润中心")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(10)
        ocell.SetCellValue("业务部门")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(11)
        ocell.SetCellValue("操作部门")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(12)
        ocell.SetCellValue("税务发票号")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(13)
        ocell.SetCellValue("对账日期")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(14)
        ocell.SetCellValue("开票日期")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(15)
        ocell.SetCellValue("核销日期")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(16)
        ocell.SetCellValue("核销单编号")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(17)
        ocell.SetCellValue("费用名称")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(18)
        ocell.SetCellValue("应收")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(19)
        ocell.SetCellValue("应付")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(20)
        ocell.SetCellValue("本位币应收")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(21)
        ocell.SetCellValue("本位币应付")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(22)
        ocell.SetCellValue("锁定日期")
        ocell.CellStyle = ostyle
        ocell = Nothing
        ocell = orow0.CreateCell(23)
        ocell.SetCellValue("备注")
        ocell.CellStyle = ostyle
        Dim pstyle As ICellStyle = oWork.CreateCellStyle()
        Dim pfont As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        pstyle.Alignment = HorizontalAlignment.CENTER
        pstyle.VerticalAlignment = VerticalAlignment.CENTER
        pstyle.WrapText = True
        pfont.Boldweight = System.Int16.MaxValue
        pfont.FontHeight = 10 * 20
        pfont.FontName = "Arial"
        pstyle.SetFont(pfont)
        Dim pSql As String
        ' Column 1 is the business date: ETDDate when ImExType is 0, otherwise MakingDate when
        ' airseatype is 3, otherwise ETADate. Style 23 renders this date as yyyy-mm-dd. Column 2
        ' takes the first seven characters of the style-21 form of the same date, which is the
        ' year-month.
        pSql = "select MasterCode,Convert(varchar(100),(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),23),left(convert(varchar,(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),21),7),obj.ObjectNameC, SvcAccount.CurrencyType, "
        pSql = pSql + " (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC,cosse.SectionNameC, MTSection.SectionNameC,ses.SectionNameC, SvcAccount.InvoiceCode, SvcAccount.FinOverDate, SvcAccount.PrintDate, SvcAccount.OverDate,dbo.Fun_FMSFinvoercode(SvcAccount.AccountID) , MTFeeType.FeeTypeNameC, "
        ' Columns 18 and 19 split TotalFeeAmount by CreditDebitType (1 goes to receivable, 0 to
        ' payable). Columns 20 and 21 apply the rate in the same way, falling back to 1 when it is
        ' not positive: 100 at rate 7 gives 700. The WHERE clause keeps only CreditDebitType 0, so
        ' columns 18 and 20 come out as 0.
        pSql = pSql + "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end),"
        pSql = pSql + " SvcHBill.MBLClosedate,SvcOrderFee.OrderFeeNote from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        pSql = pSql + "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTSection cosse on cosse.SectionNo=svcaccount.Costcenter"
        ' Unlike ImPortExcel, this filter does not test MBLCloseFlag or AccountType; instead it
        ' excludes deleted bills and non-positive HBillID values. The inner joins also require a
        ' matching order-customer row.
        pSql = pSql + " where  SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 and SvcAccount.CreditDebitType=0 and SvcAccount.ConfirmFlag=1 and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<=0 and SvcAccount.InnerFeeType<>2 "
        pSql = pSql + strAttSQL
        ' Uses the same caller fragment as the summary sheets, appended right after the last
        ' condition.
        Dim mySql As System.Data.DataTable = G_objService.DB_ExecSelectSQLTable(pSql, False)
        Dim Fstyle2 As ICellStyle = oWork.CreateCellStyle()
        Fstyle2.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Try
            ' Result row m goes to sheet row m + 2. Each column index maps one-to-one to the cell
            ' index, with no reordering.
            For m = 0 To mySql.Rows.Count - 1
                orow0 = osheet.CreateRow(m + 2)
                orow0.Height = 20 * 40
                ocell = Nothing
                ocell = orow0.CreateCell(0)
                ocell.SetCellValue(mySql.Rows(m)(0).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(1)
                ocell.SetCellValue(mySql.Rows(m)(1).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(2)
                ocell.SetCellValue(mySql.Rows(m)(2).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(3)
                ocell.SetCellValue(mySql.Rows(m)(3).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(4)
                ' CInt needs column 4 to hold a numeric text, since an empty value would raise an
                ' error that is logged and rethrown below. GetCurr then turns the code into a
                ' currency label.
                ocell.SetCellValue(GetCurr(CInt(mySql.Rows(m)(4).ToString())))
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(5)
                ' Columns 5 and 6 are the settled amount and the remaining amount (TotalFeeAmount
                ' minus OverFeeAmount). They are written as text, so spreadsheet sums ignore them
                ' unless the cells are converted.
                ocell.SetCellValue(mySql.Rows(m)(5).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(6)
                ocell.SetCellValue(mySql.Rows(m)(6).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(7)
                ocell.SetCellValue(mySql.Rows(m)(7).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(8)
                ocell.SetCellValue(mySql.Rows(m)(8).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(9)
                ocell.SetCellValue(mySql.Rows(m)(9).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(10)
                ocell.SetCellValue(mySql.Rows(m)(10).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(11)
                ocell.SetCellValue(mySql.Rows(m)(11).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(12)
                ocell.SetCellValue(mySql.Rows(m)(12).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(13)
                ocell.SetCellValue(mySql.Rows(m)(13).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(14)
                ocell.SetCellValue(mySql.Rows(m)(14).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(15)
                ocell.SetCellValue(mySql.Rows(m)(15).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(16)
                ocell.SetCellValue(mySql.Rows(m)(16).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(17)
                ocell.SetCellValue(mySql.Rows(m)(17).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(18)
                ocell.SetCellValue(mySql.Rows(m)(18).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(19)
                ocell.SetCellValue(mySql.Rows(m)(19).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(20)
                ocell.SetCellValue(mySql.Rows(m)(20).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(21)
                ocell.SetCellValue(mySql.Rows(m)(21).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(22)
                ocell.SetCellValue(mySql.Rows(m)(22).ToString())
                ocell.CellStyle = pstyle
                ocell = Nothing
                ocell = orow0.CreateCell(23)
                ocell.SetCellValue(mySql.Rows(m)(23).ToString())
                ocell.CellStyle = pstyle
            Next
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        osheet = Nothing
    End Sub
    ''' <summary>
    ''' Maps a currency code to its three-letter label, for example 0 to RMB, 1 to USD and 15 to
    ''' NOK. Any code outside 0 to 15 falls through the Select and yields an empty string.
    ''' </summary>
    Public Function GetCurr(ByVal lnum As Integer) As String
        Dim lTrItem As String = ""
        Select Case lnum
            Case 0
                lTrItem = "RMB"
            Case 1
                lTrItem = "USD"
            Case 2
                lTrItem = "HKD"
            Case 3
                lTrItem = "EUR"
            Case 4
                lTrItem = "JPY"
            Case 5
                lTrItem = "GBP"
            Case 6
                lTrItem = "AUD"
            Case 7
                lTrItem = "SGD"
            Case 8
                lTrItem = "TWD"
            Case 9
                lTrItem = "CHF"
            Case 10
                lTrItem = "SEK"
            Case 11
                lTrItem = "DKK"
            Case 12
                lTrItem = "CAD"
            Case 13
                lTrItem = "ZAR"
            Case 14
                lTrItem = "NZD"
            Case 15
                lTrItem = "NOK"
        End Select
        ' Returns the empty initial value when no Case matched, so unknown codes leave the
        ' currency cell blank rather than failing.
        Return lTrItem
    End Function

End Class
