Imports Newtonsoft.Json
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports System.Web
Imports System.Web.Script.Serialization
Imports NPOI.SS.Util
Imports System.Web.Services
''' <summary>
''' Builds an Excel download from queries filtered by a caller-supplied SQL fragment. Page_Load
''' loads the template workbook, ImPortExcel adds one summary sheet per currency, ImPortACCExl adds
''' a detail sheet, and then the workbook is streamed. The workbook is passed ByRef, and ImPortExcel
''' sets it to Nothing when no currency is found, which makes ImPortACCExl and Page_Load stop
''' without writing a file.
''' </summary>
Public Class BusinessAnalysis
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the MatchSQL request value after SB_Base64Decode; it is URL-decoded and passed through
    ''' SB_CheckAttSQL only when strSql is built.
    ''' </summary>
    Public lSql As String '页面查询列表的查询条件
    ''' <summary>
    ''' Holds the StrSQL request value after SB_CheckAttSQL; it is appended after the decoded lSql
    ''' to form the full filter.
    ''' </summary>
    Public lTSQL As String
    ''' <summary>
    ''' Runs the whole export in one request. ImPortExcel and ImPortACCExl are both called outside
    ''' the Try, so an exception they rethrow ends the request before any workbook bytes are
    ''' written.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When output is buffered, Response.Clear below discards this script, so it stays in the
        ' response only on the early exit taken when WorkBook is Nothing.
        Response.Write("<script>window.close();</script>")
        ' The template is read from SysExclTemple under the application base directory. New sheets
        ' are appended to it, so any sheets the template already holds come first in the download.
        Dim filestream = File.OpenRead(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString & "SysExclTemple\" & "DEMO.xls")
        Dim WorkBook As NPOI.HSSF.UserModel.HSSFWorkbook = New NPOI.HSSF.UserModel.HSSFWorkbook(filestream)
        lSql = G_objService.SB_Base64Decode(Request("MatchSQL"))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))
        ' The combined string is appended right after a condition in every query, so it must be
        ' empty or begin with a connector such as "and". It also goes into queries with different
        ' FROM clauses, so it can only name columns all of them expose, such as those of SvcHBill.
        Dim strSql As String = G_objService.SB_CheckAttSQL(HttpUtility.UrlDecode(lSql)) & lTSQL
        ' This call must come first: it is the only step that can set WorkBook to Nothing, and
        ' ImPortACCExl relies on that to skip the detail sheet.
        Call ImPortExcel(strSql, WorkBook)
        Call ImPortACCExl(strSql, WorkBook)
        Dim fname As String = "业务分析表.xls"
        ' This exit is reached when ImPortExcel found no currency rows and cleared the ByRef
        ' workbook.
        If WorkBook Is Nothing Then Exit Sub
        Try
            Response.Clear()
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The file name is URL-encoded as UTF-8 so its Chinese characters survive in the
            ' header.
            Response.AddHeader("Content-Disposition", "attachment;filename=" & HttpUtility.UrlEncode(fname, System.Text.Encoding.UTF8))
            ' Writes the binary .xls straight to the output stream, after the Clear above removed
            ' any earlier buffered text.
            WorkBook.Write(Response.OutputStream)
            Response.Flush()
            ' Stops the page's own markup from being appended after the workbook bytes.
            Response.SuppressContent = True
        Catch ex As Exception
            ' Only the message is logged and the exception is not rethrown, so a failure during
            ' the write can leave a truncated file in the response.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        WorkBook = Nothing
    End Sub

    ''' <summary>
    ''' Each sheet has a merged title in row 0 and a header row 1 with profit center, currency, one
    ''' column per year-month and a total column. One data row per profit center follows from row 2,
    ''' then a totals row. The whole layout depends on head.Rows.Count, which is read once per sheet
    ''' and used for headers, widths, merges and result column indexes.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)

        Dim lCurrSQL As String
        ' Derived table a groups by bill, currency, fee type and cost center. Its cut column sums
        ' positive outstanding amounts (TotalFeeAmount minus OverFee) of CreditDebitType 1 rows,
        ' and cut1 does the same for type 0 rows. HAVING keeps groups with cut above 0 and cut1 at
        ' or below 0. Example: a type 1 row of 100 with OverFee 30 adds 70 to cut, and a type 0
        ' row of 50 with OverFee 50 adds 0 to cut1, so the group is kept. A row with no
        ' SysAccOverLog gives a NULL difference, fails the >0 test and adds 0.
        lCurrSQL = " select distinct a.CurrencyType "
        lCurrSQL = lCurrSQL & "  from SvcHBill right join (select SvcHBill.HBillID ,SvcAccount.Costcenter,SvcAccount.CurrencyType, svcaccount.FeeTypeNo,SUM(case when SvcAccount.CreditDebitType=1 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)cut "
        lCurrSQL = lCurrSQL & " ,SUM(case when SvcAccount.CreditDebitType=0 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)cut1 from svchbill left join svcaccount on svcaccount.HBillID =svchbill.HBillID left join SysAccOverLog on SysAccOverLog.AccountID=SvcAccount.AccountID where   SvcAccount.ConfirmFlag=1 and SvcAccount.AccountType=4  "
        lCurrSQL = lCurrSQL & "group by  SvcHBill.HBillID ,SvcAccount.CurrencyType, svcaccount.FeeTypeNo,SvcAccount.Costcenter having SUM(case when SvcAccount.CreditDebitType=0 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)<=0 and SUM(case when SvcAccount.CreditDebitType=1 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)>0)a on a.HBillID =SvcHBill.HBillID left join MTProfitCenter on a.Costcenter =MTProfitCenter.ProfitCenterNo and a.Costcenter is not null "
        ' The filter follows "where 1=1", so an empty filter still leaves valid SQL.
        lCurrSQL = lCurrSQL & " where 1=1 " & strAttSQL
        Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(lCurrSQL, False)
        ' When no currency is found, no sheets are made and the Else branch clears the workbook
        ' instead.
        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                ' GetCurr turns each distinct currency code into the sheet name; codes outside 0
                ' to 15 get an empty string from it.
                Dim oSheetf As ISheet = oWork.CreateSheet(Me.GetCurr(CInt(G_objService.SB_MyVal(dt.Rows(i).Item(0).ToString))))
                Dim oRow As IRow = oSheetf.CreateRow(0)
                ' Row heights are in twentieths of a point, so 960 gives a 48-point title row.
                oRow.Height = CShort(960)
                Dim SecStyle02 As ICellStyle = oWork.CreateCellStyle()
                SecStyle02.Alignment = HorizontalAlignment.CENTER
                SecStyle02.VerticalAlignment = VerticalAlignment.CENTER
                SecStyle02.WrapText = True
                Dim fontTitle1 As IFont = oWork.CreateFont
                fontTitle1.Boldweight = Short.MaxValue
                ' 18 * 15 = 270 twentieths of a point, a 13.5-point title font.
                fontTitle1.FontHeight = 18 * 15
                fontTitle1.FontName = "Arial Black"
                SecStyle02.SetFont(fontTitle1)

                ' Uses the same derived table as the currency query, restricted to this sheet's
                ' currency; each distinct year and month of MakingDate becomes one month column.
                ' There is no ORDER BY, so month columns follow the order the database returns.
                ' strmonthtemp below is built in that same order, so headers and sums stay
                ' aligned.
                Dim strhead As String = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"
                strhead = strhead & "  from SvcHBill right join (select SvcHBill.HBillID ,SvcAccount.Costcenter,SvcAccount.CurrencyType, svcaccount.FeeTypeNo,SUM(case when SvcAccount.CreditDebitType=1 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)cut "
                strhead = strhead & " ,SUM(case when SvcAccount.CreditDebitType=0 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)cut1 from svchbill left join svcaccount on svcaccount.HBillID =svchbill.HBillID left join SysAccOverLog on SysAccOverLog.AccountID=SvcAccount.AccountID where   SvcAccount.ConfirmFlag=1 and SvcAccount.AccountType=4   and svcaccount.CurrencyType='" & dt.Rows(i).Item(0).ToString & "'"
                strhead = strhead & "group by  SvcHBill.HBillID ,SvcAccount.CurrencyType, svcaccount.FeeTypeNo,SvcAccount.Costcenter having SUM(case when SvcAccount.CreditDebitType=0 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)<=0 and SUM(case when SvcAccount.CreditDebitType=1 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)>0)a on a.HBillID =SvcHBill.HBillID left join MTProfitCenter on a.Costcenter =MTProfitCenter.ProfitCenterNo and a.Costcenter is not null "
                strhead = strhead & " where 1=1 " & strAttSQL
                Dim head As DataTable = G_objService.DB_ExecSelectSQLTable(strhead, False) '设置标题
                If head.Rows.Count > 0 Then
                    ' Sets widths for all head.Rows.Count + 3 columns: two label columns, the
                    ' months and the total. The width 4500 is in 1/256 of a character, about 17.6
                    ' characters; with 4 months, j runs from 0 to 6.
                    For j As Integer = 0 To head.Rows.Count + 2
                        oSheetf.SetColumnWidth(j, 4500)
                    Next
                End If
                '二
                Dim dtdate As DataTable = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MakingDate),MAX(SvcHBill.MakingDate) from svchbill left join svcaccount on svcaccount.HBillID =svchbill.HBillID left join SysAccOverLog on SysAccOverLog.AccountID=SvcAccount.AccountID where   SvcAccount.ConfirmFlag=1 and SvcAccount.AccountType=4   and SvcHBill.MakingDate>'1900-01-01' and svcaccount.CurrencyType='" & dt.Rows(i).Item(0).ToString & "'" & strAttSQL, False)


                ' Merges the title across the same head.Rows.Count + 3 columns, from column 0 to
                ' the total column.
                oSheetf.AddMergedRegion(New CellRangeAddress(0, 0, 0, head.Rows.Count + 2))
                Dim oCell As ICell = oRow.CreateCell(0)
                oCell.SetCellValue("垫付税金")
                oCell.CellStyle = SecStyle02

                ' Keeps the first two rows (title and headers) and the first two columns (profit
                ' center and currency) fixed while scrolling.
                oSheetf.CreateFreezePane(2, 2, 2, 2)
                Dim bmp As ICellStyle = oWork.CreateCellStyle
                Dim bmpFont As IFont = oWork.CreateFont
                bmp.Alignment = HorizontalAlignment.CENTER
                bmp.VerticalAlignment = VerticalAlignment.CENTER
                bmp.WrapText = True
                bmp.BorderBottom = BorderStyle.MEDIUM
                bmp.BorderLeft = BorderStyle.MEDIUM '划内边框
                bmp.BorderTop = BorderStyle.MEDIUM
                bmp.BorderRight = BorderStyle.MEDIUM
                bmpFont.Boldweight = Short.MaxValue
                ' 10 * 20 = 200 twentieths of a point, a 10-point header font.
                bmpFont.FontHeight = 10 * 20
                bmpFont.FontName = "Arial"

                bmp.SetFont(bmpFont)
                oRow = Nothing

                oRow = oSheetf.CreateRow(1)
                ' 1200 twentieths of a point gives a 60-point header row for the wrapped header
                ' text.
                oRow.Height = CShort(1200)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("利润中心")
                oCell.CellStyle = bmp
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("币种")
                oCell.CellStyle = bmp
                Dim strmonthtemp As String = ""
                If head.Rows.Count > 0 Then
                    For k As Integer = 0 To head.Rows.Count - 1
                        Dim strmonthtitle As String = ""
                        ' Months below 10 get a leading zero, so every title is the year followed
                        ' by two month digits: month 3 gives "03" and month 11 stays "11".
                        If G_objService.SB_MyVal(head.Rows(k).Item(1)) < 10 Then
                            strmonthtitle = G_objService.SB_MyVal(head.Rows(k).Item(0).ToString) & "0" & G_objService.SB_MyVal(head.Rows(k).Item(1).ToString)
                        Else
                            strmonthtitle = G_objService.SB_MyVal(head.Rows(k).Item(0).ToString) & G_objService.SB_MyVal(head.Rows(k).Item(1).ToString)
                        End If
                        ' Adds one SUM(CASE) per month, each with a trailing comma; the SUM(cut)
                        ' appended next completes the select list. Result column k + 2 is
                        ' therefore month k, and column head.Rows.Count + 2 is the overall total.
                        ' With no months the list is just name, currency and SUM(cut) at index 2,
                        ' which still matches head.Rows.Count + 2.
                        strmonthtemp = strmonthtemp & "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(head.Rows(k).Item(0).ToString) & " and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(head.Rows(k).Item(1).ToString) & " then cut else 0 end),"
                        oCell = Nothing
                        ' Month columns start at index 2, after the profit center and currency
                        ' columns.
                        oCell = oRow.CreateCell(k + 2)
                        oCell.SetCellValue(strmonthtitle)
                        oCell.CellStyle = bmp
                    Next
                End If
                oCell = Nothing
                ' The total column sits right after the last month column.
                oCell = oRow.CreateCell(head.Rows.Count + 2)
                oCell.SetCellValue("合计")
                oCell.CellStyle = bmp
                ' The outer query groups by profit center name and currency. Bills whose cost
                ' center matches no MTProfitCenter fall into a group with a NULL name, which
                ' ToString writes as an empty cell.
                Dim strSQL As String = "select MTProfitCenter.ProfitCenterNameC,a.CurrencyType, " & strmonthtemp
                strSQL = strSQL & "SUM(cut) from SvcHBill right join (select SvcHBill.HBillID ,SvcAccount.Costcenter,SvcAccount.CurrencyType, svcaccount.FeeTypeNo,SUM(case when SvcAccount.CreditDebitType=1 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)cut "
                strSQL = strSQL & " ,SUM(case when SvcAccount.CreditDebitType=0 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)cut1 from svchbill left join svcaccount on svcaccount.HBillID =svchbill.HBillID left join SysAccOverLog on SysAccOverLog.AccountID=SvcAccount.AccountID where   SvcAccount.ConfirmFlag=1 and SvcAccount.AccountType=4   and svcaccount.CurrencyType='" & dt.Rows(i).Item(0).ToString & "'"
                strSQL = strSQL & "group by  SvcHBill.HBillID ,SvcAccount.CurrencyType, svcaccount.FeeTypeNo,SvcAccount.Costcenter having SUM(case when SvcAccount.CreditDebitType=0 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)<=0 and SUM(case when SvcAccount.CreditDebitType=1 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)>0)a on a.HBillID =SvcHBill.HBillID left join MTProfitCenter on a.Costcenter =MTProfitCenter.ProfitCenterNo and a.Costcenter is not null "
                strSQL = strSQL & " where 1=1 " & strAttSQL
                strSQL = strSQL & "  group by ProfitCenterNameC,a.CurrencyType"
                Dim bms As ICellStyle = oWork.CreateCellStyle
                Dim bmsFont As IFont = oWork.CreateFont
                bms.Alignment = HorizontalAlignment.CENTER
                bms.VerticalAlignment = VerticalAlignment.CENTER
                bms.WrapText = True
                bmsFont.Boldweight = Short.MaxValue
                bmsFont.FontHeight = 10 * 20
                bmsFont.FontName = "Arial"
                bms.SetFont(bmsFont)
                Dim bmsd As ICellStyle = oWork.CreateCellStyle
                bmsd.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

                ' Any failure while querying or filling rows is logged and rethrown, which ends
                ' the export for all sheets.
                Try
                    Dim SvcDatas As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                    ' Builds the same sums without the profit center, grouped only by currency.
                    ' The blank first column keeps its column indexes identical to SvcDatas, so
                    ' the same o + 2 offsets work for the totals row.
                    Dim strtotal As String = "select '',a.CurrencyType, " & strmonthtemp
                    strtotal = strtotal & "SUM(cut) from SvcHBill right join (select SvcHBill.HBillID ,SvcAccount.Costcenter,SvcAccount.CurrencyType, svcaccount.FeeTypeNo,SUM(case when SvcAccount.CreditDebitType=1 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)cut "
                    strtotal = strtotal & " ,SUM(case when SvcAccount.CreditDebitType=0 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)cut1 from svchbill left join svcaccount on svcaccount.HBillID =svchbill.HBillID left join SysAccOverLog on SysAccOverLog.AccountID=SvcAccount.AccountID where   SvcAccount.ConfirmFlag=1 and SvcAccount.AccountType=4   and svcaccount.CurrencyType='" & dt.Rows(i).Item(0).ToString & "'"
                    strtotal = strtotal & "group by  SvcHBill.HBillID ,SvcAccount.CurrencyType, svcaccount.FeeTypeNo,SvcAccount.Costcenter having SUM(case when SvcAccount.CreditDebitType=0 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)<=0 and SUM(case when SvcAccount.CreditDebitType=1 and (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee)>0 then (SvcAccount.TotalFeeAmount-SysAccOverLog.OverFee) else 0 end)>0)a on a.HBillID =SvcHBill.HBillID left join MTProfitCenter on a.Costcenter =MTProfitCenter.ProfitCenterNo and a.Costcenter is not null "
                    strtotal = strtotal & " where 1=1 " & strAttSQL
                    strtotal = strtotal & "  group by a.CurrencyType"
                    Dim DatasTotal As DataTable = G_objService.DB_ExecSelectSQLTable(strtotal, False)
                    ' Data rows start at sheet row 2, below the title and header rows. With no
                    ' data rows the sheet keeps only its headers and gets no totals row.
                    For k As Integer = 0 To SvcDatas.Rows.Count - 1
                        oRow = oSheetf.CreateRow(k + 2)
                        oRow.Height = CShort(800)
                        oCell = Nothing
                        oCell = oRow.CreateCell(0)
                        oCell.SetCellValue(SvcDatas.Rows(k).Item(0).ToString)
                        oCell.CellStyle = bms

                        oCell = Nothing
                        oCell = oRow.CreateCell(1)
                        ' The currency code is turned back into text through GetCurr, as for the
                        ' sheet name.
                        oCell.SetCellValue(GetCurr(CInt(G_objService.SB_MyVal(SvcDatas.Rows(k).Item(1).ToString))))
                        oCell.CellStyle = bms
                        If head.Rows.Count > 0 Then
                            For o As Integer = 0 To head.Rows.Count - 1
                                oCell = Nothing
                                oCell = oRow.CreateCell(o + 2)
                                ' Month cells get no style, so they use the workbook default.
                                oCell.SetCellValue(G_objService.SB_MyVal(SvcDatas.Rows(k).Item(o + 2).ToString))
                            Next
                        End If
                        oCell = Nothing
                        oCell = oRow.CreateCell(head.Rows.Count + 2)
                        oCell.SetCellValue(G_objService.SB_MyVal(SvcDatas.Rows(k).Item(head.Rows.Count + 2).ToString))

                        ' After the last data row, the totals row goes one row lower. Example:
                        ' three profit centers fill rows 2, 3 and 4, and the totals row is row 5.
                        If k = SvcDatas.Rows.Count - 1 Then
                            oRow = oSheetf.CreateRow(k + 3)
                            oRow.Height = CShort(800)
                            oCell = Nothing
                            oCell = oRow.CreateCell(0)
                            oCell.SetCellValue("合计：")
                            oCell.CellStyle = bms
                            If head.Rows.Count > 0 Then
                                For o As Integer = 0 To head.Rows.Count - 1
                                    oCell = Nothing
                                    oCell = oRow.CreateCell(o + 2)
                                    ' Rows(0) is read only when SvcDatas has rows. Both queries
                                    ' share every filter, so DatasTotal then has at least that
                                    ' currency's row.
                                    oCell.SetCellValue(G_objService.SB_MyVal(DatasTotal.Rows(0).Item(o + 2).ToString))
                                Next
                            End If
                            oCell = Nothing
                            oCell = oRow.CreateCell(head.Rows.Count + 2)
                            oCell.SetCellValue(G_objService.SB_MyVal(DatasTotal.Rows(0).Item(head.Rows.Count + 2).ToString))
                        End If
                    Next
                Catch ex As Exception
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    ' The exception is rethrown after logging. The call in Page_Load is outside
                    ' its Try, so the request fails instead of sending a workbook.
                    Throw ex
                End Try
                oSheetf = Nothing
            Next
        Else
            ' Because oWork is ByRef, this clears Page_Load's WorkBook, so ImPortACCExl returns at
            ' once and Page_Load exits before writing.
            oWork = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Lists one row per confirmed AccountType 4 account of a non-deleted bill, in 24 columns. Each
    ''' column maps by position to one of the 24 select columns of strSQL, so changing the query's
    ''' column order or count means changing the headers and the fill loop with it.
    ''' </summary>
    Public Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Returns when ImPortExcel has cleared the workbook for lack of currencies.
        If oWork Is Nothing Then Exit Sub
        Dim oSheet As ISheet = oWork.CreateSheet("费用详情表")
        Dim oRow As IRow = oSheet.CreateRow(0)
        Dim cellStyle As ICellStyle = oWork.CreateCellStyle
        Dim cellFont As IFont = oWork.CreateFont
        cellStyle.BorderTop = CShort(NPOI.SS.UserModel.BorderStyle.DOTTED) '划内边框
        cellStyle.BorderBottom = CShort(NPOI.SS.UserModel.BorderStyle.DOTTED)
        cellStyle.BorderLeft = CShort(NPOI.SS.UserModel.BorderStyle.DOTTED)
        cellStyle.BorderRight = CShort(NPOI.SS.UserModel.BorderStyle.DOTTED)
        cellStyle.VerticalAlignment = CShort(NPOI.SS.UserModel.VerticalAlignment.CENTER)
        ' The dotted-border style above is used only for the title cell, which is merged across
        ' columns 0 to 6.
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 6))
        Dim oCell As ICell = oRow.CreateCell(0)
        oCell.SetCellValue("费用数据明细表")
        oCell.CellStyle = cellStyle
        ' 18 * 250 = 4500 units of 1/256 character, the same width as on the summary sheets, set
        ' for columns 0 to 23.
        oSheet.SetColumnWidth(0, 18 * 250)
        oSheet.SetColumnWidth(1, 18 * 250)
        oSheet.SetColumnWidth(2, 18 * 250)
        oSheet.SetColumnWidth(3, 18 * 250)
        oSheet.SetColumnWidth(4, 18 * 250)
        oSheet.SetColumnWidth(5, 18 * 250)
        oSheet.SetColumnWidth(6, 18 * 250)
        oSheet.SetColumnWidth(7, 18 * 250)
        oSheet.SetColumnWidth(8, 18 * 250)
        oSheet.SetColumnWidth(9, 18 * 250)
        oSheet.SetColumnWidth(10, 18 * 250)
        oSheet.SetColumnWidth(11, 18 * 250)
        oSheet.SetColumnWidth(12, 18 * 250)
        oSheet.SetColumnWidth(13, 18 * 250)
        oSheet.SetColumnWidth(14, 18 * 250)
        oSheet.SetColumnWidth(15, 18 * 250)
        oSheet.SetColumnWidth(16, 18 * 250)
        oSheet.SetColumnWidth(17, 18 * 250)
        oSheet.SetColumnWidth(18, 18 * 250)
        oSheet.SetColumnWidth(19, 18 * 250)
        oSheet.SetColumnWidth(20, 18 * 250)
        oSheet.SetColumnWidth(21, 18 * 250)
        oSheet.SetColumnWidth(22, 18 * 250)
        oSheet.SetColumnWidth(23, 18 * 250)
        Dim SecStyle02 As ICellStyle = oWork.CreateCellStyle()
        Dim fontTitle1 As IFont = oWork.CreateFont
        SecStyle02.Alignment = HorizontalAlignment.CENTER
        SecStyle02.VerticalAlignment = VerticalAlignment.CENTER
        SecStyle02.WrapText = True
        SecStyle02.BorderBottom = CShort(NPOI.SS.UserModel.BorderStyle.MEDIUM)  '划内边框
        SecStyle02.BorderLeft = CShort(NPOI.SS.UserModel.BorderStyle.MEDIUM)
        SecStyle02.BorderTop = CShort(NPOI.SS.UserModel.BorderStyle.MEDIUM)
        SecStyle02.BorderRight = CShort(NPOI.SS.UserModel.BorderStyle.MEDIUM)
        fontTitle1.Boldweight = Short.MaxValue
        fontTitle1.FontHeight = 10 * 20
        fontTitle1.FontName = "Arial"
        SecStyle02.SetFont(fontTitle1)
        oRow = Nothing
        oRow = oSheet.CreateRow(1)
        oRow.Height = CShort(1200)
        oCell = Nothing
        ' Header cells 0 to 23 are positional labels for select columns 0 to 23 of strSQL. A new
        ' column needs a header here and a cell in the fill loop.
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("工作号")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("业务时间")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("月份")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("结算单位")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(4)
        oCell.SetCellValue("币种")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(5)
        oCell.SetCellValue("已核销金额")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(6)
        oCell.SetCellValue("未核销金额")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(7)
        oCell.SetCellValue("接单分公司")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(8)
        oCell.SetCellValue("操作分公司")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(9)
        oCell.SetCellValue("利润中心")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(10)
        oCell.SetCellValue("业务部门")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(11)
        oCell.SetCellValue("操作部门")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(12)
        oCell.SetCellValue("税务发票号")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(13)
        oCell.SetCellValue("对账日期")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(14)
        oCell.SetCellValue("开票日期")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(15)
        oCell.SetCellValue("核销日期")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(16)
        oCell.SetCellValue("核销单编号")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(17)
        oCell.SetCellValue("费用名称")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(18)
        oCell.SetCellValue("应收")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(19)
        oCell.SetCellValue("应付")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(20)
        oCell.SetCellValue("本位币应收")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(21)
        oCell.SetCellValue("本位币应付")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(22)
        oCell.SetCellValue("锁定日期")
        oCell.CellStyle = SecStyle02
        oCell = Nothing
        oCell = oRow.CreateCell(23)
        oCell.SetCellValue("备注")
        oCell.CellStyle = SecStyle02

        Dim bm As ICellStyle = oWork.CreateCellStyle
        Dim bmFont As IFont = oWork.CreateFont
        bm.Alignment = HorizontalAlignment.CENTER
        bm.VerticalAlignment = VerticalAlignment.CENTER
        bm.WrapText = True
        bmFont.Boldweight = Short.MaxValue
        bmFont.FontHeight = 10 * 20
        bmFont.FontName = "Arial"
        bm.SetFont(bmFont)
        ' The business date is ETDDate when ImExType is 0, otherwise MakingDate when airseatype is
        ' 3, otherwise ETADate. ImExType is tested first, so an ImExType 0 bill always uses
        ' ETDDate. Style 23 formats the date as yyyy-mm-dd, and the first 7 characters of style 21
        ' give yyyy-mm for the month column.
        Dim strSQL As String = "select MasterCode,Convert(varchar(100),(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),23),left(convert(varchar,(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),21),7),obj.ObjectNameC, SvcAccount.CurrencyType,  (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC,cosse.SectionNameC, MTSection.SectionNameC,ses.SectionNameC, SvcAccount.InvoiceCode, SvcAccount.FinOverDate, SvcAccount.PrintDate, SvcAccount.OverDate,dbo.Fun_FMSFinvoercode(SvcAccount.AccountID) , MTFeeType.FeeTypeNameC, "
        ' Amount columns 18 and 19 split TotalFeeAmount by CreditDebitType 1 and 0. Columns 20 and
        ' 21 multiply it by ExchangeRate, with a rate of 0 or less counted as 0. Example: a type 1
        ' amount of 100 at rate 7.1 gives 100, 0, 710 and 0.
        strSQL = strSQL & "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),"
        ' The inner joins drop bills without a SvcOrderCustomer row or without accounts. The left
        ' joins only add names and can leave those cells empty.
        strSQL = strSQL & " SvcHBill.MBLClosedate,SvcOrderFee.OrderFeeNote from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        strSQL = strSQL & "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTSection cosse on cosse.SectionNo=svcaccount.Costcenter"
        ' There is no test on outstanding amounts here, unlike on the summary sheets, so fully
        ' written-off accounts are listed too. The caller's filter follows directly with no "where
        ' 1=1", so it must still begin with a connector.
        strSQL = strSQL & " where  SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 and  SvcAccount.ConfirmFlag=1 and SvcAccount.AccountType=4  "
        strSQL = strSQL & strAttSQL
        ' There is no ORDER BY, so detail rows come in whatever order the database returns.
        Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        Dim bmD As ICellStyle = oWork.CreateCellStyle
        bmD.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        Try

            For i As Integer = 0 To dt.Rows.Count - 1
                ' Detail rows start at sheet row 2, under the title and header rows. Every value
                ' is written as text through ToString, with NULL becoming an empty cell.
                oRow = oSheet.CreateRow(i + 2)
                oRow.Height = CShort(800)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue(dt.Rows(i).Item(0).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue(dt.Rows(i).Item(1).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(dt.Rows(i).Item(2).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue(dt.Rows(i).Item(3).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                ' CInt throws on a NULL currency code, whose ToString is empty. The Catch below
                ' logs and rethrows that exception, which ends the export.
                oCell.SetCellValue(Me.GetCurr(CInt(dt.Rows(i).Item(4).ToString)))
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(5)
                oCell.SetCellValue(dt.Rows(i).Item(5).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(6)
                oCell.SetCellValue(dt.Rows(i).Item(6).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(7)
                oCell.SetCellValue(dt.Rows(i).Item(7).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(8)
                oCell.SetCellValue(dt.Rows(i).Item(8).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(9)
                oCell.SetCellValue(dt.Rows(i).Item(9).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(10)
                oCell.SetCellValue(dt.Rows(i).Item(10).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(11)
                oCell.SetCellValue(dt.Rows(i).Item(11).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(12)
                oCell.SetCellValue(dt.Rows(i).Item(12).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(13)
                oCell.SetCellValue(dt.Rows(i).Item(13).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(14)
                oCell.SetCellValue(dt.Rows(i).Item(14).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(15)
                oCell.SetCellValue(dt.Rows(i).Item(15).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(16)
                oCell.SetCellValue(dt.Rows(i).Item(16).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(17)
                oCell.SetCellValue(dt.Rows(i).Item(17).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(18)
                oCell.SetCellValue(dt.Rows(i).Item(18).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(19)
                oCell.SetCellValue(dt.Rows(i).Item(19).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(20)
                oCell.SetCellValue(dt.Rows(i).Item(20).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(21)
                oCell.SetCellValue(dt.Rows(i).Item(21).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(22)
                oCell.SetCellValue(dt.Rows(i).Item(22).ToString)
                oCell.CellStyle = bm
                oCell = Nothing
                oCell = oRow.CreateCell(23)
                oCell.SetCellValue(dt.Rows(i).Item(23).ToString)
                oCell.CellStyle = bm
            Next
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            ' The exception goes back to Page_Load, where this call is outside the Try, so no
            ' workbook is sent.
            Throw ex
        End Try

        oSheet = Nothing
    End Sub

    ''' <summary>
    ''' Maps currency codes 0 to 15 to three-letter codes; any other value returns the empty string
    ''' assigned first. Example: 1 gives "USD" and 16 gives "".
    ''' </summary>
    Public Function GetCurr(ByVal lnum As Integer) As String
        GetCurr = ""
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
        End Select
    End Function


End Class
