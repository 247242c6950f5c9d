Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWSysBase.SysApiBase
Imports AWWebSvrCtl.sysWebSvrctl
Imports NPOI.HSSF.UserModel
Imports System.Data.SqlClient
Imports NPOI.SS
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.SS.Util

Partial Class JobCostCenterExl8
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the MatchSQL request value, URL-decoded and then passed through SB_CheckAttSQL.
    ''' Page_Load puts it in front of lTSQL, and the joined text becomes the extra condition that
    ''' every query in the three export methods appends.
    ''' </summary>
    Public lSql As String '第一个匹配语句
    ''' <summary>
    ''' Holds the StrSQL request value after SB_CheckAttSQL, taken without URL decoding. It is
    ''' joined directly after lSql, so the two together must read as a continuation of an existing
    ''' WHERE clause, for example starting with " and".
    ''' </summary>
    Public lTSQL As String '自己匹配语句
    ''' <summary>
    ''' Builds one workbook in memory from three exporters that share it and the same filter text,
    ''' then streams it as an .xls attachment. Sheet order in the file follows the call order: one
    ''' sheet per non-base currency first, then the detail sheet, then the base-currency summary
    ''' sheet.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        '主表查询
        Dim strSql As String

        ' HSSF is the binary .xls format, which matches the .xls file name and the x-excel content
        ' type set further down.
        Dim oWork As New NPOI.HSSF.UserModel.HSSFWorkbook

        ' MatchSQL is decoded before the check while StrSQL on the next line is not, so a caller
        ' must URL-encode the first value and may send the second one as it is.
        lSql = G_objService.SB_CheckAttSQL(System.Web.HttpUtility.UrlDecode(Request("MatchSQL")))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))
        ' Every exporter appends this string straight after its own fixed conditions, and in the
        ' grouped queries before GROUP BY. It therefore has to stay a plain condition fragment,
        ' with no GROUP BY, ORDER BY or second WHERE of its own.
        strSql = lSql & lTSQL
        ' The workbook is passed by reference and each exporter adds its sheets to it. An
        ' exception from any of these three calls is outside the Try below, so it leaves Page_Load
        ' before anything is written to the response.
        ImPortExcel(strSql, oWork) '导出海外预付款数据到表
        ImPortACCExl(strSql, oWork) '导出费用数据明细表数据到表
        ImPortCurExl(strSql, oWork) '导出本位币数据到表


        Dim lstrFile As String = "海外预付款.xls"
        If oWork Is Nothing Then
        Else
            Try
                ' Clearing discards whatever output is still buffered at this point, so the
                ' workbook bytes written below start the response body.
                Response.Clear()
                Response.ContentType = "application/x-excel"
                Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
                ' The file name is URL-encoded as UTF-8 so the Chinese name survives in the
                ' header. The GB2312 content encoding set above applies to text writes, not to the
                ' binary bytes that Write puts on OutputStream.
                Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(lstrFile, System.Text.Encoding.UTF8))
                ' NPOI serialises the whole workbook, with every sheet the three exporters added,
                ' directly into the response stream.
                oWork.Write(Response.OutputStream)
                Response.Flush()
                ' Suppressing content after the flush keeps the rest of the page output from being
                ' appended to the downloaded file.
                Response.SuppressContent = True
            Catch ex As Exception
                ' Only failures while writing the response are caught here. They are logged under
                ' "ex" and not rethrown, so the request ends normally.
                G_objService.Sys_WriteDebug("ex", ex.Message)
            End Try
            oWork = Nothing '删掉对象
        End If

    End Sub
    '1 导出海外预付款表
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)

        ' Builds one sheet per non-base currency that has matching rows. Each sheet is a pivot
        ' with one row per settlement unit and one column per year-month found for that currency,
        ' followed by a total column and a final totals row, all summing OverFeeAmount in the
        ' original currency. Columns are 0 unit name, 1 currency, 2..n+1 months and n+2 total,
        ' where n is the number of distinct months.
        Dim dtsheet As System.Data.DataTable '表头数据币种
        '海外预付款数据

        Dim lstrSql As String '主表头sql
        ' The distinct currency codes drive the sheet loop. CurrencyType<>0 keeps code 0, the one
        ' GetCurr names RMB, out of this loop; ImPortCurExl covers every non-base currency after
        ' multiplying by the exchange rate.
        lstrSql = " select distinct SvcAccount.CurrencyType from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where "
        lstrSql &= "  SvcAccount.CreditDebitType=0 and SvcHBill.MakingDate>='2018-10-01'    "
        lstrSql &= "   and SvcAccount.InnerFeeType<>2 "
        lstrSql &= " and SvcAccount.AccountType=2  and SvcAccount.CurrencyType<>0 and SvcAccount.OverFlag<>0 "
        lstrSql &= "And SvcAccount.lockfeedate < '2000-01-01'"
        ' The filter is added last, so it narrows the currency list the same way it narrows every
        ' later query. If it matches nothing, no currency sheets are created at all.
        lstrSql = lstrSql & strAttSQL
        dtsheet = G_objService.DB_ExecSelectSQLTable(lstrSql, False) '主表头数据


        If dtsheet.Rows.Count > 0 Then
            For s = 0 To dtsheet.Rows.Count - 1 Step 1
                Dim Sheet As NPOI.SS.UserModel.ISheet
                ' The sheet name comes from GetCurr, so code 1 gives a sheet named "USD". Codes
                ' outside 0–15 give an empty name.
                Sheet = oWork.CreateSheet(GetCurr(CInt(G_objService.SB_MyVal(dtsheet.Rows(s)(0).ToString()))))
                Dim Row As NPOI.SS.UserModel.IRow

                Row = Sheet.CreateRow(0)
                ' Row heights are in twips (1/20 point): 960 makes the title row 48 pt. The header
                ' row below uses 1200 (60 pt) and data rows use 800 (40 pt).
                Row.Height = 960
                Dim tstylec As NPOI.SS.UserModel.ICellStyle
                tstylec = oWork.CreateCellStyle()
                Dim tcellt As NPOI.SS.UserModel.ICell
                tstylec.Alignment = HorizontalAlignment.CENTER
                tstylec.VerticalAlignment = VerticalAlignment.CENTER
                tstylec.WrapText = True
                Dim tfontt As NPOI.SS.UserModel.IFont = oWork.CreateFont()
                tfontt.Boldweight = Short.MaxValue
                ' FontHeight is in twentieths of a point, so 15 * 18 = 270 gives 13.5 pt for the
                ' title. The 10 * 20 used for the header and body fonts gives 10 pt.
                tfontt.FontHeight = 15 * 18
                tfontt.FontName = "Arial Black"
                tstylec.SetFont(tfontt)


                Dim lPSQl As String = ""
                ' Returns one row per distinct year and month of the making date for this
                ' currency. The count n of these rows fixes the column layout. The header cells
                ' and the SUM expressions are both built from this same table in the same order,
                ' which keeps each month's header above its own sum.
                lPSQl = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"
                lPSQl &= "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
                lPSQl &= "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcAccount.OverFlag<>0 "
                lPSQl &= "    and SvcAccount.CreditDebitType=0    and SvcAccount.InnerFeeType<>2 "
                ' The currency code of the current dtsheet row is quoted into the text, so every
                ' query for this sheet is limited to that one currency.
                lPSQl &= "  and SvcAccount.AccountType=2    and SvcHBill.MakingDate>='2018-10-01' and SvcAccount.CurrencyType='" & dtsheet.Rows(s)(0).ToString() & "'"
                lPSQl = lPSQl & " And SvcAccount.lockfeedate < '2000-01-01'" & strAttSQL

                Dim tdtList As System.Data.DataTable
                tdtList = G_objService.DB_ExecSelectSQLTable(lPSQl, False)
                If tdtList.Rows.Count > 0 Then
                    ' Sets width 4500 for columns 0 through n+2 inclusive, i.e. n+3 columns
                    ' covering unit, currency, months and total. Width is in 1/256 of a character,
                    ' so 4500 is about 17.5 characters. When n is 0 this is skipped and default
                    ' widths remain.
                    For s1 = 0 To tdtList.Rows.Count + 2 Step 1
                        Sheet.SetColumnWidth(s1, 4500)
                    Next
                End If
                Dim tdatePIR As System.Data.DataTable
                tdatePIR = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MakingDate),MAX(SvcHBill.MakingDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where Svchbill.MBLCloseFlag=0 and SvcAccount.OverFlag=0 and  SvcAccount.CreditDebitType=0    and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2   and SvcHBill.MakingDate>='2018-10-01' and svcaccount.CurrencyType='" & dtsheet.Rows(s)(0).ToString() & "'" & strAttSQL, False)

                ' The title merge spans column 0 through the total column n+2. With n = 3 months
                ' that is columns 0–5.
                Sheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, tdtList.Rows.Count + 2))

                tcellt = Row.CreateCell(0)
                tcellt.SetCellValue("海外预付款")
                tcellt.CellStyle = tstylec
                ' Freezes the title and header rows and the unit and currency columns, so they
                ' stay visible while scrolling through the month columns.
                Sheet.CreateFreezePane(2, 2, 2, 2)

                Dim tstylecf As NPOI.SS.UserModel.ICellStyle
                tstylecf = oWork.CreateCellStyle()
                Dim tcellf As NPOI.SS.UserModel.IFont
                tcellf = oWork.CreateFont()
                tstylecf.Alignment = HorizontalAlignment.CENTER
                tstylecf.VerticalAlignment = VerticalAlignment.CENTER
                tstylecf.WrapText = True
                ' This bordered, centred, wrapped style is shared by every header cell in row 1,
                ' including the month and total headers added below.
                tstylecf.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
                tstylecf.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
                tstylecf.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
                tstylecf.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
                tcellf.Boldweight = Short.MaxValue
                tcellf.FontHeight = 10 * 20
                tcellf.FontName = "Arial"
                tstylecf.SetFont(tcellf)
                Row = Nothing
                Row = Sheet.CreateRow(1)
                Row.Height = 1200
                tcellt = Nothing
                tcellt = Row.CreateCell(0)
                tcellt.SetCellValue("结算单位")
                tcellt.CellStyle = tstylecf
                tcellt = Nothing
                tcellt = Row.CreateCell(1)
                tcellt.SetCellValue("币种")
                tcellt.CellStyle = tstylecf


                Dim strsql1 As String = ""
                If tdtList.Rows.Count > 0 Then
                    For i = 0 To tdtList.Rows.Count - 1 Step 1
                        Dim strholding As String = ""
                        ' Pads single-digit months with a zero so the header reads as yyyymm. For
                        ' example, year 2019 with month 3 gives "201903", and month 11 gives
                        ' "201911".
                        If G_objService.SB_MyVal(tdtList.Rows(i)(1)) < 10.0 Then
                            strholding = CStr(G_objService.SB_MyVal(tdtList.Rows(i)(0).ToString())) + "0" + CStr(G_objService.SB_MyVal(tdtList.Rows(i)(1).ToString()))
                        Else

                            strholding = CStr(G_objService.SB_MyVal(tdtList.Rows(i)(0).ToString())) + "" + CStr(G_objService.SB_MyVal(tdtList.Rows(i)(1).ToString()))

                        End If
                        ' Each month adds one conditional sum ending in a comma, so the fragment
                        ' can be spliced straight in before the final overall sum. With n = 0 it
                        ' is empty and the query selects only unit, currency and total. Month i
                        ' lands in result column i+2, the same index as the header cell created
                        ' next.
                        strsql1 &= "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(tdtList.Rows(i)(0).ToString()) & " and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(tdtList.Rows(i)(1).ToString()) & " then (SvcAccount.OverFeeAmount) else 0 end),"
                        tcellt = Nothing
                        tcellt = Row.CreateCell(i + 2)
                        tcellt.SetCellValue(strholding)
                        tcellt.CellStyle = tstylecf

                    Next
                End If
                tcellt = Nothing
                ' The total header goes right after the last month column. With no months it sits
                ' at column 2.
                tcellt = Row.CreateCell(tdtList.Rows.Count + 2)
                tcellt.SetCellValue("合计")
                tcellt.CellStyle = tstylecf
                ' The result columns line up with the sheet: 0 unit name, 1 currency code, 2..n+1
                ' monthly sums and n+2 overall sum. MTObject is joined twice, and the alias obj
                ' supplies the name that rows are grouped on.
                Dim strtsql As String = "select obj.ObjectNameC,SvcAccount.CurrencyType," & strsql1 & "sum(SvcAccount.OverFeeAmount) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo"
                strtsql &= "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcHBill.MakingDate>='2018-10-01' "
                strtsql &= " and  SvcAccount.CreditDebitType=0   and SvcAccount.OverFlag<>0 "
                strtsql = strtsql & "  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2   and svcaccount.CurrencyType='" & dtsheet.Rows(s)(0).ToString() & "'"
                strtsql &= " And SvcAccount.lockfeedate < '2000-01-01'"
                strtsql = strtsql & strAttSQL
                strtsql &= "  group by obj.ObjectNameC,SvcAccount.CurrencyType"

                ' This style is the header style without borders. It is used for the unit name,
                ' the currency and the totals label in the body.
                Dim tstylecfs As NPOI.SS.UserModel.ICellStyle
                tstylecfs = oWork.CreateCellStyle()
                Dim tcellfs As NPOI.SS.UserModel.IFont
                tcellfs = oWork.CreateFont()
                tstylecfs.Alignment = HorizontalAlignment.CENTER
                tstylecfs.VerticalAlignment = VerticalAlignment.CENTER
                tstylecfs.WrapText = True
                tcellfs.Boldweight = Short.MaxValue
                tcellfs.FontHeight = 10 * 20
                tcellfs.FontName = "Arial"
                tstylecfs.SetFont(tcellfs)


                Dim stylecfs As NPOI.SS.UserModel.ICellStyle
                stylecfs = oWork.CreateCellStyle()
                ' The built-in "0.00" format shows two decimals. It applies to every numeric
                ' month, total and totals-row cell, which is why those values are written as
                ' numbers rather than text.
                stylecfs.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
                Try
                    Dim tdteamt As System.Data.DataTable
                    tdteamt = G_objService.DB_ExecSelectSQLTable(strtsql, False)
                    Dim j As Integer = 0
                    Dim strsqlzj As String
                    ' Holds the same monthly and overall sums as the per-unit query, but grouped
                    ' only by currency, which gives a single column-total row. The empty-string
                    ' first column keeps the month sums at indexes 2..n+2, matching the per-unit
                    ' rows.
                    strsqlzj = "select '',SvcAccount.CurrencyType," & strsql1
                    strsqlzj = strsqlzj & "SUM(SvcAccount.OverFeeAmount) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
                    strsqlzj = strsqlzj & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where    SvcAccount.OverFlag<>0 "
                    strsqlzj = strsqlzj & " and SvcHBill.MakingDate>='2018-10-01' and  SvcAccount.CreditDebitType=0   "
                    strsqlzj = strsqlzj & "  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2   and svcaccount.CurrencyType='" & dtsheet.Rows(s)(0).ToString() & "'"
                    strsqlzj = strsqlzj & " And SvcAccount.lockfeedate < '2000-01-01'"
                    strsqlzj = strsqlzj & strAttSQL
                    strsqlzj = strsqlzj + " group by SvcAccount.CurrencyType"
                    Dim tdteamt1 As System.Data.DataTable
                    tdteamt1 = G_objService.DB_ExecSelectSQLTable(strsqlzj, False)

                    Dim k As Integer = 0
                    For j = 0 To tdteamt.Rows.Count - 1 Step 1
                        ' Data rows start at sheet row 2, after the title and header rows, so
                        ' result row j goes to sheet row j+2.
                        Row = Sheet.CreateRow(j + 2)
                        Row.Height = 800
                        tcellt = Nothing
                        tcellt = Row.CreateCell(0)
                        tcellt.SetCellValue(tdteamt.Rows(j)(0).ToString())
                        tcellt.CellStyle = tstylecfs
                        tcellt = Nothing
                        tcellt = Row.CreateCell(1)
                        ' The currency cell shows the code as text via GetCurr rather than the raw
                        ' number. Every row shows the same code, because the query is filtered to
                        ' this sheet's currency.
                        tcellt.SetCellValue(GetCurr(CInt(G_objService.SB_MyVal(tdteamt.Rows(j)(1).ToString()))))
                        tcellt.CellStyle = tstylecfs
                        If tdtList.Rows.Count > 0 Then
                            For s2 = 0 To tdtList.Rows.Count - 1 Step 1
                                tcellt = Nothing
                                tcellt = Row.CreateCell(s2 + 2)
                                ' Result column s2+2 goes to sheet column s2+2. SB_MyVal supplies
                                ' a numeric value, so the two-decimal format applies.
                                tcellt.SetCellValue(G_objService.SB_MyVal(tdteamt.Rows(j)(s2 + 2).ToString()))
                                tcellt.CellStyle = stylecfs
                            Next
                        End If
                        tcellt = Nothing
                        tcellt = Row.CreateCell(tdtList.Rows.Count + 2)
                        tcellt.SetCellValue(G_objService.SB_MyVal(tdteamt.Rows(j)(tdtList.Rows.Count + 2).ToString()))
                        tcellt.CellStyle = stylecfs
                        ' The totals row is added only while the last unit row is processed, at
                        ' row j+3 directly below it. When the per-unit query returns no rows, the
                        ' sheet keeps just its title and header rows and tdteamt1 is never read.
                        If j = tdteamt.Rows.Count - 1 Then
                            Row = Sheet.CreateRow(j + 3)
                            Row.Height = 800
                            tcellt = Nothing
                            tcellt = Row.CreateCell(0)
                            tcellt.SetCellValue("合计：")
                            tcellt.CellStyle = tstylecfs
                            If tdtList.Rows.Count > 0 Then
                                For s2 = 0 To tdtList.Rows.Count - 1 Step 1
                                    tcellt = Nothing
                                    tcellt = Row.CreateCell(s2 + 2)
                                    ' Reads only the first row of tdteamt1. Because that query
                                    ' groups by currency and is filtered to one currency under the
                                    ' same WHERE conditions as the per-unit query, that single row
                                    ' holds the column totals.
                                    tcellt.SetCellValue(G_objService.SB_MyVal(tdteamt1.Rows(0)(s2 + 2).ToString()))
                                    tcellt.CellStyle = stylecfs
                                Next
                            End If
                            tcellt = Nothing
                            tcellt = Row.CreateCell(tdtList.Rows.Count + 2)
                            tcellt.SetCellValue(G_objService.SB_MyVal(tdteamt1.Rows(0)(tdtList.Rows.Count + 2).ToString()))
                            tcellt.CellStyle = stylecfs

                        End If
                    Next
                Catch ex As Exception
                    ' Logs the message and rethrows it. A failure on any currency sheet therefore
                    ' ends the whole export in Page_Load, and no file is sent.
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    Throw ex
                End Try

                ' Only the local reference is dropped. The sheet stays in the workbook, which
                ' keeps it until Page_Load writes the file.
                Sheet = Nothing

            Next s


        End If

    End Sub


    '2.导出核算单费用表 
    Public Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)

        ' Writes one flat detail sheet: a title row, a 25-column header row and one row per
        ' matching account line. Result column k is copied into sheet column k. It applies the
        ' same base conditions as the pivot sheets (CreditDebitType 0, AccountType 2, OverFlag<>0,
        ' non-base currency, lock-fee date threshold), plus DeleteFlag<>1 and HBillID>0, and uses
        ' inner joins to SvcOrderCustomer and SvcAccount.
        Dim Sheet As NPOI.SS.UserModel.ISheet
        Sheet = oWork.CreateSheet("费用详情表")
        Dim Row As NPOI.SS.UserModel.IRow
        Row = Sheet.CreateRow(0)

        Dim cellt As NPOI.SS.UserModel.ICell
        Dim stylet As NPOI.SS.UserModel.ICellStyle
        stylet = oWork.CreateCellStyle()
        Dim fontt As NPOI.SS.UserModel.IFont
        fontt = oWork.CreateFont()

        stylet.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        stylet.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        stylet.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        stylet.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        stylet.VerticalAlignment = VerticalAlignment.CENTER

        ' The title is merged over columns 0–6 only, not across the full header width.
        Sheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, 6))
        cellt = Row.CreateCell(0)
        cellt.SetCellValue("费用数据明细表")
        cellt.CellStyle = stylet

        '宽度 列编号，列宽度
        Sheet.SetColumnWidth(0, 4500)
        ' Columns 0–23 get width 4500, about 17.5 characters each. Column 24, the bill-type label,
        ' keeps the default width.
        Sheet.SetColumnWidth(1, 4500)
        Sheet.SetColumnWidth(2, 4500)
        Sheet.SetColumnWidth(3, 4500)
        Sheet.SetColumnWidth(4, 4500)
        Sheet.SetColumnWidth(5, 4500)
        Sheet.SetColumnWidth(6, 4500)
        Sheet.SetColumnWidth(7, 4500)
        Sheet.SetColumnWidth(8, 4500)
        Sheet.SetColumnWidth(9, 4500)
        Sheet.SetColumnWidth(10, 4500)
        Sheet.SetColumnWidth(11, 4500)
        Sheet.SetColumnWidth(12, 4500)
        Sheet.SetColumnWidth(13, 4500)
        Sheet.SetColumnWidth(14, 4500)
        Sheet.SetColumnWidth(15, 4500)
        Sheet.SetColumnWidth(16, 4500)
        Sheet.SetColumnWidth(17, 4500)
        Sheet.SetColumnWidth(18, 4500)
        Sheet.SetColumnWidth(19, 4500)
        Sheet.SetColumnWidth(20, 4500)
        Sheet.SetColumnWidth(21, 4500)
        Sheet.SetColumnWidth(22, 4500)
        Sheet.SetColumnWidth(23, 4500)


        Dim stylef As NPOI.SS.UserModel.ICellStyle
        stylef = oWork.CreateCellStyle()
        Dim fontf As NPOI.SS.UserModel.IFont
        fontf = oWork.CreateFont()
        stylef.Alignment = HorizontalAlignment.CENTER
        stylef.VerticalAlignment = VerticalAlignment.CENTER
        stylef.WrapText = True
        stylef.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        stylef.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        stylef.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        stylef.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM

        fontf.Boldweight = Short.MaxValue
        fontf.FontHeight = 10 * 20
        fontf.FontName = "Arial"
        stylef.SetFont(fontf)
        Row = Nothing
        ' Header texts at indexes 0–24 must stay in step with the select list below, since the
        ' body writes result column k into sheet column k without any mapping.
        Row = Sheet.CreateRow(1)
        Row.Height = 1200
        cellt = Nothing
        cellt = Row.CreateCell(0)
        cellt.SetCellValue("工作号")
        cellt.CellStyle = stylef
        cellt = Nothing
        cellt = Row.CreateCell(1)
        cellt.SetCellValue("制单时间")
        cellt.CellStyle = stylef
        cellt = Nothing
        cellt = Row.CreateCell(2)
        cellt.SetCellValue("制单月份")
        cellt.CellStyle = stylef
        cellt = Nothing
        cellt = Row.CreateCell(3)
        cellt.SetCellValue("结算单位")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(4)
        cellt.SetCellValue("币种")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(5)
        cellt.SetCellValue("已核销金额")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(6)
        cellt.SetCellValue("未核销金额")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(7)
        cellt.SetCellValue("接单分公司")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(8)
        cellt.SetCellValue("操作分公司")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(9)
        cellt.SetCellValue("利润中心")
        cellt.CellStyle = stylef

        cellt = Nothing
        cellt = Row.CreateCell(10)
        cellt.SetCellValue("业务部门")
        cellt.CellStyle = stylef

        cellt = Nothing
        cellt = Row.CreateCell(11)
        cellt.SetCellValue("操作部门")
        cellt.CellStyle = stylef

        cellt = Nothing
        cellt = Row.CreateCell(12)
        cellt.SetCellValue("税务发票号")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(13)
        cellt.SetCellValue("对账日期")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(14)
        cellt.SetCellValue("开票日期")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(15)
        cellt.SetCellValue("核销日期")
        cellt.CellStyle = stylef

        cellt = Nothing
        cellt = Row.CreateCell(16)
        cellt.SetCellValue("核销单编号")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(17)
        cellt.SetCellValue("费用名称")
        cellt.CellStyle = stylef

        cellt = Nothing
        cellt = Row.CreateCell(18)
        cellt.SetCellValue("应收")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(19)
        cellt.SetCellValue("应付")
        cellt.CellStyle = stylef

        cellt = Nothing
        cellt = Row.CreateCell(20)
        cellt.SetCellValue("本位币应收")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(21)
        cellt.SetCellValue("本位币应付")
        cellt.CellStyle = stylef

        cellt = Nothing
        cellt = Row.CreateCell(22)
        cellt.SetCellValue("锁费日期")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(23)
        cellt.SetCellValue("备注")
        cellt.CellStyle = stylef


        cellt = Nothing
        cellt = Row.CreateCell(24)
        cellt.SetCellValue("账单类型")
        cellt.CellStyle = stylef

        Dim stylecf As NPOI.SS.UserModel.ICellStyle
        stylecf = oWork.CreateCellStyle()
        Dim fontcf As NPOI.SS.UserModel.IFont
        fontcf = oWork.CreateFont()
        stylecf.Alignment = HorizontalAlignment.CENTER
        stylecf.VerticalAlignment = VerticalAlignment.CENTER
        stylecf.WrapText = True
        fontcf.Boldweight = Short.MaxValue
        fontcf.FontHeight = 10 * 20
        fontcf.FontName = "Arial"
        stylecf.SetFont(fontcf)
        Dim strSql As String = ""
        ' Column 1 formats the making date with style 23 (yyyy-mm-dd). Column 2 takes the first
        ' seven characters of style 21, giving the year and month, for example "2019-03".
        strSql = "select MasterCode,convert(varchar,svchbill.MakingDate,23), left(convert(varchar, svchbill.MakingDate,21),7),"
        ' Column 5 is the amount already written off (OverFeeAmount). Column 6 is the remainder,
        ' TotalFeeAmount minus OverFeeAmount, so a total of 1000 with 600 written off gives 400.
        ' Columns 7–11 are department, profit centre and section names from the left joins.
        strSql = strSql & "obj.ObjectNameC, SvcAccount.CurrencyType, (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC, cosse.ProfitCenterNameC, MTSection.SectionNameC, ses.SectionNameC, SvcAccount.InvoiceCode,"
        ' Dates at or before the fixed minimum are shown as empty strings. Later dates use style
        ' 120, yyyy-mm-dd hh:mi:ss. The same pattern is used for the print date, the write-off
        ' date and the lock-fee date below.
        strSql = strSql & "( case  when SvcAccount.FinOverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.FinOverDate,120) else '' end) as 'finoverdate' , "
        strSql = strSql & "( case  when SvcAccount.PrintDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.PrintDate,120) else '' end) as 'PrintDate' ,"
        strSql = strSql & "( case  when SvcAccount.OverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.OverDate,120) else '' end) as 'OverDate',"
        ' Column 16 comes from the database function Fun_FMSFinvoercode, called once per account
        ' line. Column 17 is the fee type name.
        strSql = strSql & " dbo.Fun_FMSFinvoercode(SvcAccount.AccountID), MTFeeType.FeeTypeNameC, "
        ' Columns 18–19 route TotalFeeAmount by CreditDebitType, 1 to the first and 0 to the
        ' second. Columns 20–21 multiply those same amounts by ExchangeRate, treating a rate of
        ' zero or below as 0, so such lines show 0 in base currency. For example, 100 at rate 6.9
        ' gives 690.
        strSql = strSql & "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),"
        strSql = strSql & "( case  when svcaccount.lockfeedate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),svcaccount.lockfeedate,120) else '' end) as 'lockfeedates',"
        ' Inner joins drop bills that have no SvcOrderCustomer row or no account line, while the
        ' left joins only add names and notes. The last two columns are the fee note and the raw
        ' AccountType, which GetAcc turns into a label.
        strSql = strSql & " SvcOrderFee.OrderFeeNote,svcaccount.AccountType from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        strSql = strSql & "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTProfitCenter cosse on  cosse.ProfitCenterNo=svcaccount.Costcenter"
        strSql = strSql & " where  SvcHBill.MakingDate>='2018-10-01' and SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 and SvcAccount.CreditDebitType=0 "
        strSql = strSql & "    and SvcAccount.InnerFeeType<>2 "
        strSql = strSql & " and SvcAccount.AccountType=2 and SvcAccount.OverFlag<>0   "
        strSql = strSql & " And SvcAccount.lockfeedate < '2000-01-01'"
        ' Excluding code 0 keeps base-currency lines off this sheet, in line with the currency
        ' sheets.
        strSql = strSql & " And  SvcAccount.CurrencyType <> 0 "
        strSql = strSql & strAttSQL


        Dim dtlist As System.Data.DataTable
        dtlist = G_objService.DB_ExecSelectSQLTable(strSql, False)


        Dim stylecfs As NPOI.SS.UserModel.ICellStyle
        stylecfs = oWork.CreateCellStyle()
        stylecfs.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Try
            Dim i As Integer = 0
            For i = 0 To dtlist.Rows.Count - 1 Step 1

                ' Body rows start at sheet row 2, so result row i goes to sheet row i+2.
                Row = Sheet.CreateRow(i + 2)
                Row.Height = 800

                cellt = Nothing
                cellt = Row.CreateCell(0)
                cellt.SetCellValue(dtlist.Rows(i)(0).ToString())
                ' Every body cell uses the centred bold style, and each value is written as a
                ' string via ToString. Amount columns therefore hold text, not numbers, and take
                ' no number format.
                cellt.CellStyle = stylecf
                cellt = Nothing
                cellt = Row.CreateCell(1)
                cellt.SetCellValue(dtlist.Rows(i)(1).ToString())
                cellt.CellStyle = stylecf
                cellt = Nothing
                cellt = Row.CreateCell(2)
                cellt.SetCellValue(dtlist.Rows(i)(2).ToString())
                cellt.CellStyle = stylecf
                cellt = Nothing
                cellt = Row.CreateCell(3)
                cellt.SetCellValue(dtlist.Rows(i)(3).ToString())
                cellt.CellStyle = stylecf
                cellt = Nothing
                cellt = Row.CreateCell(4)
                ' CInt on the text throws for a null or non-numeric currency value. The Catch
                ' below then logs the error and rethrows, which ends the export.
                cellt.SetCellValue(GetCurr(CInt(dtlist.Rows(i)(4).ToString())))
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(5)
                cellt.SetCellValue(dtlist.Rows(i)(5).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(6)
                cellt.SetCellValue(dtlist.Rows(i)(6).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(7)
                cellt.SetCellValue(dtlist.Rows(i)(7).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(8)
                cellt.SetCellValue(dtlist.Rows(i)(8).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(9)
                cellt.SetCellValue(dtlist.Rows(i)(9).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(10)
                cellt.SetCellValue(dtlist.Rows(i)(10).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(11)
                cellt.SetCellValue(dtlist.Rows(i)(11).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(12)
                cellt.SetCellValue(dtlist.Rows(i)(12).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(13)
                cellt.SetCellValue(dtlist.Rows(i)(13).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(14)
                cellt.SetCellValue(dtlist.Rows(i)(14).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(15)
                cellt.SetCellValue(dtlist.Rows(i)(15).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(16)
                cellt.SetCellValue(dtlist.Rows(i)(16).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(17)
                cellt.SetCellValue(dtlist.Rows(i)(17).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(18)
                cellt.SetCellValue(dtlist.Rows(i)(18).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(19)
                cellt.SetCellValue(dtlist.Rows(i)(19).ToString())
                cellt.CellStyle = stylecf


                cellt = Nothing
                cellt = Row.CreateCell(20)
                cellt.SetCellValue(dtlist.Rows(i)(20).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(21)
                cellt.SetCellValue(dtlist.Rows(i)(21).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(22)
                cellt.SetCellValue(dtlist.Rows(i)(22).ToString())
                cellt.CellStyle = stylecf

                cellt = Nothing
                cellt = Row.CreateCell(23)
                cellt.SetCellValue(dtlist.Rows(i)(23).ToString())
                cellt.CellStyle = stylecf
                cellt = Nothing

                cellt = Row.CreateCell(24)
                ' The query keeps only AccountType=2, so every row receives GetAcc's label for 2.
                cellt.SetCellValue(GetAcc(CInt(dtlist.Rows(i)(24).ToString())))
                cellt.CellStyle = stylecf

            Next

        Catch ex As Exception

            ' Logs and rethrows. Page_Load does not catch exceptions from the exporters, so no
            ' file is sent.
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        Sheet = Nothing
    End Sub
    '3.导出本地币数据
    Public Sub ImPortCurExl(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Builds a single base-currency summary sheet across all non-base currencies: one row per
        ' settlement unit, one column per year-month, a total column and a totals row. Each
        ' OverFeeAmount is multiplied by EXCHANGERATE before it is summed. There is no currency
        ' column, so the layout sits one column to the left of ImPortExcel's: 0 unit name, 1..n
        ' months, n+1 total.
        Dim Sheet As NPOI.SS.UserModel.ISheet
        Sheet = oWork.CreateSheet("本位币")
        Dim Row As NPOI.SS.UserModel.IRow
        Row = Sheet.CreateRow(0)


        Row.Height = 960
        Dim tstylec As NPOI.SS.UserModel.ICellStyle
        tstylec = oWork.CreateCellStyle()
        Dim tcellt As NPOI.SS.UserModel.ICell
        tstylec.Alignment = HorizontalAlignment.CENTER
        tstylec.VerticalAlignment = VerticalAlignment.CENTER
        tstylec.WrapText = True
        Dim tfontt As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        tfontt.Boldweight = Short.MaxValue
        tfontt.FontHeight = 15 * 18
        tfontt.FontName = "Arial Black"
        tstylec.SetFont(tfontt)


        ' The month list is taken over all non-base currencies together, so the columns are the
        ' union of the months that appear on the individual currency sheets.
        Dim lPSQl As String = ""
        lPSQl = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"
        lPSQl &= "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
        lPSQl &= "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where   SvcAccount.OverFlag<>0  "
        lPSQl &= "  and SvcAccount.CreditDebitType=0    "
        lPSQl &= " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2    and SvcHBill.MakingDate>='2018-10-01' "
        lPSQl &= " And SvcAccount.lockfeedate < '2000-01-01'"
        lPSQl = lPSQl & " And  SvcAccount.CurrencyType <> 0 " & strAttSQL


        Dim tdtList As System.Data.DataTable
        tdtList = G_objService.DB_ExecSelectSQLTable(lPSQl, False)
        If tdtList.Rows.Count > 0 Then
            ' Sets width 4500 for columns 0 through n+2, while the layout itself uses columns 0
            ' through n+1. This is skipped when no months are found.
            For s1 = 0 To tdtList.Rows.Count + 2 Step 1
                Sheet.SetColumnWidth(s1, 4500)
            Next
        End If
        Dim tdatePIR As System.Data.DataTable
        tdatePIR = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MakingDate),MAX(SvcHBill.MakingDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where Svchbill.MBLCloseFlag=0 and SvcAccount.OverFlag=0 And SvcAccount.lockfeedate < '2000-01-01' and SvcAccount.CreditDebitType=0    and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2 And  SvcAccount.CurrencyType <> 0  and SvcHBill.MakingDate>'2018-10-01' " & strAttSQL, False)


        ' The title merge runs from column 0 to n+2, which here is one column past the total
        ' column n+1.
        Sheet.AddMergedRegion(New NPOI.SS.Util.CellRangeAddress(0, 0, 0, tdtList.Rows.Count + 2))
        tcellt = Row.CreateCell(0)
        tcellt.SetCellValue("本位币")
        tcellt.CellStyle = tstylec
        ' Freezes two rows and two columns, which on this sheet keeps the title, the headers, the
        ' unit name and the first month column in view.
        Sheet.CreateFreezePane(2, 2, 2, 2)
        Dim tstylecf As NPOI.SS.UserModel.ICellStyle
        tstylecf = oWork.CreateCellStyle()
        Dim tcellf As NPOI.SS.UserModel.IFont
        tcellf = oWork.CreateFont()
        tstylecf.Alignment = HorizontalAlignment.CENTER
        tstylecf.VerticalAlignment = VerticalAlignment.CENTER
        tstylecf.WrapText = True
        tstylecf.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        tstylecf.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        tstylecf.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        tstylecf.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        tcellf.Boldweight = Short.MaxValue
        tcellf.FontHeight = 10 * 20
        tcellf.FontName = "Arial"
        tstylecf.SetFont(tcellf)
        Row = Nothing
        Row = Sheet.CreateRow(1)
        Row.Height = 1200
        tcellt = Nothing
        tcellt = Row.CreateCell(0)
        tcellt.SetCellValue("结算单位")
        tcellt.CellStyle = tstylecf

        Dim strsql1 As String = ""
        If tdtList.Rows.Count > 0 Then
            For i = 0 To tdtList.Rows.Count - 1 Step 1
                Dim strholding As String = ""
                ' Same zero padding as the currency sheets: year 2019 with month 3 gives the
                ' header "201903".
                If G_objService.SB_MyVal(tdtList.Rows(i)(1)) < 10.0 Then
                    strholding = CStr(G_objService.SB_MyVal(tdtList.Rows(i)(0).ToString())) + "0" + CStr(G_objService.SB_MyVal(tdtList.Rows(i)(1).ToString()))
                Else

                    strholding = CStr(G_objService.SB_MyVal(tdtList.Rows(i)(0).ToString())) + "" + CStr(G_objService.SB_MyVal(tdtList.Rows(i)(1).ToString()))

                End If
                ' Each conditional sum multiplies by EXCHANGERATE before adding. For example, 100
                ' at rate 6.9 and 50 at rate 1.1 in the same month give 690 + 55 = 745. Month i
                ' goes to result column i+1, and its header goes to cell i+1 just below.
                strsql1 &= "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(tdtList.Rows(i)(0).ToString()) & " and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(tdtList.Rows(i)(1).ToString()) & " then (SvcAccount.OverFeeAmount)*EXCHANGERATE else 0 end),"
                tcellt = Nothing
                tcellt = Row.CreateCell(i + 1)
                tcellt.SetCellValue(strholding)
                tcellt.CellStyle = tstylecf

            Next
        End If
        tcellt = Nothing
        ' The total header goes at n+1, right after the last month. With n = 0 it is column 1.
        tcellt = Row.CreateCell(tdtList.Rows.Count + 1)
        tcellt.SetCellValue("合计")
        tcellt.CellStyle = tstylecf
        ' Rows are grouped by unit name only, so a unit with amounts in several currencies gets
        ' one row that sums all of them after multiplying by the exchange rate.
        Dim strtsql As String = "select obj.ObjectNameC," & strsql1
        strtsql &= " SUM((SvcAccount.OverFeeAmount)*EXCHANGERATE) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo  "
        strtsql &= "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcHBill.MakingDate>='2018-10-01' "
        strtsql &= " and SvcAccount.CreditDebitType=0   and SvcAccount.OverFlag<>0  "
        strtsql &= "  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2  "
        strtsql &= " And SvcAccount.lockfeedate < '2000-01-01'"
        strtsql &= "  And  SvcAccount.CurrencyType <> 0 "
        strtsql &= strAttSQL
        strtsql &= "  group by obj.ObjectNameC"

        Dim tstylecfs As NPOI.SS.UserModel.ICellStyle
        Dim tcellfs As NPOI.SS.UserModel.IFont
        tstylecfs = oWork.CreateCellStyle()
        tcellfs = oWork.CreateFont()
        tstylecfs.Alignment = HorizontalAlignment.CENTER
        tstylecfs.VerticalAlignment = VerticalAlignment.CENTER
        tstylecfs.WrapText = True
        tcellfs.Boldweight = Short.MaxValue
        tcellfs.FontHeight = 10 * 20
        tcellfs.FontName = "Arial"
        tstylecfs.SetFont(tcellfs)


        Dim stylecfs As NPOI.SS.UserModel.ICellStyle
        stylecfs = oWork.CreateCellStyle()
        stylecfs.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Try
            Dim tdteamt As System.Data.DataTable
            tdteamt = G_objService.DB_ExecSelectSQLTable(strtsql, False)
            Dim j As Integer = 0
            Dim strsqlzj As String
            ' There is no GROUP BY here, so the aggregate over the whole filter returns exactly
            ' one row, which the totals row reads as Rows(0). The empty-string first column keeps
            ' the month sums at indexes 1..n and the overall sum at n+1.
            strsqlzj = "select ''," & strsql1
            strsqlzj = strsqlzj & "SUM((SvcAccount.OverFeeAmount)*EXCHANGERATE) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
            strsqlzj = strsqlzj & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcAccount.OverFlag<>0 "
            strsqlzj = strsqlzj & " and SvcHBill.MakingDate>='2018-10-01' and SvcAccount.CreditDebitType=0   "
            strsqlzj = strsqlzj & "  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2  "
            strsqlzj = strsqlzj & " And SvcAccount.lockfeedate < '2000-01-01'"
            strsqlzj = strsqlzj & " And  SvcAccount.CurrencyType <> 0 "
            strsqlzj = strsqlzj & strAttSQL

            Dim tdteamt1 As System.Data.DataTable
            tdteamt1 = G_objService.DB_ExecSelectSQLTable(strsqlzj, False)

            Dim k As Integer = 0
            For j = 0 To tdteamt.Rows.Count - 1 Step 1
                ' Unit rows start at sheet row 2, so result row j goes to sheet row j+2.
                Row = Sheet.CreateRow(j + 2)
                Row.Height = 800
                tcellt = Nothing
                tcellt = Row.CreateCell(0)
                tcellt.SetCellValue(tdteamt.Rows(j)(0).ToString())
                tcellt.CellStyle = tstylecfs
                If tdtList.Rows.Count > 0 Then
                    For s2 = 0 To tdtList.Rows.Count - 1 Step 1
                        tcellt = Nothing
                        tcellt = Row.CreateCell(s2 + 1)
                        ' Result column s2+1 maps to sheet column s2+1 because this query has no
                        ' currency column.
                        tcellt.SetCellValue(G_objService.SB_MyVal(tdteamt.Rows(j)(s2 + 1).ToString()))
                        tcellt.CellStyle = stylecfs
                    Next
                End If
                tcellt = Nothing
                tcellt = Row.CreateCell(tdtList.Rows.Count + 1)
                tcellt.SetCellValue(G_objService.SB_MyVal(tdteamt.Rows(j)(tdtList.Rows.Count + 1).ToString()))
                tcellt.CellStyle = stylecfs
                ' The totals row is placed at j+3, only after the last unit row. If no unit rows
                ' come back, the sheet keeps just its title and header rows.
                If j = tdteamt.Rows.Count - 1 Then
                    Row = Sheet.CreateRow(j + 3)
                    Row.Height = 800
                    tcellt = Nothing
                    tcellt = Row.CreateCell(0)
                    tcellt.SetCellValue("合计：")
                    tcellt.CellStyle = tstylecfs
                    If tdtList.Rows.Count > 0 Then
                        For s2 = 0 To tdtList.Rows.Count - 1 Step 1
                            tcellt = Nothing
                            tcellt = Row.CreateCell(s2 + 1)
                            tcellt.SetCellValue(G_objService.SB_MyVal(tdteamt1.Rows(0)(s2 + 1).ToString()))
                            tcellt.CellStyle = stylecfs

                        Next
                    End If
                    tcellt = Nothing
                    tcellt = Row.CreateCell(tdtList.Rows.Count + 1)
                    tcellt.SetCellValue(G_objService.SB_MyVal(tdteamt1.Rows(0)(tdtList.Rows.Count + 1).ToString()))
                    tcellt.CellStyle = stylecfs
                End If
            Next
        Catch ex As Exception
            ' Logs and rethrows like the other exporters, so a failure here also prevents the file
            ' from being sent.
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        Sheet = Nothing
    End Sub

    ''' <summary>
    ''' Maps a numeric currency code to its three-letter code. Code 0 is RMB, which the queries
    ''' exclude. Any code outside 0–15 returns an empty string. The result is used both for sheet
    ''' names and for the currency cells.
    ''' </summary>
    Function GetCurr(ByVal lnum As Integer) As String
        Dim lstrCur As String = ""
        Select Case lnum
            Case 0
                lstrCur = "RMB"
            Case 1
                lstrCur = "USD"
            Case 2
                lstrCur = "HKD"
            Case 3
                lstrCur = "EUR"
            Case 4
                lstrCur = "JPY"
            Case 5
                lstrCur = "GBP"
            Case 6
                lstrCur = "AUD"
            Case 7
                lstrCur = "SGD"
            Case 8
                lstrCur = "TWD"
            Case 9
                lstrCur = "CHF"
            Case 10
                lstrCur = "SEK"
            Case 11
                lstrCur = "DKK"
            Case 12
                lstrCur = "CAD"
            Case 13
                lstrCur = "ZAR"
            Case 14
                lstrCur = "NZD"
            Case 15
                lstrCur = "NOK"
        End Select
        Return lstrCur
    End Function

    ''' <summary>
    ''' Maps AccountType to the bill-type label used in column 24 of the detail sheet. Any value
    ''' other than 0–4 yields an empty string.
    ''' </summary>
    Function GetAcc(ByVal lnum As Integer) As String
        Dim lstrAcc As String = ""
        Select Case lnum
            Case 0
                lstrAcc = " 国内发票"
            Case 1
                lstrAcc = "国内专票"
            Case 2
                lstrAcc = "海外账单"
            Case 3
                lstrAcc = "预收付款"
            Case 4
                lstrAcc = "代收代付"
        End Select
        Return lstrAcc
    End Function

End Class
