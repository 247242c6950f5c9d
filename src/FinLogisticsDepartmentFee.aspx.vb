''' <summary>
''' Builds an Excel download of one month's fee figures: each request loads a .xls template, fills
''' cells from database sums and streams the workbook as an attachment. Page_Load reads year-month
''' text from the MatchSQL request value, passes it with the workbook to ImPortExcel, and only after
''' that fill returns clears the response and writes the bytes. Every ImPortExcel method parses that
''' text, sums fee lines for one or two fixed cost centre codes, and writes the sums into fixed rows
''' of one sheet at a column set by the month. They share only the workbook, changed in place.
''' </summary>
Public Class FinLogisticsDepartmentFee
Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the raw MatchSQL request value, for example "201902". It is passed on as strAttSQL.
    ''' </summary>
    Public lSql As String '输入参数
    Public lTSQL As String
    ''' <summary>
    ''' Runs on every request, postbacks included, since there is no IsPostBack check. Each load
    ''' reopens the template, fills it and streams it. Order matters: the fill must finish before
    ''' Response.Clear and Write.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Under ASP.NET's default buffered output, this script text is removed by Response.Clear
        ' further down before the workbook bytes are written.
        Response.Write("<script>window.close();</script>")
        ' The template path is fixed under the SysExclTemple folder of the application base
        ' directory and does not change with the requested year. If the file is missing, OpenRead
        ' throws before any response content is prepared.
        Dim stream As System.IO.FileStream = System.IO.File.OpenRead(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString() + "SysExclTemple\2019预算中硕物流业务部门.xls")
        ' HSSFWorkbook loads the whole .xls template into memory. Every cell write below changes
        ' only this copy; the template file on disk is never written.
        Dim resHssfwk As New NPOI.HSSF.UserModel.HSSFWorkbook(stream)
        ' The workbook already holds the template's content, so the file handle is released here,
        ' before the database work, rather than being held for the rest of the request.
        stream.Close()
        ' Request checks the query string, form, cookies and server variables in that order. The
        ' value is expected as year then month, as in "201902".
        lSql = Request("MatchSQL")
        ' oWork is filled in place and nothing is returned. Only ImPortExcel runs here, so only
        ' the third tab receives figures.
        ImPortExcel(lSql, resHssfwk)
        Dim strFileName As String
        ' The download name is fixed and does not follow the year in MatchSQL.
        strFileName = "2019预算中硕物流业务部门.xls"
        If resHssfwk Is Nothing Then
        Else
            Try
                ' Empties the output buffered so far, so the body starts with the first workbook
                ' byte. Any Response.Write moved below this line would end up inside the
                ' downloaded .xls body.
                Response.Clear()
                ' Tells the browser the body is an Excel file rather than HTML.
                Response.ContentType = "application/x-excel"
                ' This setting applies to text written through Response. Workbook bytes written to
                ' OutputStream are not re-encoded.
                Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
                ' The Chinese file name is percent-encoded as UTF-8 because header values should
                ' hold only ASCII text; "2019" stays as it is. "attachment" makes the browser save
                ' the file rather than display it.
                Response.AddHeader("Content-Disposition", "attachment;filename=" + System.Web.HttpUtility.UrlEncode(strFileName, System.Text.Encoding.UTF8))
                ' Serialises the whole workbook, including the cells filled above, into the
                ' response body.
                resHssfwk.Write(Response.OutputStream)
                ' Sends the headers and the buffered workbook to the client now. After this point
                ' the headers have gone out, so ContentType or Content-Disposition can no longer
                ' be changed.
                Response.Flush()
                ' From here on, content written to Response is not sent to the client, so the
                ' workbook bytes already flushed remain the whole body.
                Response.SuppressContent = True
                Response.Write("<script>parent.G_DialogClose();</script>")
            Catch expe As Exception
                ' The message goes to Sys_WriteDebug under the tag "ex" and is not rethrown, so a
                ' failure while writing ends the request without an error page. Errors from the
                ' template load or the fill step happen before this Try and are not handled here.
                G_objService.Sys_WriteDebug("ex", expe.Message)
            End Try
            ' Drops the local reference once the bytes have been written; nothing later in the
            ' request reads the workbook.
            resHssfwk = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Writes one month's revenue (row 5) and cost (row 10) for cost centre '051' into the third
    ''' tab. Preconditions: strAttSQL holds year then month; the sheet has rows 5 and 10. If the
    ''' query returns no row, nothing is written. Only that month's column changes; other columns keep the
    ''' template's values.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Receives the grouped query result. Cells are read from it by the aliases 主收, 主收拟 and 主成,
        ' so those aliases in the SQL text and the names used below must stay in step.
        Dim dt1 As DataTable
        ' Both are built as text in SQL date-time form from the parsed year and month, and they
        ' feed only strWhere below.
        Dim strBeginDate, strEndDate As String
        ' All three are text slices or derivations of strAttSQL. Every numeric use goes through
        ' Val, so characters that are not digits count as 0 rather than raising an error.
        Dim strPYear, strPMonth1, strCYear As String
        ' GetSheetAt is zero-based, so index 2 is the third tab. If a sheet is inserted or moved
        ' in the template, the figures go to a different tab and no error is raised.
        Dim iSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(2)
        ' Each branch below reassigns dataRow before writing, so a template with no row 0 on this
        ' tab causes no error here: GetRow returns Nothing instead of throwing.
        Dim dataRow As NPOI.SS.UserModel.IRow = iSheet.GetRow(0)
        Dim StyleAlignment As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim StyleAlignment1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment1.WrapText = True
        StyleAlignment1.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        Fontsize1.Boldweight = 32767
        ' FontHeight is measured in twentieths of a point, so 200 gives a 10-point font.
        Fontsize1.FontHeight = 200
        Fontsize1.FontName = "Arial"
        StyleAlignment1.SetFont(Fontsize1)

        Dim StyleAlignment2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment2.WrapText = True
        Fontsize2.Boldweight = 32767
        Fontsize2.FontHeight = 200
        Fontsize2.FontName = "Arial"
        StyleAlignment2.SetFont(Fontsize2)

        Dim blownFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        ' GetBuiltinFormat returns the index of Excel's built-in "0.00" number format, two fixed
        ' decimals, which shows 1234.5 as 1234.50.
        blownFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim blownFormat1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        ' The built-in percent format multiplies by 100 for display, so 0.1234 shows as 12.34%.
        blownFormat1.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' For "201902", strPYear = "2019" and strPMonth1 = "02". Right takes the last two
        ' characters, so "2019-02" gives the same result. "2019-2" gives "-2", which Val reads as
        ' -2.
        strPYear = Left(strAttSQL, 4)
        ' When MatchSQL is absent, Request returns Nothing and Left and Right both give "", so Val
        ' reads year 0 and month 0. The query then asks for month 0, which month() never returns,
        ' the table comes back empty and the early exit below sends the template unchanged.
        strPMonth1 = Right(strAttSQL, 2)
        ' Val stops at the first non-digit and CStr adds no padding: for "201902", 2019 - 1 = 2018
        ' is stored as "2018".
        strCYear = CStr(Val(strPYear) - 1)
        ' The start is 1 January of the requested year at midnight whatever the month, e.g.
        ' "2019-01-01 00:00:00.000" for "201907".
        strBeginDate = strPYear + "-01-01 00:00:00.000"
        strEndDate = ""
        ' Builds the last instant of the requested month. "201904" gives "2019-04-30
        ' 23:59:59.999", "201902" gives "2019-02-28 23:59:59.999", and "202002" gives "2020-02-29
        ' 23:59:59.999". Any year divisible by 4 gets the 29th. A month outside 1 to 12 falls into
        ' the Else branch.
        If Val(strPMonth1) = 1 Or Val(strPMonth1) = 3 Or Val(strPMonth1) = 5 Or Val(strPMonth1) = 7 Or Val(strPMonth1) = 8 Or Val(strPMonth1) = 10 Or Val(strPMonth1) = 12 Then
            ' strPMonth1 goes in as typed, not through Val, so the leading zero from "201901" is
            ' kept: "2019-01-31 23:59:59.999". Only the month test uses Val.
            strEndDate = strPYear + "-" + strPMonth1 + "-31 23:59:59.999"
        ElseIf Val(strPMonth1) = 4 Or Val(strPMonth1) = 6 Or Val(strPMonth1) = 9 Or Val(strPMonth1) = 11 Then
            ' For "201911", Val("11") = 11 matches this branch and gives "2019-11-30
            ' 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-30 23:59:59.999"
        Else
            If Val(strPYear) Mod 4 = 0 Then
                ' For "202402", 2024 Mod 4 = 0, so February ends at "2024-02-29 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-29 23:59:59.999"
            Else
                ' For "201902", 2019 Mod 4 = 3, giving "2019-02-28 23:59:59.999". Input "2019" on
                ' its own gives month text "19", which also lands here as "2019-19-28
                ' 23:59:59.999", and no write branch below matches month 19.
                strEndDate = strPYear + "-" + strPMonth1 + "-28 23:59:59.999"
            End If
        End If
        ' Inside this method the local lsql hides the page field lSql, because Visual Basic names
        ' ignore case. Assigning lsql here leaves the field's MatchSQL text as it was.
        Dim lsql, strWhere As String
        ' Brackets the year to date with inclusive bounds: for "201904" it covers voucherdate from
        ' '2019-01-01 00:00:00.000' to '2019-04-30 23:59:59.999'. The text begins with " and" so
        ' that it can follow an existing WHERE clause.
        strWhere = " and finvoucher.voucherdate>='" & strBeginDate & "'  " + "and finvoucher.voucherdate<='" + strEndDate + "' "

        ' One aggregate row per profit-centre name. 主收 and 主收拟 sum credit minus debit for fee
        ' types containing 5101 and 5102. 主成 and 主成拟 sum debit minus credit for 5401 and 5402.
        ' Example: a 5101 line with credit 1000 and debit 200 adds 800 to 主收, and a 5401 line with
        ' debit 300 and credit 0 adds 300 to 主成. Swapping the operands flips the sign of every
        ' figure written.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' LIKE '%…%' matches the code anywhere in FinFeeTypeNo, not only at the start. The comma
        ' joins work as inner joins. A fee line counts only when its voucher exists with VOverFlag
        ' = 1 and its VouCostCenterNo equals a ProfitCenterNo in MTProfitCenter. Lines matching
        ' none of the four fee codes add 0 to every column.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' This restricts the query to one cost centre code and one calendar month. Year and month
        ' are inserted through Val, so the SQL text gets plain numbers such as 2019 and 2, with no
        ' leading zero. Text in MatchSQL that does not start with digits becomes 0.
        ' ProfitCenterNameC <> '' drops blank names and, under SQL comparison rules, NULL names
        ' too.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='051' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' Returns one row per distinct ProfitCenterNameC that has matching fee lines. If no posted
        ' line matches the cost centre and month, the table has no rows, nothing is written and
        ' the template's values are kept.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' Keep this check ahead of the month branches, because each branch reads Rows(0) with no
        ' guard of its own.
        If dt1.Rows.Count = 0 Then Exit Sub
        ' The month chooses the column, always month + 2: January writes column index 3 (Excel
        ' column D), June index 8 (I), December index 14 (O). Row index 5 is the sixth Excel row
        ' and row index 10 the eleventh. A month outside 1 to 12 matches no branch and writes
        ' nothing.
        If Val(strPMonth1) = 1 Then
            ' GetRow returns Nothing when the template sheet has no row at that index, and the
            ' CreateCell call after it then throws. The template must keep rows 5 and 10 on this
            ' sheet, even if they are empty.
            dataRow = iSheet.GetRow(5)
            ' CreateCell puts a new numeric cell at this column in place of any cell the template
            ' had there. Only Rows(0) is read, so if the query returns more than one profit-centre
            ' name, the other rows are ignored. Val turns the column text into a Double: an empty
            ' value counts as 0, and only the leading numeric part of the text is read.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            ' Row 10 takes the cost figure in the same column as the revenue written just above.
            dataRow = iSheet.GetRow(10)
            ' Only the 主成 sum goes here, as a plain number. With the 5401 example (debit 300,
            ' credit 0), D11 becomes 300.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(5)
            ' February writes E6: a 主收 of 800 and a 主收拟 of 150 give 800 - 150 = 650.
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(5)
            ' ToString renders each summed value as text and Val reads it back. Val treats only
            ' '.' as a decimal point, so "1234.56" becomes 1234.56.
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(5)
            ' April writes G6: 主收 2000 and 主收拟 500 give 1500.
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(5)
            ' A negative difference is written as it is: 主收 100 and 主收拟 400 put -300 in I6.
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(5)
            ' For "201907" the revenue goes to J6, and two lines down the cost goes to J11.
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(5)
            ' August lands in K6. A 主收拟 of 0 leaves 主收 unchanged, e.g. 800 - 0 = 800.
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(5)
            ' October writes M6 here and M11 two lines down.
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(5)
            ' November writes N6 and N11.
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(5)
            ' December, the last branch, writes O6 and O11. Column index 14 is the rightmost any
            ' branch reaches.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If

    End Sub
    ''' <summary>
    ''' Same steps as ImPortExcel, but for cost centre code '055'. It writes the same sheet index
    ''' (2) and the same rows 5 and 10. If both methods run, the later one's figures replace the
    ''' earlier one's in that month's column.
    ''' </summary>
    Private Sub ImPortExcel1(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Holds the '055' result, read by the aliases 主收, 主收拟 and 主成.
        Dim dt1 As DataTable
        Dim strBeginDate, strEndDate As String
        ' Parsed from strAttSQL exactly as in ImPortExcel, so the same input gives the same year,
        ' month and column here.
        Dim strPYear, strPMonth1, strCYear As String
        ' Index 2, the same third tab that ImPortExcel writes.
        Dim iSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(2)
        Dim dataRow As NPOI.SS.UserModel.IRow = iSheet.CreateRow(0)
        Dim StyleAlignment As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim StyleAlignment1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment1.WrapText = True
        StyleAlignment1.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        Fontsize1.Boldweight = 32767
        Fontsize1.FontHeight = 200
        Fontsize1.FontName = "Arial"
        StyleAlignment1.SetFont(Fontsize1)

        Dim StyleAlignment2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment2.WrapText = True
        Fontsize2.Boldweight = 32767
        Fontsize2.FontHeight = 200
        Fontsize2.FontName = "Arial"
        StyleAlignment2.SetFont(Fontsize2)

        Dim blownFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim blownFormat1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat1.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' For "201907", strPYear becomes "2019".
        strPYear = Left(strAttSQL, 4)
        ' For "201907", strPMonth1 becomes "07", and Val turns it into 7 for the tests below.
        strPMonth1 = Right(strAttSQL, 2)
        ' A 2019 request gives strCYear = "2018".
        strCYear = CStr(Val(strPYear) - 1)
        ' "2019-01-01 00:00:00.000" for any month of 2019.
        strBeginDate = strPYear + "-01-01 00:00:00.000"
        strEndDate = ""
        If Val(strPMonth1) = 1 Or Val(strPMonth1) = 3 Or Val(strPMonth1) = 5 Or Val(strPMonth1) = 7 Or Val(strPMonth1) = 8 Or Val(strPMonth1) = 10 Or Val(strPMonth1) = 12 Then
            ' Month 7 takes this branch: "2019-07-31 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-31 23:59:59.999"
        ElseIf Val(strPMonth1) = 4 Or Val(strPMonth1) = 6 Or Val(strPMonth1) = 9 Or Val(strPMonth1) = 11 Then
            ' Month 9 takes this branch: "2019-09-30 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-30 23:59:59.999"
        Else
            If Val(strPYear) Mod 4 = 0 Then
                ' February of 2020 or 2024 reaches this line, since both years divide by 4.
                strEndDate = strPYear + "-" + strPMonth1 + "-29 23:59:59.999"
            Else
                ' February of 2021, 2022 or 2023 gets the 28th here.
                strEndDate = strPYear + "-" + strPMonth1 + "-28 23:59:59.999"
            End If
        End If
        Dim lsql, strWhere As String
        ' For "201907" this frames 1 January to 31 July 2019, with both ends included.
        strWhere = " and finvoucher.voucherdate>='" & strBeginDate & "'  " + "and finvoucher.voucherdate<='" + strEndDate + "' "

        ' The select list has the same aliases in the same order as ImPortExcel's query, and the
        ' branches below look the figures up by alias, so the two texts must change together.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' The cost sums take debit minus credit, the reverse of the revenue sums: a 5401 line with
        ' debit 300 and credit 50 adds 250 to 主成.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' Cost centre '055'; apart from this code, the query is the same as in ImPortExcel.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='055' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' An empty result makes dt1.Rows(0) throw in the branches below.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' Column index = month + 2, on rows 5 and 10 of the third tab.
        If Val(strPMonth1) = 1 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' January cost for '055' goes to D11.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' March cost goes to F11, column index 5.
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' May cost goes to H11, column index 7.
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' July cost goes to J11.
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' October cost goes to M11, column index 12.
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' December cost goes to O11, column index 14.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If

    End Sub
    ''' <summary>
    ''' Same steps as ImPortExcel, for cost centre '056'. Targets the fourth tab (index 3), rows 5
    ''' and 10.
    ''' </summary>
    Private Sub ImPortExcel2(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Holds the '056' result for the fourth tab, read through its first row.
        Dim dt1 As DataTable
        Dim strBeginDate, strEndDate As String
        ' Same parsing as the other fill methods; the tab index and cost centre code are the only
        ' inputs that differ.
        Dim strPYear, strPMonth1, strCYear As String
        ' Zero-based: index 3 is the fourth tab of the template.
        Dim iSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(3)
        Dim dataRow As NPOI.SS.UserModel.IRow = iSheet.CreateRow(0)
        Dim StyleAlignment As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim StyleAlignment1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment1.WrapText = True
        StyleAlignment1.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        Fontsize1.Boldweight = 32767
        Fontsize1.FontHeight = 200
        Fontsize1.FontName = "Arial"
        StyleAlignment1.SetFont(Fontsize1)

        Dim StyleAlignment2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment2.WrapText = True
        Fontsize2.Boldweight = 32767
        Fontsize2.FontHeight = 200
        Fontsize2.FontName = "Arial"
        StyleAlignment2.SetFont(Fontsize2)

        Dim blownFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim blownFormat1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat1.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' For "201803", strPYear becomes "2018".
        strPYear = Left(strAttSQL, 4)
        ' For "201803", strPMonth1 becomes "03"; Val gives 3.
        strPMonth1 = Right(strAttSQL, 2)
        ' "2018" becomes "2017".
        strCYear = CStr(Val(strPYear) - 1)
        ' For "201803" the start is "2018-01-01 00:00:00.000".
        strBeginDate = strPYear + "-01-01 00:00:00.000"
        strEndDate = ""
        If Val(strPMonth1) = 1 Or Val(strPMonth1) = 3 Or Val(strPMonth1) = 5 Or Val(strPMonth1) = 7 Or Val(strPMonth1) = 8 Or Val(strPMonth1) = 10 Or Val(strPMonth1) = 12 Then
            ' For "201803": "2018-03-31 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-31 23:59:59.999"
        ElseIf Val(strPMonth1) = 4 Or Val(strPMonth1) = 6 Or Val(strPMonth1) = 9 Or Val(strPMonth1) = 11 Then
            ' For "201804": "2018-04-30 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-30 23:59:59.999"
        Else
            If Val(strPYear) Mod 4 = 0 Then
                ' For "201602": 2016 Mod 4 = 0, so "2016-02-29 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-29 23:59:59.999"
            Else
                ' For "201802": 2018 Mod 4 = 2, so "2018-02-28 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-28 23:59:59.999"
            End If
        End If
        ' A fresh local lsql per method, so no SQL text carries over from one fill method to
        ' another.
        Dim lsql, strWhere As String
        ' For "201803" this spans 2018-01-01 00:00:00.000 to 2018-03-31 23:59:59.999.
        strWhere = " and finvoucher.voucherdate>='" & strBeginDate & "'  " + "and finvoucher.voucherdate<='" + strEndDate + "' "
        ' Starts the query text from scratch. Only the cost centre code appended two statements
        ' later differs from the other fill methods.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' Appends the two cost sums, then the joins on VoucherID and on ProfitCenterNo =
        ' VouCostCenterNo.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' Cost centre '056'; year and month reach the SQL as numbers via Val.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='056' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' At least one row is required; Rows(0) is read unconditionally below.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' Month 1 to 12 maps to column index 3 to 14; no other month writes anything.
        If Val(strPMonth1) = 1 Then
            ' The fourth tab must already contain row index 5; otherwise GetRow returns Nothing
            ' and the next call throws.
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' January cost for '056' goes to D11 on the fourth tab.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' March cost goes to F11.
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' June cost goes to I11, column index 8.
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' September cost goes to L11, column index 11.
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' December cost goes to O11.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If

    End Sub
    ''' <summary>
    ''' Fills the fifth tab (index 4) for two cost centres. Code '052' goes to rows 5 and 10, then
    ''' code '057' goes to rows 25 and 30. Both queries must return at least one row. If the second
    ''' is empty, the throw discards the cells already written for '052', because nothing is
    ''' downloaded.
    ''' </summary>
    Private Sub ImPortExcel3(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Assigned twice in this method, first for '052' and then for '057'.
        Dim dt1 As DataTable
        Dim strBeginDate, strEndDate As String
        ' Parsed once and used for both cost centres, so both blocks always land in the same month
        ' column.
        Dim strPYear, strPMonth1, strCYear As String
        ' Index 4 is the fifth tab; both cost centre blocks below write to it.
        Dim iSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(4)
        Dim dataRow As NPOI.SS.UserModel.IRow = iSheet.CreateRow(0)
        Dim StyleAlignment As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim StyleAlignment1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment1.WrapText = True
        StyleAlignment1.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        Fontsize1.Boldweight = 32767
        Fontsize1.FontHeight = 200
        Fontsize1.FontName = "Arial"
        StyleAlignment1.SetFont(Fontsize1)

        Dim StyleAlignment2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment2.WrapText = True
        Fontsize2.Boldweight = 32767
        Fontsize2.FontHeight = 200
        Fontsize2.FontName = "Arial"
        StyleAlignment2.SetFont(Fontsize2)

        Dim blownFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim blownFormat1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat1.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' For "202005", strPYear becomes "2020".
        strPYear = Left(strAttSQL, 4)
        ' For "202005", strPMonth1 becomes "05"; Val gives 5.
        strPMonth1 = Right(strAttSQL, 2)
        ' "2020" becomes "2019".
        strCYear = CStr(Val(strPYear) - 1)
        ' For "202005" the start is "2020-01-01 00:00:00.000".
        strBeginDate = strPYear + "-01-01 00:00:00.000"
        strEndDate = ""
        If Val(strPMonth1) = 1 Or Val(strPMonth1) = 3 Or Val(strPMonth1) = 5 Or Val(strPMonth1) = 7 Or Val(strPMonth1) = 8 Or Val(strPMonth1) = 10 Or Val(strPMonth1) = 12 Then
            ' For "202005": "2020-05-31 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-31 23:59:59.999"
        ElseIf Val(strPMonth1) = 4 Or Val(strPMonth1) = 6 Or Val(strPMonth1) = 9 Or Val(strPMonth1) = 11 Then
            ' For "202006": "2020-06-30 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-30 23:59:59.999"
        Else
            If Val(strPYear) Mod 4 = 0 Then
                ' For "202002": 2020 Mod 4 = 0, so "2020-02-29 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-29 23:59:59.999"
            Else
                ' For "202102": 2021 Mod 4 = 1, so "2021-02-28 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-28 23:59:59.999"
            End If
        End If
        Dim lsql, strWhere As String
        ' For "202005" this spans 2020-01-01 00:00:00.000 to 2020-05-31 23:59:59.999.
        strWhere = " and finvoucher.voucherdate>='" & strBeginDate & "'  " + "and finvoucher.voucherdate<='" + strEndDate + "' "
        ' The first of two queries in this method, for '052'. The aliases must match the names the
        ' branches read.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' The cost columns and the join and VOverFlag filters are the same as in every other fill
        ' method.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' First cost centre on this sheet, '052'.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='052' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' Result for '052'; it must have a row before the branches below read Rows(0).
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' The '052' figures go to rows 5 and 10, column index month + 2.
        If Val(strPMonth1) = 1 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' January cost for '052' goes to D11 of the fifth tab.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' March cost for '052' goes to F11.
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' June cost for '052' goes to I11.
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' September cost for '052' goes to L11.
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' December cost for '052' goes to O11. The '057' block below writes other rows, so
            ' both survive in the same column.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If
        ' Same query text as above, with only the cost centre code changed. dt1 is reassigned
        ' here, so all reads of the first result must stay above this line.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' The same cost sums for the second query. The WHERE text differs from the first only in
        ' the cost centre code appended next.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' Second cost centre on this sheet, '057'. The filters are otherwise identical to the
        ' first query.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='057' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' Result for '057'; an empty table throws in the branches below.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        If Val(strPMonth1) = 1 Then
            ' Second block on this sheet: row index 25 is Excel row 26 and row index 30 is Excel
            ' row 31. The column rule is the same, month + 2. The template must have both rows.
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            ' Row index 30 is the cost line of the second block, twenty rows below the first
            ' block's row 10.
            dataRow = iSheet.GetRow(30)
            ' January cost for '057' goes to D31, directly under the '052' cost in D11 by twenty
            ' rows.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            ' March cost for '057' goes to F31.
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            ' June cost for '057' goes to I31.
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            ' September cost for '057' goes to L31.
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            ' December cost for '057' goes to O31.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If
    End Sub
    ''' <summary>
    ''' Fills the sixth tab (index 5) for two cost centres. Code '048' goes to rows 5 and 10, then
    ''' code '030' goes to rows 25 and 30. Both queries need at least one row.
    ''' </summary>
    Private Sub ImPortExcel4(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Holds first the '048' result and later the '030' result.
        Dim dt1 As DataTable
        Dim strBeginDate, strEndDate As String
        ' Parsed once for both cost centres on the sixth tab.
        Dim strPYear, strPMonth1, strCYear As String
        ' Index 5 is the sixth tab of the template.
        Dim iSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(5)
        Dim dataRow As NPOI.SS.UserModel.IRow = iSheet.CreateRow(0)
        Dim StyleAlignment As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim StyleAlignment1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment1.WrapText = True
        StyleAlignment1.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        Fontsize1.Boldweight = 32767
        Fontsize1.FontHeight = 200
        Fontsize1.FontName = "Arial"
        StyleAlignment1.SetFont(Fontsize1)

        Dim StyleAlignment2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment2.WrapText = True
        Fontsize2.Boldweight = 32767
        Fontsize2.FontHeight = 200
        Fontsize2.FontName = "Arial"
        StyleAlignment2.SetFont(Fontsize2)

        Dim blownFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim blownFormat1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat1.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' For "201910", strPYear becomes "2019".
        strPYear = Left(strAttSQL, 4)
        ' For "201910", strPMonth1 becomes "10"; Val gives 10.
        strPMonth1 = Right(strAttSQL, 2)
        ' "2019" becomes "2018".
        strCYear = CStr(Val(strPYear) - 1)
        ' For "201910" the start is "2019-01-01 00:00:00.000".
        strBeginDate = strPYear + "-01-01 00:00:00.000"
        strEndDate = ""
        If Val(strPMonth1) = 1 Or Val(strPMonth1) = 3 Or Val(strPMonth1) = 5 Or Val(strPMonth1) = 7 Or Val(strPMonth1) = 8 Or Val(strPMonth1) = 10 Or Val(strPMonth1) = 12 Then
            ' For "201910": "2019-10-31 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-31 23:59:59.999"
        ElseIf Val(strPMonth1) = 4 Or Val(strPMonth1) = 6 Or Val(strPMonth1) = 9 Or Val(strPMonth1) = 11 Then
            ' For "201906": "2019-06-30 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-30 23:59:59.999"
        Else
            If Val(strPYear) Mod 4 = 0 Then
                ' For "202802": 2028 Mod 4 = 0, so "2028-02-29 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-29 23:59:59.999"
            Else
                ' For "202302": 2023 Mod 4 = 3, so "2023-02-28 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-28 23:59:59.999"
            End If
        End If
        Dim lsql, strWhere As String
        ' For "201910" this spans 2019-01-01 00:00:00.000 to 2019-10-31 23:59:59.999.
        strWhere = " and finvoucher.voucherdate>='" & strBeginDate & "'  " + "and finvoucher.voucherdate<='" + strEndDate + "' "
        ' First of the two queries on this tab, for '048'.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' Cost columns use debit minus credit: debit 500 and credit 120 add 380 to 主成.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' First cost centre on this sheet, '048'.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='048' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' Result for '048'; Rows(0) is read below without a row-count check.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' '048' writes rows 5 and 10, column index month + 2.
        If Val(strPMonth1) = 1 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' January cost for '048' goes to D11 of the sixth tab.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' April cost for '048' goes to G11.
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' July cost for '048' goes to J11.
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' October cost for '048' goes to M11.
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' December cost for '048' goes to O11.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If
        ' Query repeated for the second cost centre; dt1 is reassigned, so nothing below reads the
        ' '048' result.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' Same cost sums for the '030' query that follows.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' Second cost centre on this sheet, '030'.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='030' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' Result for '030'; an empty table stops the fill with an exception.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        If Val(strPMonth1) = 1 Then
            ' '030' writes rows 25 and 30 (Excel rows 26 and 31), in the same month column as the
            ' first block.
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            ' Second block's cost line, row index 30.
            dataRow = iSheet.GetRow(30)
            ' January cost for '030' goes to D31.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            ' April cost for '030' goes to G31.
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            ' July cost for '030' goes to J31.
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            ' October cost for '030' goes to M31.
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(25)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(30)
            ' December cost for '030' goes to O31, the last write of this method.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If
    End Sub
    ''' <summary>
    ''' Same steps as ImPortExcel, for cost centre '050' on the seventh tab (index 6), rows 5 and
    ''' 10.
    ''' </summary>
    Private Sub ImPortExcel5(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Holds the '050' result for the seventh tab.
        Dim dt1 As DataTable
        Dim strBeginDate, strEndDate As String
        ' Same parsing as the other fill methods.
        Dim strPYear, strPMonth1, strCYear As String
        ' Index 6 is the seventh tab of the template.
        Dim iSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(6)
        Dim dataRow As NPOI.SS.UserModel.IRow = iSheet.CreateRow(0)
        Dim StyleAlignment As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim StyleAlignment1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment1.WrapText = True
        StyleAlignment1.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        Fontsize1.Boldweight = 32767
        Fontsize1.FontHeight = 200
        Fontsize1.FontName = "Arial"
        StyleAlignment1.SetFont(Fontsize1)

        Dim StyleAlignment2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment2.WrapText = True
        Fontsize2.Boldweight = 32767
        Fontsize2.FontHeight = 200
        Fontsize2.FontName = "Arial"
        StyleAlignment2.SetFont(Fontsize2)

        Dim blownFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim blownFormat1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat1.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' For "202108", strPYear becomes "2021".
        strPYear = Left(strAttSQL, 4)
        ' For "202108", strPMonth1 becomes "08"; Val gives 8.
        strPMonth1 = Right(strAttSQL, 2)
        ' "2021" becomes "2020".
        strCYear = CStr(Val(strPYear) - 1)
        ' For "202108" the start is "2021-01-01 00:00:00.000".
        strBeginDate = strPYear + "-01-01 00:00:00.000"
        strEndDate = ""
        If Val(strPMonth1) = 1 Or Val(strPMonth1) = 3 Or Val(strPMonth1) = 5 Or Val(strPMonth1) = 7 Or Val(strPMonth1) = 8 Or Val(strPMonth1) = 10 Or Val(strPMonth1) = 12 Then
            ' For "202108": "2021-08-31 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-31 23:59:59.999"
        ElseIf Val(strPMonth1) = 4 Or Val(strPMonth1) = 6 Or Val(strPMonth1) = 9 Or Val(strPMonth1) = 11 Then
            ' For "202111": "2021-11-30 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-30 23:59:59.999"
        Else
            If Val(strPYear) Mod 4 = 0 Then
                ' For "203202": 2032 Mod 4 = 0, so the 29th.
                strEndDate = strPYear + "-" + strPMonth1 + "-29 23:59:59.999"
            Else
                ' For "202102": 2021 Mod 4 = 1, so "2021-02-28 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-28 23:59:59.999"
            End If
        End If
        Dim lsql, strWhere As String
        ' For "202108" this spans 2021-01-01 00:00:00.000 to 2021-08-31 23:59:59.999.
        strWhere = " and finvoucher.voucherdate>='" & strBeginDate & "'  " + "and finvoucher.voucherdate<='" + strEndDate + "' "
        ' Query for '050', with the same aliases the branches below read.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' Same cost sums and join filters as the other fill methods.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' Cost centre '050'.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='050' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' Needs at least one row, because Rows(0) is read below.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' Column index = month + 2 on rows 5 and 10. For example, month 7 writes column index 9
        ' (Excel column J).
        If Val(strPMonth1) = 1 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' January cost for '050' goes to D11 of the seventh tab.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' April cost goes to G11.
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' July cost goes to J11.
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' October cost goes to M11.
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' December cost goes to O11.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If

    End Sub
    ''' <summary>
    ''' Same steps as ImPortExcel, for cost centre '059' on the ninth tab (index 8), rows 5 and 10.
    ''' </summary>
    Private Sub ImPortExcel7(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Holds the '059' result for the ninth tab.
        Dim dt1 As DataTable
        Dim strBeginDate, strEndDate As String
        ' Same parsing as the other fill methods.
        Dim strPYear, strPMonth1, strCYear As String
        ' Index 8 is the ninth tab of the template.
        Dim iSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(8)
        Dim dataRow As NPOI.SS.UserModel.IRow = iSheet.CreateRow(0)
        Dim StyleAlignment As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim StyleAlignment1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment1.WrapText = True
        StyleAlignment1.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        Fontsize1.Boldweight = 32767
        Fontsize1.FontHeight = 200
        Fontsize1.FontName = "Arial"
        StyleAlignment1.SetFont(Fontsize1)

        Dim StyleAlignment2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment2.WrapText = True
        Fontsize2.Boldweight = 32767
        Fontsize2.FontHeight = 200
        Fontsize2.FontName = "Arial"
        StyleAlignment2.SetFont(Fontsize2)

        Dim blownFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim blownFormat1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat1.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' For "201712", strPYear becomes "2017".
        strPYear = Left(strAttSQL, 4)
        ' For "201712", strPMonth1 becomes "12"; Val gives 12.
        strPMonth1 = Right(strAttSQL, 2)
        ' "2017" becomes "2016".
        strCYear = CStr(Val(strPYear) - 1)
        ' For "201712" the start is "2017-01-01 00:00:00.000".
        strBeginDate = strPYear + "-01-01 00:00:00.000"
        strEndDate = ""
        If Val(strPMonth1) = 1 Or Val(strPMonth1) = 3 Or Val(strPMonth1) = 5 Or Val(strPMonth1) = 7 Or Val(strPMonth1) = 8 Or Val(strPMonth1) = 10 Or Val(strPMonth1) = 12 Then
            ' For "201712": "2017-12-31 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-31 23:59:59.999"
        ElseIf Val(strPMonth1) = 4 Or Val(strPMonth1) = 6 Or Val(strPMonth1) = 9 Or Val(strPMonth1) = 11 Then
            ' For "201709": "2017-09-30 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-30 23:59:59.999"
        Else
            If Val(strPYear) Mod 4 = 0 Then
                ' For "201202": 2012 Mod 4 = 0, so "2012-02-29 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-29 23:59:59.999"
            Else
                ' For "201702": 2017 Mod 4 = 1, so "2017-02-28 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-28 23:59:59.999"
            End If
        End If
        Dim lsql, strWhere As String
        ' For "201712" this spans the whole of 2017, from 2017-01-01 00:00:00.000 to 2017-12-31
        ' 23:59:59.999.
        strWhere = " and finvoucher.voucherdate>='" & strBeginDate & "'  " + "and finvoucher.voucherdate<='" + strEndDate + "' "
        ' Query for '059'; the select list matches the other fill methods'.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' Cost columns and the VOverFlag = 1 filter are as in ImPortExcel.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' Cost centre '059'.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='059' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' An empty result throws at Rows(0) in the branches below.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' Column index = month + 2 on rows 5 and 10 of the ninth tab.
        If Val(strPMonth1) = 1 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' January cost for '059' goes to D11 of the ninth tab.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' April cost goes to G11.
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' July cost goes to J11.
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' October cost goes to M11.
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' December cost goes to O11.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If
    End Sub
    ''' <summary>
    ''' Same steps as ImPortExcel, for cost centre '060' on the tenth tab (index 9), rows 5 and 10.
    ''' </summary>
    Private Sub ImPortExcel8(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Holds the '060' result for the tenth tab.
        Dim dt1 As DataTable
        Dim strBeginDate, strEndDate As String
        ' Same parsing as the other fill methods.
        Dim strPYear, strPMonth1, strCYear As String
        ' Index 9 is the tenth tab of the template.
        Dim iSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(9)
        Dim dataRow As NPOI.SS.UserModel.IRow = iSheet.CreateRow(0)
        Dim StyleAlignment As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim StyleAlignment1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment1.WrapText = True
        StyleAlignment1.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        Fontsize1.Boldweight = 32767
        Fontsize1.FontHeight = 200
        Fontsize1.FontName = "Arial"
        StyleAlignment1.SetFont(Fontsize1)

        Dim StyleAlignment2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment2.WrapText = True
        Fontsize2.Boldweight = 32767
        Fontsize2.FontHeight = 200
        Fontsize2.FontName = "Arial"
        StyleAlignment2.SetFont(Fontsize2)

        Dim blownFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim blownFormat1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat1.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' For "202204", strPYear becomes "2022".
        strPYear = Left(strAttSQL, 4)
        ' For "202204", strPMonth1 becomes "04"; Val gives 4.
        strPMonth1 = Right(strAttSQL, 2)
        ' "2022" becomes "2021".
        strCYear = CStr(Val(strPYear) - 1)
        ' For "202204" the start is "2022-01-01 00:00:00.000".
        strBeginDate = strPYear + "-01-01 00:00:00.000"
        strEndDate = ""
        If Val(strPMonth1) = 1 Or Val(strPMonth1) = 3 Or Val(strPMonth1) = 5 Or Val(strPMonth1) = 7 Or Val(strPMonth1) = 8 Or Val(strPMonth1) = 10 Or Val(strPMonth1) = 12 Then
            ' For "202201": "2022-01-31 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-31 23:59:59.999"
        ElseIf Val(strPMonth1) = 4 Or Val(strPMonth1) = 6 Or Val(strPMonth1) = 9 Or Val(strPMonth1) = 11 Then
            ' For "202204": "2022-04-30 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-30 23:59:59.999"
        Else
            If Val(strPYear) Mod 4 = 0 Then
                ' For "202402": 2024 Mod 4 = 0, so the 29th.
                strEndDate = strPYear + "-" + strPMonth1 + "-29 23:59:59.999"
            Else
                ' For "202202": 2022 Mod 4 = 2, so "2022-02-28 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-28 23:59:59.999"
            End If
        End If
        Dim lsql, strWhere As String
        ' For "202204" this spans 2022-01-01 00:00:00.000 to 2022-04-30 23:59:59.999.
        strWhere = " and finvoucher.voucherdate>='" & strBeginDate & "'  " + "and finvoucher.voucherdate<='" + strEndDate + "' "
        ' Query for '060', with the same aliases as the other fill methods.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' Cost sums and join filters as elsewhere.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' Cost centre '060'.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='060' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' Needs at least one row, because Rows(0) is read below.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' Column index = month + 2 on rows 5 and 10 of the tenth tab.
        If Val(strPMonth1) = 1 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' January cost for '060' goes to D11 of the tenth tab.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' April cost goes to G11.
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' July cost goes to J11.
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' October cost goes to M11.
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' December cost goes to O11.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If

    End Sub
    ''' <summary>
    ''' Same steps as ImPortExcel, for cost centre '061' on the eleventh tab (index 10), rows 5 and
    ''' 10.
    ''' </summary>
    Private Sub ImPortExcel9(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Holds the '061' result for the eleventh tab.
        Dim dt1 As DataTable
        Dim strBeginDate, strEndDate As String
        ' Same parsing as the other fill methods.
        Dim strPYear, strPMonth1, strCYear As String
        ' Index 10 is the eleventh tab. GetSheetAt fails if the template has fewer sheets.
        Dim iSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(10)
        Dim dataRow As NPOI.SS.UserModel.IRow = iSheet.CreateRow(0)
        Dim StyleAlignment As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim StyleAlignment1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment1.WrapText = True
        StyleAlignment1.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        Fontsize1.Boldweight = 32767
        Fontsize1.FontHeight = 200
        Fontsize1.FontName = "Arial"
        StyleAlignment1.SetFont(Fontsize1)

        Dim StyleAlignment2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment2.WrapText = True
        Fontsize2.Boldweight = 32767
        Fontsize2.FontHeight = 200
        Fontsize2.FontName = "Arial"
        StyleAlignment2.SetFont(Fontsize2)

        Dim blownFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim blownFormat1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat1.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' For "202310", strPYear becomes "2023".
        strPYear = Left(strAttSQL, 4)
        ' For "202310", strPMonth1 becomes "10"; Val gives 10.
        strPMonth1 = Right(strAttSQL, 2)
        ' "2023" becomes "2022".
        strCYear = CStr(Val(strPYear) - 1)
        ' For "202310" the start is "2023-01-01 00:00:00.000".
        strBeginDate = strPYear + "-01-01 00:00:00.000"
        strEndDate = ""
        If Val(strPMonth1) = 1 Or Val(strPMonth1) = 3 Or Val(strPMonth1) = 5 Or Val(strPMonth1) = 7 Or Val(strPMonth1) = 8 Or Val(strPMonth1) = 10 Or Val(strPMonth1) = 12 Then
            ' For "202310": "2023-10-31 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-31 23:59:59.999"
        ElseIf Val(strPMonth1) = 4 Or Val(strPMonth1) = 6 Or Val(strPMonth1) = 9 Or Val(strPMonth1) = 11 Then
            ' For "202306": "2023-06-30 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-30 23:59:59.999"
        Else
            If Val(strPYear) Mod 4 = 0 Then
                ' For "202802": 2028 Mod 4 = 0, so the 29th.
                strEndDate = strPYear + "-" + strPMonth1 + "-29 23:59:59.999"
            Else
                ' For "202302": 2023 Mod 4 = 3, so "2023-02-28 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-28 23:59:59.999"
            End If
        End If
        Dim lsql, strWhere As String
        ' For "202310" this spans 2023-01-01 00:00:00.000 to 2023-10-31 23:59:59.999.
        strWhere = " and finvoucher.voucherdate>='" & strBeginDate & "'  " + "and finvoucher.voucherdate<='" + strEndDate + "' "
        ' Query for '061', with the same aliases as the other fill methods.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' Cost sums and join filters as elsewhere.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' Cost centre '061'.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='061' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' An empty result throws at Rows(0) in the branches below.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' Column index = month + 2 on rows 5 and 10 of the eleventh tab.
        If Val(strPMonth1) = 1 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' January cost for '061' goes to D11 of the eleventh tab.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' April cost goes to G11.
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' July cost goes to J11.
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' October cost goes to M11.
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' December cost goes to O11.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If

    End Sub
    ''' <summary>
    ''' Same steps as ImPortExcel, for cost centre '062' on the twelfth tab (index 11), rows 5 and
    ''' 10. The template needs at least twelve sheets.
    ''' </summary>
    Private Sub ImPortExcel10(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Holds the '062' result for the twelfth tab.
        Dim dt1 As DataTable
        Dim strBeginDate, strEndDate As String
        ' Same parsing as the other fill methods.
        Dim strPYear, strPMonth1, strCYear As String
        ' Index 11 is the twelfth tab of the template.
        Dim iSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(11)
        Dim dataRow As NPOI.SS.UserModel.IRow = iSheet.CreateRow(0)
        Dim StyleAlignment As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        StyleAlignment.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        Dim StyleAlignment1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize1 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment1.WrapText = True
        StyleAlignment1.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        StyleAlignment1.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        Fontsize1.Boldweight = 32767
        Fontsize1.FontHeight = 200
        Fontsize1.FontName = "Arial"
        StyleAlignment1.SetFont(Fontsize1)

        Dim StyleAlignment2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Fontsize2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        StyleAlignment2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        StyleAlignment2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        StyleAlignment2.WrapText = True
        Fontsize2.Boldweight = 32767
        Fontsize2.FontHeight = 200
        Fontsize2.FontName = "Arial"
        StyleAlignment2.SetFont(Fontsize2)

        Dim blownFormat As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim blownFormat1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        blownFormat1.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' For "202509", strPYear becomes "2025".
        strPYear = Left(strAttSQL, 4)
        ' For "202509", strPMonth1 becomes "09"; Val gives 9.
        strPMonth1 = Right(strAttSQL, 2)
        ' "2025" becomes "2024".
        strCYear = CStr(Val(strPYear) - 1)
        ' For "202509" the start is "2025-01-01 00:00:00.000".
        strBeginDate = strPYear + "-01-01 00:00:00.000"
        strEndDate = ""
        If Val(strPMonth1) = 1 Or Val(strPMonth1) = 3 Or Val(strPMonth1) = 5 Or Val(strPMonth1) = 7 Or Val(strPMonth1) = 8 Or Val(strPMonth1) = 10 Or Val(strPMonth1) = 12 Then
            ' For "202503": "2025-03-31 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-31 23:59:59.999"
        ElseIf Val(strPMonth1) = 4 Or Val(strPMonth1) = 6 Or Val(strPMonth1) = 9 Or Val(strPMonth1) = 11 Then
            ' For "202509": "2025-09-30 23:59:59.999".
            strEndDate = strPYear + "-" + strPMonth1 + "-30 23:59:59.999"
        Else
            If Val(strPYear) Mod 4 = 0 Then
                ' For "202802": 2028 Mod 4 = 0, so "2028-02-29 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-29 23:59:59.999"
            Else
                ' For "202502": 2025 Mod 4 = 1, so "2025-02-28 23:59:59.999".
                strEndDate = strPYear + "-" + strPMonth1 + "-28 23:59:59.999"
            End If
        End If
        Dim lsql, strWhere As String
        ' For "202509" this spans 2025-01-01 00:00:00.000 to 2025-09-30 23:59:59.999.
        strWhere = " and finvoucher.voucherdate>='" & strBeginDate & "'  " + "and finvoucher.voucherdate<='" + strEndDate + "' "
        ' Query for '062', with the same aliases as the other fill methods.
        lsql = "select  MTProfitCenter.ProfitCenterNameC," +
        "sum(case when FinFeeTypeNo like '%5101%' then VouCreditFee-VouDebitFee else 0 end) '主收'," +
        "sum(case when FinFeeTypeNo like '%5102%' then VouCreditFee-VouDebitFee else 0 end) '主收拟',"
        ' Cost sums and join filters as elsewhere.
        lsql += "  sum(case when FinFeeTypeNo like '%5401%' then VouDebitFee-VouCreditFee else 0 end) '主成'," +
        "sum(case when FinFeeTypeNo like '%5402%' then VouDebitFee-VouCreditFee else 0 end ) '主成拟'" +
        " from FinVoucherFee ,FinVoucher ,MTProfitCenter " +
        " where MTProfitCenter.ProfitCenterNo=VouCostCenterNo and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1 "
        ' Cost centre '062'.
        lsql += " and ProfitCenterNameC <> '' and  VouCostCenterNo='062' and year(finvoucher.voucherdate)='" & Val(strPYear) & "'  and month(finvoucher.voucherdate)='" & Val(strPMonth1) & "'  group by ProfitCenterNameC"
        ' Needs at least one row, because Rows(0) is read below.
        dt1 = G_objService.DB_ExecSelectSQLTable(lsql, False)
        ' Column index = month + 2 on rows 5 and 10. For example, month 12 writes column index 14
        ' (Excel column O).
        If Val(strPMonth1) = 1 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' January cost for '062' goes to D11 of the twelfth tab.
            dataRow.CreateCell(3).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 2 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(4).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 3 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(5).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 4 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' April cost goes to G11.
            dataRow.CreateCell(6).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 5 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(7).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 6 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(8).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 7 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' July cost goes to J11.
            dataRow.CreateCell(9).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 8 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(10).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 9 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(11).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 10 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' October cost goes to M11.
            dataRow.CreateCell(12).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 11 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            dataRow.CreateCell(13).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        ElseIf Val(strPMonth1) = 12 Then
            dataRow = iSheet.GetRow(5)
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主收").ToString) + Val(dt1.Rows(0).Item("主收").ToString) - Val(dt1.Rows(0).Item("主收拟").ToString))
            dataRow = iSheet.GetRow(10)
            ' December cost goes to O11, the last cell this method can write.
            dataRow.CreateCell(14).SetCellValue(Val(dt1.Rows(0).Item("主成").ToString))
        End If

    End Sub
End Class
