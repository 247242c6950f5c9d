Imports NPOI.SS.Util
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel

Public Class JobCostCenterExl
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the checked MatchSQL fragment. Page_Load sets it together with lTSQL and only reads
    ''' the two through their concatenation, lAttSQL.
    ''' </summary>
    Public lSql As String
    Public lTSQL As String

    ''' <summary>
    ''' Builds one .xls workbook in memory from three report builders, each of which adds sheets to
    ''' the same HSSFWorkbook. It then streams the workbook to the client as a file download. All
    ''' three builders get the same extra SQL conditions, so every sheet is filtered the same way.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        Dim lAttSQL As String
        ' HSSFWorkbook writes the binary .xls format. The builders receive it ByRef and only add
        ' sheets, styles and fonts to it; none of them replaces it.
        Dim oWB As New HSSFWorkbook

        ' MatchSQL is URL-decoded before SB_CheckAttSQL sees it, but StrSQL is passed in as
        ' received. The two checked fragments are joined into one string, and every query below
        ' appends that string after its last WHERE condition. In several queries the string also
        ' comes before GROUP BY or ORDER BY, so the combined text has to read as further
        ' conditions, for example " and ...", and must not contain clauses of its own.
        lSql = G_objService.SB_CheckAttSQL(System.Web.HttpUtility.UrlDecode(Request("MatchSQL")))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))
        lAttSQL = lSql + lTSQL
        '导出DETAIL.
        ImPortExcel(lAttSQL, oWB)
        ' The call order fixes the tab order: one sheet per currency first, then the
        ' local-currency pivot, then the line-by-line detail sheet. Any exception raised inside a
        ' builder propagates out of Page_Load before anything is written.
        ImPortCurExl(lAttSQL, oWB)
        ImPortACCExl(lAttSQL, oWB)

        Dim strFileName As String = "应收款.xls"
        If oWB Is Nothing Then

            Exit Sub
        End If

        Try
            Response.Clear()
            ' The content type marks the body as an Excel file. The filename in
            ' Content-Disposition is URL-encoded as UTF-8 so that the Chinese file name survives
            ' in the header.
            Response.ContentType = "application/x-excel"  '输出格式为EXCEL
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            Response.AddHeader("Content-Disposition", "attachment;filename=" + System.Web.HttpUtility.UrlEncode(strFileName, System.Text.Encoding.UTF8))
            ' Serialises the whole workbook straight into the response stream. All sheets must be
            ' finished before this point, because nothing can be added once the bytes are written.
            oWB.Write(Response.OutputStream)
        Catch ex As Exception
            ' Logs only the exception message under the key "ex". The bare Throw then rethrows the
            ' same exception, so the request still fails.
            G_objService.Sys_WriteDebug("ex", ex.Message)
            Throw
        End Try

        oWB = Nothing
        ' Response.End stops the page and flushes the workbook bytes already in the response.
        ' Under ASP.NET it does this by aborting the request thread.
        Response.End()

        Response.Write("<script>parent.G_DialogClose();</script>")
    End Sub

    ''' <summary>
    ''' Adds one pivot sheet per distinct currency, named through GetCurr. Each sheet has one row
    ''' per profit-center name, one column per lock-fee month and a row total, followed by a
    ''' grand-total row. The amounts are the open balance TotalFeeAmount minus OverFeeAmount in the
    ''' original currency. The column order of the pivot query has to match the header cells written
    ''' here, because cells are filled by position.
    ''' </summary>
    Private Sub ImPortExcel(strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim dt As DataTable
        Dim strSql As String
        ' Finds the currencies that need a sheet. The filters are fixed date cut-offs, receivable
        ' lines only (CreditDebitType = 1), OverFlag not 1, InnerFeeType 0 and AccountType 0, plus
        ' the request's extra conditions. A currency found here but with no nonzero balance still
        ' gets a sheet, holding only the title and header.
        strSql = " select distinct SvcAccount.CurrencyType from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo"
        strSql = strSql & "  where svcaccount.lockfeedate>='2000-01-01' "
        strSql = strSql & "  And SvcAccount.CreditDebitType = 1  "
        strSql = strSql & "   and SvcAccount.OverFlag<>1 "
        strSql = strSql & "   and svchbill.makingdate>='2018-10-01 00:00:00' and svcaccount.InnerFeeType=0 and svcaccount.AccountType=0"
        strSql = strSql & strAttSQL
        dt = G_objService.DB_ExecSelectSQLTable(strSql, False)
        ' With no matching currencies the method adds no sheets at all, and the workbook gets only
        ' the two sheets from the other builders.
        If dt.Rows.Count > 0 Then
            For lr As Integer = 0 To dt.Rows.Count - 1
                ' The raw CurrencyType value goes through SB_MyVal and CInt and then GetCurr, so
                ' the sheet tab shows the three-letter code for codes 0 to 15. The raw value, not
                ' the code, is what later queries compare against.
                Dim oSheet As ISheet = oWork.CreateSheet(GetCurr(CInt(G_objService.SB_MyVal(dt.Rows(lr)(0).ToString()))))
                Dim oRow As IRow = oSheet.CreateRow(0)
                ' Row height is in twentieths of a point: 16 * 60 = 960, which gives a 48-point
                ' title row.
                oRow.Height = 16 * 60
                Dim heads_style As ICellStyle = oWork.CreateCellStyle()
                heads_style.Alignment = HorizontalAlignment.Center
                heads_style.VerticalAlignment = VerticalAlignment.Center
                heads_style.WrapText = True
                Dim myfont As IFont = oWork.CreateFont()
                myfont.Boldweight = 32767 '文件粗体  
                ' FontHeight is also in twentieths of a point, so 270 is a 13.5-point title font.
                myfont.FontHeight = 270
                myfont.FontName = "Arial Black"
                heads_style.SetFont(myfont)
                Dim strSql1 As String
                Dim dt1 As DataTable
                ' Lists the distinct year/month pairs of LockFeeDate that still have an open
                ' balance in this currency. They are sorted, so month columns run oldest to
                ' newest. Each pair becomes one column, and the count N of these rows drives every
                ' column index below.
                strSql1 = "select distinct YEAR(svcaccount.lockfeedate),Month(svcaccount.lockfeedate)"
                strSql1 = strSql1 & "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
                strSql1 = strSql1 & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where svcaccount.lockfeedate>='2000-01-01' "
                strSql1 = strSql1 & "  And SvcAccount.CreditDebitType = 1  "
                strSql1 = strSql1 & "   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0"
                strSql1 = strSql1 & "   and svchbill.makingdate>='2018-10-01 00:00:00' and svcaccount.InnerFeeType=0 and svcaccount.AccountType=0"
                ' The currency is inserted as a quoted literal, so the month list, the detail
                ' query and the grand-total query all cover the same single currency.
                strSql1 = strSql1 & "   and SvcAccount.CurrencyType='" & dt.Rows(lr)(0).ToString() & "'"
                strSql1 = strSql1 & strAttSQL
                strSql1 = strSql1 & " order by YEAR(svcaccount.lockfeedate),Month(svcaccount.lockfeedate)"
                dt1 = G_objService.DB_ExecSelectSQLTable(strSql1, False)
                If dt1.Rows.Count > 0 Then
                    ' Sets widths for columns 0 through N+2: profit center, currency, N months and
                    ' the total. For example, with 3 months that is columns 0 to 5. Width is in
                    ' 1/256 of a character, so 30 * 150 = 4500 is about 17.6 characters. With no
                    ' months the widths are left at their defaults.
                    For lx As Integer = 0 To dt1.Rows.Count + 2
                        oSheet.SetColumnWidth(lx, 30 * 150)
                    Next
                End If
                Dim dtExp As DataTable

                dtExp = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MBLCloseDate),MAX(SvcHBill.MBLCloseDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=1 and SvcAccount.CreditDebitType=1   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0 and (MTObject.ObjTypeIdx  & Power(2,13))=0  and SvcHBill.MakingDate>'1900-01-01' and svcaccount.CurrencyType='" & dt.Rows(lr)(0).ToString() & "'" & strAttSQL, False)
                ' The title is merged across row 0 from column 0 to the total column N+2. With N =
                ' 3 it spans columns 0 to 5, and with N = 0 it still spans 0 to 2.
                oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, dt1.Rows.Count + 2))
                Dim cell As ICell = oRow.CreateCell(0)
                cell.SetCellValue("应收款")
                cell.CellStyle = heads_style
                ' Freezes the first two columns (profit center and currency) and the first two
                ' rows (title and header), so they stay visible while the month columns scroll.
                oSheet.CreateFreezePane(2, 2, 2, 2)
                ' body_style is used only for the bordered header row. Data cells use body_style1
                ' or decimal_style, which have no borders.
                Dim body_style As ICellStyle = oWork.CreateCellStyle()
                Dim font As IFont = oWork.CreateFont()
                body_style.Alignment = HorizontalAlignment.Center
                body_style.VerticalAlignment = VerticalAlignment.Center
                body_style.WrapText = True
                body_style.BorderBottom = BorderStyle.Medium
                body_style.BorderLeft = BorderStyle.Medium
                body_style.BorderTop = BorderStyle.Medium
                body_style.BorderRight = BorderStyle.Medium
                font.Boldweight = 32767 '文件粗体  
                font.FontHeight = 200
                font.FontName = "Arial"
                body_style.SetFont(font)
                oRow = Nothing
                ' Row 1 is the column header row. At 20 * 60 = 1200 twentieths it is 60 points
                ' high, which leaves room for wrapped text.
                oRow = oSheet.CreateRow(1)
                oRow.Height = 20 * 60
                cell = Nothing
                cell = oRow.CreateCell(0)
                cell.SetCellValue("利润中心")
                cell.CellStyle = body_style
                cell = Nothing
                cell = oRow.CreateCell(1)
                cell.SetCellValue("币种")
                cell.CellStyle = body_style
                Dim strTmp As String
                strTmp = ""
                ' This loop does two jobs at once. It writes the month label into header column lx
                ' + 2, and it appends the matching conditional SUM to strTmp. Header column k + 2
                ' and query column k + 2 therefore always describe the same month.
                If dt1.Rows.Count > 0 Then
                    For lx As Integer = 0 To dt1.Rows.Count - 1
                        Dim strTmp1 As String
                        strTmp1 = ""
                        ' The label is year followed by a two-digit month. If SB_MyVal returns the
                        ' bare numbers, year 2019 with month 3 takes this branch and gives
                        ' "201903", while month 11 takes the Else branch and gives "201911".
                        If G_objService.SB_MyVal(dt1.Rows(lx)(1)) < 10 Then
                            strTmp1 = G_objService.SB_MyVal(dt1.Rows(lx)(0).ToString()) & "0" & G_objService.SB_MyVal(dt1.Rows(lx)(1).ToString())
                        Else
                            strTmp1 = G_objService.SB_MyVal(dt1.Rows(lx)(0).ToString()) & "" & G_objService.SB_MyVal(dt1.Rows(lx)(1).ToString())
                        End If
                        ' Each month adds one "sum(case when YEAR=... and Month=... then open
                        ' balance else 0 end)," expression, which turns rows into month columns
                        ' inside a single GROUP BY. The trailing comma is intentional: the overall
                        ' total SUM is appended straight after the last expression.
                        strTmp = strTmp & "sum(case when YEAR(SvcAccount.LockFeedate)=" & G_objService.SB_MyVal(dt1.Rows(lx)(0).ToString()) & " and Month(SvcAccount.LockFeedate)=" & G_objService.SB_MyVal(dt1.Rows(lx)(1).ToString()) & " then (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) else 0 end),"

                        cell = Nothing
                        cell = oRow.CreateCell(lx + 2)
                        cell.SetCellValue(strTmp1)
                        cell.CellStyle = body_style
                    Next
                End If
                cell = Nothing
                ' The total header sits at N + 2, right after the last month column. With no
                ' months it lands in column 2.
                cell = oRow.CreateCell(dt1.Rows.Count + 2)
                cell.SetCellValue("合计")
                cell.CellStyle = body_style
                Dim strTmp3 As String
                ' The select list gives the column layout read back below: index 0 is the
                ' profit-center name, 1 is CurrencyType, 2 to N+1 are the month sums, and N+2 is
                ' the overall open balance.
                strTmp3 = "select MTProfitCenter.ProfitCenterNameC,SvcAccount.CurrencyType," & strTmp
                strTmp3 = strTmp3 & "sum(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
                strTmp3 = strTmp3 & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where svcaccount.lockfeedate>='2000-01-01' "
                strTmp3 = strTmp3 & " And SvcAccount.CreditDebitType = 1  "
                strTmp3 = strTmp3 & "  and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0"
                strTmp3 = strTmp3 & "  and svchbill.makingdate>='2018-10-01 00:00:00' and svcaccount.InnerFeeType=0 and svcaccount.AccountType=0"
                strTmp3 = strTmp3 & " and svcaccount.CurrencyType='" & dt.Rows(lr)(0).ToString() & "'"
                strTmp3 = strTmp3 & strAttSQL
                ' Grouping by profit-center name gives one sheet row per name. All rows share the
                ' single currency already fixed by the WHERE clause, so grouping by CurrencyType
                ' as well does not split them further.
                strTmp3 = strTmp3 & "  group by ProfitCenterNameC,SvcAccount.CurrencyType"
                ' body_style1 is used for the text cells of the data rows: centred and wrapped,
                ' with no borders.
                Dim body_style1 As ICellStyle = oWork.CreateCellStyle()
                Dim font1 As IFont = oWork.CreateFont()
                body_style1.Alignment = HorizontalAlignment.Center
                body_style1.VerticalAlignment = VerticalAlignment.Center
                body_style1.WrapText = True
                font1.Boldweight = 32767 '文件粗体  
                font1.FontHeight = 200
                font1.FontName = "Arial"
                body_style1.SetFont(font1)

                Dim decimal_style As ICellStyle = oWork.CreateCellStyle()
                ' Built-in format "0.00" shows numeric cells with two decimals. It only affects
                ' cells that hold a number.
                decimal_style.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00") '保留小数数值的格式
                Try
                    Dim dtDetail As DataTable = G_objService.DB_ExecSelectSQLTable(strTmp3, False)
                    Dim strtmpT2 As String
                    ' The grand-total query reuses the same month expressions. It puts an empty
                    ' first column in place of the profit-center name and groups only by the
                    ' already-fixed currency, so its columns sit at the same indices as dtDetail
                    ' and the same lz + 2 offsets can read it.
                    strtmpT2 = "select '',SvcAccount.CurrencyType," & strTmp
                    strtmpT2 = strtmpT2 & "SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
                    strtmpT2 = strtmpT2 & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where svcaccount.lockfeedate>='2000-01-01' "
                    strtmpT2 = strtmpT2 & "  And SvcAccount.CreditDebitType = 1  "
                    strtmpT2 = strtmpT2 & "  and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0"
                    strtmpT2 = strtmpT2 & "  and svchbill.makingdate>='2018-10-01 00:00:00' and svcaccount.InnerFeeType=0 and svcaccount.AccountType=0"
                    strtmpT2 = strtmpT2 & "  and svcaccount.CurrencyType='" & dt.Rows(lr)(0).ToString() & "'"
                    strtmpT2 = strtmpT2 & strAttSQL
                    strtmpT2 = strtmpT2 & " group by SvcAccount.CurrencyType"
                    Dim dtT2 As DataTable = G_objService.DB_ExecSelectSQLTable(strtmpT2, False)
                    Dim lnT2 As Integer = 0
                    ' With no detail rows this loop does not run, so the sheet keeps only the
                    ' title and header, and no grand-total row is written either.
                    For ln As Integer = 0 To dtDetail.Rows.Count - 1
                        ' Data starts at sheet row 2, below the title (row 0) and the header (row
                        ' 1). Row ln of dtDetail lands on sheet row ln + 2.
                        oRow = oSheet.CreateRow(ln + 2)
                        oRow.Height = 800
                        cell = Nothing
                        cell = oRow.CreateCell(0)
                        cell.SetCellValue(dtDetail.Rows(ln)(0).ToString())
                        cell.CellStyle = body_style1
                        cell = Nothing
                        cell = oRow.CreateCell(1)
                        ' The currency column shows the three-letter code from GetCurr rather than
                        ' the stored number.
                        cell.SetCellValue(GetCurr(CInt(G_objService.SB_MyVal(dtDetail.Rows(ln)(1).ToString()))))
                        cell.CellStyle = body_style1
                        If dt1.Rows.Count > 0 Then
                            For lz As Integer = 0 To dt1.Rows.Count - 1
                                cell = Nothing
                                cell = oRow.CreateCell(lz + 2)
                                ' Month values are converted through SB_MyVal before being
                                ' written, so that decimal_style formats them as numbers.
                                cell.SetCellValue(G_objService.SB_MyVal(dtDetail.Rows(ln)(lz + 2).ToString()))
                                cell.CellStyle = decimal_style
                            Next
                        End If
                        cell = Nothing
                        cell = oRow.CreateCell(dt1.Rows.Count + 2)
                        cell.SetCellValue(G_objService.SB_MyVal(dtDetail.Rows(ln)(dt1.Rows.Count + 2).ToString()))
                        cell.CellStyle = decimal_style
                        ' The grand total is written only while handling the last detail row, on
                        ' the row just below it. For example, 5 profit centers fill rows 2 to 6
                        ' (ln = 0 to 4), and the total goes to row 4 + 3 = 7.
                        If ln = dtDetail.Rows.Count - 1 Then


                            oRow = oSheet.CreateRow(ln + 3)
                            oRow.Height = 16 * 50
                            cell = Nothing
                            cell = oRow.CreateCell(0)
                            cell.SetCellValue("合计：")
                            cell.CellStyle = body_style1
                            If dt1.Rows.Count > 0 Then
                                For lz As Integer = 0 To dt1.Rows.Count - 1
                                    cell = Nothing
                                    cell = oRow.CreateCell(lz + 2)
                                    ' dtT2.Rows(0) is read only when detail rows exist. Its
                                    ' filters are the same as the detail query's, so it has a row
                                    ' whenever the detail query does.
                                    cell.SetCellValue(G_objService.SB_MyVal(dtT2.Rows(0)(lz + 2).ToString()))
                                    cell.CellStyle = decimal_style
                                Next
                            End If
                            cell = Nothing
                            cell = oRow.CreateCell(dt1.Rows.Count + 2)
                            cell.SetCellValue(G_objService.SB_MyVal(dtT2.Rows(0)(dt1.Rows.Count + 2).ToString()))
                            cell.CellStyle = decimal_style
                        End If
                    Next
                Catch ex As Exception
                    ' Logs the message under "SvcImportExcel" and rethrows. The failure reaches
                    ' Page_Load, and no file is sent.
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    Throw ex
                End Try
                oSheet = Nothing
            Next
        End If
    End Sub
    ''' <summary>
    ''' Adds the detail sheet with one row per open receivable fee line. It has 25 columns (0 to
    ''' 24), filled strictly by position from a single query. Any change to the select list must
    ''' keep the same order as the header cells written above it.
    ''' </summary>
    Public Sub ImPortACCExl(strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim oSheet As ISheet = oWork.CreateSheet("费用详情表")
        Dim oRow As IRow = oSheet.CreateRow(0)
        Dim heads_style As ICellStyle = oWork.CreateCellStyle()
        Dim myfont As IFont = oWork.CreateFont()
        '以下是边框样式  
        heads_style.BorderTop = BorderStyle.Dotted
        heads_style.BorderBottom = BorderStyle.Dotted
        heads_style.BorderLeft = BorderStyle.Dotted
        heads_style.BorderRight = BorderStyle.Dotted
        heads_style.VerticalAlignment = VerticalAlignment.Center '垂直  


        ' The title cell is merged across columns 0 to 6 of row 0.
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 6))
        Dim cell As ICell = oRow.CreateCell(0)
        cell.SetCellValue("费用数据明细表")
        cell.CellStyle = heads_style

        ' Each of these widths is 4500/256, about 17.6 characters, for columns 0 through 23.
        oSheet.SetColumnWidth(0, 30 * 150)
        oSheet.SetColumnWidth(1, 30 * 150)
        oSheet.SetColumnWidth(2, 30 * 150)
        oSheet.SetColumnWidth(3, 30 * 150)
        oSheet.SetColumnWidth(4, 30 * 150)
        oSheet.SetColumnWidth(5, 30 * 150)
        oSheet.SetColumnWidth(6, 30 * 150)
        oSheet.SetColumnWidth(7, 30 * 150)
        oSheet.SetColumnWidth(8, 30 * 150)
        oSheet.SetColumnWidth(9, 30 * 150)
        oSheet.SetColumnWidth(10, 30 * 150)
        oSheet.SetColumnWidth(11, 30 * 150)
        oSheet.SetColumnWidth(12, 30 * 150)
        oSheet.SetColumnWidth(13, 30 * 150)
        oSheet.SetColumnWidth(14, 30 * 150)
        oSheet.SetColumnWidth(15, 30 * 150)
        oSheet.SetColumnWidth(16, 30 * 150)
        oSheet.SetColumnWidth(17, 30 * 150)
        oSheet.SetColumnWidth(18, 30 * 150)
        oSheet.SetColumnWidth(19, 30 * 150)
        oSheet.SetColumnWidth(20, 30 * 150)
        oSheet.SetColumnWidth(21, 30 * 150)
        oSheet.SetColumnWidth(22, 30 * 150)
        oSheet.SetColumnWidth(23, 30 * 150)

        '标题样式
        Dim body_style As ICellStyle = oWork.CreateCellStyle()
        Dim font As IFont = oWork.CreateFont()

        body_style.Alignment = HorizontalAlignment.Center
        body_style.VerticalAlignment = VerticalAlignment.Center

        body_style.WrapText = True
        body_style.BorderBottom = BorderStyle.Medium
        body_style.BorderLeft = BorderStyle.Medium
        body_style.BorderTop = BorderStyle.Medium
        body_style.BorderRight = BorderStyle.Medium

        font.Boldweight = 32767
        font.FontHeight = 200
        font.FontName = "Arial"
        body_style.SetFont(font)
        oRow = Nothing
        ' Header labels go into row 1, at columns 0 to 24. Each position must match the same
        ' position in the select list built into strTmp.
        oRow = oSheet.CreateRow(1)
        oRow.Height = 20 * 60
        cell = Nothing
        cell = oRow.CreateCell(0)
        cell.SetCellValue("工作号")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(1)
        cell.SetCellValue("业务时间")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(2)
        cell.SetCellValue("月份")
        cell.CellStyle = body_style

        cell = Nothing
        cell = oRow.CreateCell(3)
        cell.SetCellValue("结算单位")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(4)
        cell.SetCellValue("币种")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(5)
        cell.SetCellValue("已核销金额")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(6)
        cell.SetCellValue("未核销金额")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(7)
        cell.SetCellValue("接单分公司")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(8)
        cell.SetCellValue("操作分公司")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(9)
        cell.SetCellValue("利润中心")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(10)
        cell.SetCellValue("业务部门")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(11)
        cell.SetCellValue("操作部门")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(12)
        cell.SetCellValue("税务发票号")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(13)
        cell.SetCellValue("对账日期")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(14)
        cell.SetCellValue("开票日期")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(15)
        cell.SetCellValue("核销日期")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(16)
        cell.SetCellValue("核销单编号")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(17)
        cell.SetCellValue("费用名称")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(18)
        cell.SetCellValue("应收")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(19)
        cell.SetCellValue("应付")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(20)
        cell.SetCellValue("本位币应收")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(21)
        cell.SetCellValue("本位币应付")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(22)
        cell.SetCellValue("锁费日期")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(23)
        cell.SetCellValue("备注")
        cell.CellStyle = body_style
        cell = Nothing
        cell = oRow.CreateCell(24)
        cell.SetCellValue("账单类型")
        cell.CellStyle = body_style

        Dim body_style1 As ICellStyle = oWork.CreateCellStyle()
        Dim font1 As IFont = oWork.CreateFont()

        body_style1.Alignment = HorizontalAlignment.Center
        body_style1.VerticalAlignment = VerticalAlignment.Center

        body_style1.WrapText = True

        font1.Boldweight = 32767
        font1.FontHeight = 200
        font1.FontName = "Arial"
        body_style1.SetFont(font1)

        Dim strTmp As String
        strTmp = "select MasterCode,"
        ' Column 1 is the business date. It uses ETDDate when ImExType is 0, MakingDate when
        ' airseatype is 3, and ETADate otherwise. It is formatted with SQL Server style 23
        ' (yyyy-mm-dd), and left blank when the chosen date is not after the 1900 placeholder.
        strTmp = strTmp & "(case when (case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end)>'1900-01-01 00:00:00.000' then Convert(varchar(100),(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),23) else '' end),"
        ' Column 2 applies the same date choice but keeps only the first 7 characters of style 21
        ' (yyyy-mm-dd hh:mi:ss.mmm). That gives the year-month text yyyy-mm.
        strTmp = strTmp & "(case when (case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end)>'1900-01-01 00:00:00.000' then  left(convert(varchar,(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),21),7) else '' end),"
        ' Columns 3 to 12, in order: fee object name, currency code, amount already written off,
        ' open balance, two department names, profit-center name, two section names, and invoice
        ' code.
        strTmp = strTmp & "obj.ObjectNameC, SvcAccount.CurrencyType, (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC, cosse.ProfitCenterNameC, MTSection.SectionNameC, ses.SectionNameC, SvcAccount.InvoiceCode,"
        ' Columns 13 to 15 are three account dates in style 120 (yyyy-mm-dd hh:mi:ss). Each
        ' becomes an empty string when it is not after the 1900 placeholder, so unset dates show
        ' blank.
        strTmp = strTmp & "( case  when SvcAccount.FinOverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.FinOverDate,120) else '' end) as 'finoverdate' , "
        strTmp = strTmp & "( case  when SvcAccount.PrintDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.PrintDate,120) else '' end) as 'PrintDate' ,"
        strTmp = strTmp & "( case  when SvcAccount.OverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.OverDate,120) else '' end) as 'OverDate',"
        ' Column 16 comes from the database function Fun_FMSFinvoercode for each AccountID. Column
        ' 17 is the fee type name.
        strTmp = strTmp & " dbo.Fun_FMSFinvoercode(SvcAccount.AccountID), MTFeeType.FeeTypeNameC, "
        ' Columns 18 to 21 split TotalFeeAmount by CreditDebitType (1 and 0), then repeat the
        ' split multiplied by ExchangeRate. A rate of zero or below is replaced by 0, so such
        ' lines show 0 in the converted columns.
        strTmp = strTmp & "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),"
        strTmp = strTmp & "( case  when svcaccount.lockfeedate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),svcaccount.lockfeedate,120) else '' end) as 'lockfeedates',"
        ' Column 23 is the order-fee note and column 24 the raw account type. The two inner joins
        ' drop bills that have no matching order customer or account; the left joins only fill in
        ' names and may leave them empty.
        strTmp = strTmp & " SvcOrderFee.OrderFeeNote,svcaccount.accounttype from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        strTmp = strTmp & "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTProfitCenter cosse on  cosse.ProfitCenterNo=svcaccount.Costcenter"
        ' Uses the same base filters as the pivot sheets and adds DeleteFlag not 1 and a positive
        ' HBillID, so deleted bills are excluded here.
        strTmp = strTmp & " where  SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0  and svcaccount.lockfeedate>='2000-01-01' "
        strTmp = strTmp & "  And SvcAccount.CreditDebitType = 1  "
        strTmp = strTmp & "  and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0"
        strTmp = strTmp & "  and svchbill.makingdate>='2018-10-01 00:00:00' and svcaccount.InnerFeeType=0 and svcaccount.AccountType=0"
        strTmp = strTmp & strAttSQL
        Dim dt As DataTable
        dt = G_objService.DB_ExecSelectSQLTable(strTmp, False)
        ' Logs the full query text under key "05" after it has already run.
        G_objService.Sys_WriteDebug("05", strTmp)
        Dim decimal_style As ICellStyle = oWork.CreateCellStyle()
        decimal_style.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00") '保留小数数值的格式 
        Try

            ' Each result row i goes to sheet row i + 2. Every column is written as text via
            ' ToString, except 4 and 24, which are mapped to labels.
            For i As Integer = 0 To dt.Rows.Count - 1
                oRow = oSheet.CreateRow(i + 2)
                oRow.Height = 16 * 50
                cell = Nothing
                cell = oRow.CreateCell(0)
                cell.SetCellValue(dt.Rows(i)(0).ToString)
                cell.CellStyle = body_style1

                cell = Nothing
                cell = oRow.CreateCell(1)
                cell.SetCellValue(dt.Rows(i)(1).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(2)
                cell.SetCellValue(dt.Rows(i)(2).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(3)
                cell.SetCellValue(dt.Rows(i)(3).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(4)
                ' CInt needs a numeric CurrencyType here. An empty or non-numeric value throws,
                ' and the Catch below logs and rethrows it.
                cell.SetCellValue(GetCurr(CInt(dt.Rows(i)(4).ToString())))
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(5)
                cell.SetCellValue(dt.Rows(i)(5).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(6)
                cell.SetCellValue(dt.Rows(i)(6).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(7)
                cell.SetCellValue(dt.Rows(i)(7).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(8)
                cell.SetCellValue(dt.Rows(i)(8).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(9)
                cell.SetCellValue(dt.Rows(i)(9).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(10)
                cell.SetCellValue(dt.Rows(i)(10).ToString)
                cell.CellStyle = body_style1


                cell = Nothing
                cell = oRow.CreateCell(11)
                cell.SetCellValue(dt.Rows(i)(11).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(12)
                cell.SetCellValue(dt.Rows(i)(12).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(13)
                cell.SetCellValue(dt.Rows(i)(13).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(14)
                cell.SetCellValue(dt.Rows(i)(14).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(15)
                cell.SetCellValue(dt.Rows(i)(15).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(16)
                cell.SetCellValue(dt.Rows(i)(16).ToString)
                cell.CellStyle = body_style1


                cell = Nothing
                cell = oRow.CreateCell(17)
                cell.SetCellValue(dt.Rows(i)(17).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(18)
                cell.SetCellValue(dt.Rows(i)(18).ToString)
                cell.CellStyle = body_style1


                cell = Nothing
                cell = oRow.CreateCell(19)
                cell.SetCellValue(dt.Rows(i)(19).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(20)
                cell.SetCellValue(dt.Rows(i)(20).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(21)
                cell.SetCellValue(dt.Rows(i)(21).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(22)
                cell.SetCellValue(dt.Rows(i)(22).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(23)
                cell.SetCellValue(dt.Rows(i)(23).ToString)
                cell.CellStyle = body_style1
                cell = Nothing
                cell = oRow.CreateCell(24)
                ' The account type is mapped through GetAcc. Codes 0 to 4 get a label; other
                ' values become an empty cell.
                cell.SetCellValue(GetAcc(CInt(dt.Rows(i)(24).ToString())))
                cell.CellStyle = body_style1
            Next
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try

        oSheet = Nothing
    End Sub
    ''' <summary>
    ''' Builds the "本位币" pivot with one row per profit-center name and one column per lock-fee
    ''' month. All currencies are combined by multiplying each open balance by EXCHANGERATE before
    ''' summing. Unlike ImPortExcel there is no currency column, so month columns start at index 1
    ''' and the total sits at N + 1.
    ''' </summary>
    Public Sub ImPortCurExl(strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim oSheet As ISheet = oWork.CreateSheet("本位币")
        Dim oRow As IRow = oSheet.CreateRow(0)
        oRow.Height = 16 * 60
        Dim heads_style As ICellStyle = oWork.CreateCellStyle()
        heads_style.Alignment = HorizontalAlignment.Center
        heads_style.VerticalAlignment = VerticalAlignment.Center
        heads_style.WrapText = True
        Dim myfont As IFont = oWork.CreateFont()
        myfont.Boldweight = 32767 '文件粗体  
        myfont.FontHeight = 270
        myfont.FontName = "Arial Black"
        heads_style.SetFont(myfont)
        Dim strSql As String
        Dim dt As DataTable
        ' The months come from all currencies together, unlike the per-currency lists in
        ' ImPortExcel. This sheet can therefore have more month columns than any single currency
        ' sheet.
        strSql = "select distinct YEAR(SvcAccount.LockFeedate),Month(SvcAccount.LockFeedate)"
        strSql = strSql & "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
        strSql = strSql & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo   where svcaccount.lockfeedate>='2000-01-01' "
        strSql = strSql & "  And SvcAccount.CreditDebitType = 1  "
        strSql = strSql & "   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0"
        strSql = strSql & "   and svchbill.makingdate>='2018-10-01 00:00:00' and svcaccount.InnerFeeType=0 and svcaccount.AccountType=0"
        strSql = strSql & strAttSQL
        strSql = strSql & " order by YEAR(SvcAccount.LockFeedate),Month(SvcAccount.LockFeedate)"
        dt = G_objService.DB_ExecSelectSQLTable(strSql, False)
        If dt.Rows.Count > 0 Then

            ' Widths are set for columns 0 through N + 2, one more column than this layout (name,
            ' N months, total) uses.
            For lx As Integer = 0 To dt.Rows.Count + 2
                oSheet.SetColumnWidth(lx, 30 * 150)
            Next
        End If
        Dim dtExp As DataTable
        dtExp = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MBLCloseDate),MAX(SvcHBill.MBLCloseDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MBLCloseFlag=1 and SvcAccount.CreditDebitType=1   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=0 and (MTObject.ObjTypeIdx  & Power(2,13))=0  and SvcHBill.MakingDate>'1900-01-01' " & strAttSQL, False)
        ' The title merge runs to column N + 2, for example columns 0 to 5 with 3 months.
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, dt.Rows.Count + 2))
        Dim cell As ICell = oRow.CreateCell(0)
        cell.SetCellValue("本位币")
        cell.CellStyle = heads_style
        ' Freezes the first two rows and the first two columns, so the profit-center column and
        ' the first month column stay in view.
        oSheet.CreateFreezePane(2, 2, 2, 2)
        Dim body_style As ICellStyle = oWork.CreateCellStyle()
        Dim font As IFont = oWork.CreateFont()
        body_style.Alignment = HorizontalAlignment.Center
        body_style.VerticalAlignment = VerticalAlignment.Center
        body_style.WrapText = True
        body_style.BorderBottom = BorderStyle.Medium
        body_style.BorderLeft = BorderStyle.Medium
        body_style.BorderTop = BorderStyle.Medium
        body_style.BorderRight = BorderStyle.Medium
        font.Boldweight = 32767 '文件粗体  
        font.FontHeight = 200
        font.FontName = "Arial"
        body_style.SetFont(font)
        oRow = Nothing
        oRow = oSheet.CreateRow(1)
        oRow.Height = 20 * 60
        cell = Nothing
        cell = oRow.CreateCell(0)
        ' Only the profit-center header is written before the months. Column 1 therefore belongs
        ' to the first month, not to a currency.
        cell.SetCellValue("利润中心")
        cell.CellStyle = body_style

        Dim strTmp As String
        strTmp = ""
        If dt.Rows.Count > 0 Then
            For lx As Integer = 0 To dt.Rows.Count - 1
                Dim strTmp1 As String
                strTmp1 = ""
                ' Same label rule as in ImPortExcel: a month below 10 gets a leading zero, so
                ' month 3 of 2019 reads "201903" when SB_MyVal returns the bare numbers.
                If G_objService.SB_MyVal(dt.Rows(lx)(1)) < 10 Then
                    strTmp1 = G_objService.SB_MyVal(dt.Rows(lx)(0).ToString()) & "0" & G_objService.SB_MyVal(dt.Rows(lx)(1).ToString())
                Else
                    strTmp1 = G_objService.SB_MyVal(dt.Rows(lx)(0).ToString()) & "" & G_objService.SB_MyVal(dt.Rows(lx)(1).ToString())
                End If
                ' Each month sum multiplies the open balance by EXCHANGERATE row by row, so
                ' amounts in different currencies become comparable before they are added
                ' together.
                strTmp = strTmp & "sum(case when YEAR(SvcAccount.LockFeedate)=" & G_objService.SB_MyVal(dt.Rows(lx)(0).ToString()) & " and Month(SvcAccount.LockFeedate)=" & G_objService.SB_MyVal(dt.Rows(lx)(1).ToString()) & " then (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE else 0 end),"
                cell = Nothing
                cell = oRow.CreateCell(lx + 1)
                cell.SetCellValue(strTmp1)
                cell.CellStyle = body_style
            Next
        End If
        cell = Nothing
        ' The total header goes to N + 1. With 3 months the month headers are in columns 1 to 3
        ' and the total is in column 4.
        cell = oRow.CreateCell(dt.Rows.Count + 1)
        cell.SetCellValue("合计")
        cell.CellStyle = body_style
        Dim strTmp3 As String
        ' Query columns: index 0 is the profit-center name, 1 to N are the converted month sums,
        ' and N + 1 is the converted overall total. These offsets match the cells written below.
        strTmp3 = "select MTProfitCenter.ProfitCenterNameC," & strTmp

        strTmp3 = strTmp3 & " SUM((SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE)  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
        strTmp3 = strTmp3 & "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo  where svcaccount.lockfeedate>='2000-01-01' "
        strTmp3 = strTmp3 & "  And SvcAccount.CreditDebitType = 1  "
        strTmp3 = strTmp3 & "   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0"
        strTmp3 = strTmp3 & "   and svchbill.makingdate>='2018-10-01 00:00:00' and svcaccount.InnerFeeType=0 and svcaccount.AccountType=0"
        strTmp3 = strTmp3 & strAttSQL
        ' Groups by profit-center name only, so each name's converted amounts from every currency
        ' fall into one row.
        strTmp3 = strTmp3 & "  group by ProfitCenterNameC"

        Dim body_style1 As ICellStyle = oWork.CreateCellStyle()
        Dim font1 As IFont = oWork.CreateFont()
        body_style1.Alignment = HorizontalAlignment.Center
        body_style1.VerticalAlignment = VerticalAlignment.Center
        body_style1.WrapText = True
        font1.Boldweight = 32767 '文件粗体  
        font1.FontHeight = 200
        font1.FontName = "Arial"
        body_style1.SetFont(font1)

        Dim decimal_style As ICellStyle = oWork.CreateCellStyle()
        decimal_style.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00") '保留小数数值的格式
        Try
            Dim dtDetail As DataTable = G_objService.DB_ExecSelectSQLTable(strTmp3, False)
            Dim strtmpT2 As String
            ' The grand-total query has no GROUP BY, and an aggregate without GROUP BY returns one
            ' row even when nothing matches. Its empty first column keeps the month sums at
            ' indices 1 to N, the same as dtDetail.
            strtmpT2 = "select ''," & strTmp
            strtmpT2 = strtmpT2 & "SUM((SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
            strtmpT2 = strtmpT2 & " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where svcaccount.lockfeedate>='2000-01-01' "
            strtmpT2 = strtmpT2 & "  And SvcAccount.CreditDebitType = 1  "
            strtmpT2 = strtmpT2 & "   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0"
            strtmpT2 = strtmpT2 & "   and svchbill.makingdate>='2018-10-01 00:00:00' and svcaccount.InnerFeeType=0 and svcaccount.AccountType=0"
            strtmpT2 = strtmpT2 & strAttSQL
            Dim dtT2 As DataTable = G_objService.DB_ExecSelectSQLTable(strtmpT2, False)
            Dim lnT2 As Integer = 0
            For ln As Integer = 0 To dtDetail.Rows.Count - 1
                ' Data rows start at sheet row 2. Each row is 16 * 50 = 800 twentieths, which is
                ' 40 points high.
                oRow = oSheet.CreateRow(ln + 2)
                oRow.Height = 16 * 50
                cell = Nothing
                cell = oRow.CreateCell(0)
                cell.SetCellValue(dtDetail.Rows(ln)(0).ToString())
                cell.CellStyle = body_style1
                If dt.Rows.Count > 0 Then
                    For lz As Integer = 0 To dt.Rows.Count - 1
                        cell = Nothing
                        cell = oRow.CreateCell(lz + 1)
                        ' Reads query column lz + 1 into sheet column lz + 1. The header loop used
                        ' the same offset, so the month label and its value share a column.
                        cell.SetCellValue(G_objService.SB_MyVal(dtDetail.Rows(ln)(lz + 1).ToString()))
                        cell.CellStyle = decimal_style
                    Next
                End If
                cell = Nothing
                cell = oRow.CreateCell(dt.Rows.Count + 1)
                cell.SetCellValue(G_objService.SB_MyVal(dtDetail.Rows(ln)(dt.Rows.Count + 1).ToString()))
                cell.CellStyle = decimal_style
                ' Once the last profit-center row is written, the grand total goes on the very
                ' next row. For example, with 4 rows at sheet rows 2 to 5 the total lands on row
                ' 6. No detail rows means no total row.
                If ln = dtDetail.Rows.Count - 1 Then


                    oRow = oSheet.CreateRow(ln + 3)
                    oRow.Height = 16 * 50
                    cell = Nothing
                    cell = oRow.CreateCell(0)
                    cell.SetCellValue("合计：")
                    cell.CellStyle = body_style1
                    If dt.Rows.Count > 0 Then
                        For lz As Integer = 0 To dt.Rows.Count - 1
                            cell = Nothing
                            cell = oRow.CreateCell(lz + 1)
                            cell.SetCellValue(G_objService.SB_MyVal(dtT2.Rows(0)(lz + 1).ToString()))
                            cell.CellStyle = decimal_style
                        Next
                    End If
                    cell = Nothing
                    cell = oRow.CreateCell(dt.Rows.Count + 1)
                    cell.SetCellValue(G_objService.SB_MyVal(dtT2.Rows(0)(dt.Rows.Count + 1).ToString()))
                    cell.CellStyle = decimal_style
                End If
            Next
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        oSheet = Nothing

    End Sub
    ''' <summary>
    ''' Maps the stored currency number to a three-letter code for sheet names and cells. Codes 0 to
    ''' 15 are mapped, and any other number returns an empty string.
    ''' </summary>
    Public Function GetCurr(lnum As Integer) As String
        Dim strTmp As String = ""
        Select Case lnum
            Case 0
                strTmp = "RMB"
            Case 1
                strTmp = "USD"
            Case 2
                strTmp = "HKD"
            Case 3
                strTmp = "EUR"
            Case 4
                strTmp = "JPY"
            Case 5
                strTmp = "GBP"
            Case 6
                strTmp = "AUD"
            Case 7
                strTmp = "SGD"
            Case 8
                strTmp = "TWD"
            Case 9
                strTmp = "CHF"
            Case 10
                strTmp = "SEK"
            Case 11
                strTmp = "DKK"
            Case 12
                strTmp = "CAD"
            Case 13
                strTmp = "ZAR"
            Case 14
                strTmp = "NZD"
            Case 15
                strTmp = "NOK"
        End Select
        Return strTmp
    End Function
    ''' <summary>
    ''' Maps the stored account type number to a Chinese bill-type label for column 24 of the detail
    ''' sheet. Codes 0 to 4 are mapped, and any other number returns an empty string.
    ''' </summary>
    Public Function GetAcc(lnum As Integer) As String
        Dim strTmp As String = ""
        Select Case lnum
            Case 0
                strTmp = " 国内发票"
            Case 1
                strTmp = "国内专票"
            Case 2
                strTmp = "海外账单"
            Case 3
                strTmp = "预收付款"
            Case 4
                strTmp = "代收代付"
        End Select
        Return strTmp
    End Function
End Class
