' Builds a downloadable financial-analysis workbook. Page_Load opens the .xls template from the
' application folder, passes the MatchSQL request value to ImPortExcel, then streams the filled
' workbook back as an attachment. ImPortExcel takes a year from the first four characters of that
' value and a month from the last two. For each of twenty cost-center codes it runs three
' aggregate queries through G_objService.DB_ExecSelectSQLTable: income and profit for that month,
' the same two figures for the same month a year earlier, and a sum for a single fee type. Each
' result is divided by 10000 and written into fixed template rows in columns B and E, and SUM
' formulas total each block of rows. The workbook is created in Page_Load and filled in place
' before any of it is written to the response, so the template must already contain every row the
' method fetches.
Imports System.IO
Imports Fennoza.SysInterface
Imports NPOI
Imports NPOI.HSSF
Imports NPOI.HSSF.Util
Imports NPOI.HSSF.UserModel
Imports NPOI.POIFS
Imports NPOI.Util
Imports System.Text
Imports NPOI.HPSF
Imports System.Web.UI
Imports NPOI.SS.UserModel
Imports System.Web.UI.WebControls
Imports System.Web
''' <summary>
''' Page that answers a single request by returning the filled workbook as a file download rather
''' than rendering HTML.
''' </summary>
Public Class FinancialAnalysis
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the raw MatchSQL request value for the current request; ImPortExcel receives it as
    ''' strAttSQL and reads only its first four and last two characters.
    ''' </summary>
    Public lSql As String
    Public lTSQL As String

    ''' <summary>
    ''' Runs the whole export on load: template file, then ImPortExcel, then the response. Only the
    ''' response steps sit inside the Try, so a missing template file or a failing query or cell
    ''' lookup in ImPortExcel propagates out of Page_Load rather than reaching the debug log.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        ' Opens the template read-only from the SysExclTemple folder under the application base
        ' directory; FileMode.Open throws when the file is absent, so the template has to be
        ' deployed with the site.
        Dim file As New FileStream(AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString() + "SysExclTemple\财务分析.xls", FileMode.Open, FileAccess.Read)
        ' HSSFWorkbook parses the stream as a binary Excel 97-2003 workbook, so the template must
        ' be in that .xls format, not .xlsx.
        Dim Work As New HSSFWorkbook(file)

        ' Request searches the query string, form, cookies and server variables in turn. The value
        ' is expected to begin with four year digits and end with two month digits; whatever lies
        ' between them is ignored.
        lSql = Request("MatchSQL")

        ' The workbook is passed ByRef; ImPortExcel writes values and formulas into its first
        ' sheet, and those cells are exactly what the download contains.
        ImPortExcel(lSql, Work)
        ' Name offered to the browser in Content-Disposition; it matches the template name but is
        ' set independently of it.
        Dim strFileName As String = "财务分析.xls"

        ' Guards the response steps so that a missing workbook produces no attachment headers at
        ' all.
        If Work Is Nothing Then
            Exit Sub
        End If

        Try
            ' Clear discards everything buffered so far in this request, so the attachment body
            ' begins with the workbook bytes and nothing else.
            Response.Clear()
            Response.ContentType = "application/x-excel"
            ' This encoding applies to text written through Response; the binary workbook written
            ' to OutputStream is not re-encoded.
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The file name is percent-encoded as UTF-8 so that its non-ASCII characters survive
            ' the header.
            Response.AddHeader("Content-Disposition", "attachment;filename=" + System.Web.HttpUtility.UrlEncode(strFileName, System.Text.Encoding.UTF8))
            ' Serializes the entire workbook, including every cell set by ImPortExcel, directly to
            ' the response stream.
            Work.Write(Response.OutputStream)
            Response.Flush()
            ' Flush has already sent the headers and the workbook; setting SuppressContent now
            ' keeps anything written later in this request from being sent to the client, which
            ' keeps the downloaded file intact.
            Response.SuppressContent = True
            Response.Write("<script>parent.G_DialogClose();</script>")
            ' CompleteRequest skips the remaining pipeline events without the ThreadAbortException
            ' that Response.End raises.
            HttpContext.Current.ApplicationInstance.CompleteRequest()
        Catch ex As Exception
            ' Only the exception message is logged, under the tag "ex"; the client keeps whatever
            ' part of the response had already been flushed.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        Work = Nothing
    End Sub
    ''' <summary>
    ''' Fills sheet 0 of oWork from the voucher tables. It runs 60 queries in sequence, three for
    ''' each of 20 cost-center codes, and every block reuses the same local totals, so each block's
    ''' cell writes must stay directly after its own three queries. Rows are looked up with GetRow
    ''' rather than created, so the template has to supply 0-based rows 4 to 24, 28 to 48 and 54 to
    ''' 74.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim strSQL, TempSQL As String
        Dim Shee As ISheet
        Dim Row As IRow
        Dim Style, Style1, Style2 As ICellStyle
        Dim Fon, Font1, Font2 As IFont
        Dim BackStyle As NPOI.SS.UserModel.ICellStyle
        Dim Back1Style As NPOI.SS.UserModel.ICellStyle
        Dim lnSumValue As Decimal

        '标题模板
        Shee = oWork.GetSheetAt(0)
        Row = Shee.CreateRow(0)
        Style = oWork.CreateCellStyle()
        Fon = oWork.CreateFont()
        Style.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        Style.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        Style.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        Style.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        Style.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        '明细的模板
        Style1 = oWork.CreateCellStyle()
        Font1 = oWork.CreateFont()
        Style1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        Style1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        Style1.WrapText = True
        Style1.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        Style1.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        Style1.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        Style1.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        Font1.Boldweight = Short.MaxValue
        Font1.FontHeight = 200
        Font1.FontName = "Arial"
        Style1.SetFont(Font1)
        '设置单元格格式
        Style2 = oWork.CreateCellStyle()
        Font2 = oWork.CreateFont()
        Style2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        Style2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        Style2.WrapText = True
        Font2.Boldweight = Short.MaxValue
        Font2.FontHeight = 200
        Font2.FontName = "Arial"
        Style2.SetFont(Font2)
        '设置单元格格式
        BackStyle = oWork.CreateCellStyle()
        ' BackStyle applies the built-in "0.00" format, so every amount below is shown with two
        ' decimals; together with the division by 10000, a ledger total of 1234567 is displayed as
        ' 123.46.
        BackStyle.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Back1Style = oWork.CreateCellStyle()
        Back1Style.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        Dim yearnum, monthnum, lastyearnum As String
        Dim datestart, dateend, thisdatestart, thisdateend As String
        ' Val reads the leading number from the first four characters, Int drops any fraction and
        ' Format pads the result to four digits. An empty MatchSQL gives Val 0, so yearnum becomes
        ' "0000".
        yearnum = Format(Int(Val(Left(strAttSQL, 4))), "0000")
        ' The month is read the same way from the last two characters, so single-digit months have
        ' to arrive already zero-padded (for example "07"), because Right always takes two
        ' characters.
        monthnum = Format(Int(Val(Right(strAttSQL, 2))), "00")
        ' The numeric year minus one, stored as text; together with the same monthnum it selects
        ' the comparison month used for column E.
        lastyearnum = Val(yearnum) - 1

        datestart = yearnum & "-01-01 00:00:00.000"

        dateend = ""
        ' Chooses the last day of the chosen month: 31 for months 1, 3, 5, 7, 8, 10 and 12, 30 for
        ' months 4, 6, 9 and 11, and otherwise 29 or 28 depending on whether the year is divisible
        ' by 4. For example, month 02 in a year divisible by 4 gives day 29.
        If Val(monthnum) = 1 Or Val(monthnum) = 3 Or Val(monthnum) = 5 Or Val(monthnum) = 7 Or Val(monthnum) = 8 Or Val(monthnum) = 10 Or Val(monthnum) = 12 Then
            dateend = yearnum & "-" & monthnum & "-31 23:59:59.999"
        ElseIf Val(monthnum) = 4 Or Val(monthnum) = 6 Or Val(monthnum) = 9 Or Val(monthnum) = 11 Then
            dateend = yearnum & "-" & monthnum & "-30 23:59:59.999"
        ElseIf Val(yearnum) Mod 4 = 0 Then
            dateend = yearnum & "-" & monthnum & "-29 23:59:59.999"
        Else
            dateend = yearnum & "-" & monthnum & "-28 23:59:59.999"
        End If

        Dim lBaseSQL, lDateString, lCusterString, lcomeString, laccountString As String

        ' CDate has to parse dateend, so MatchSQL must carry a month from 1 to 12; any other month
        ' produces a string that is not a date, and CDate throws here before any query runs.
        lDateString = " and finvoucher.voucherdate>='" & datestart & "'  and finvoucher.voucherdate<='" & CDate(dateend) & "' "
        ' For each voucher line, the signed amount is debit minus credit when FinItemCDType is 0
        ' and credit minus debit otherwise. The income column sums these signed amounts over fee
        ' types containing 5101 or 5102. For example, debit 500 and credit 100 give +400 with type
        ' 0 and -400 with any other type.
        lBaseSQL = "select  sum(case when (FinFeeTypeNo like '%5101%' OR FinFeeTypeNo like '%5102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        lBaseSQL = lBaseSQL + " else VouCreditFee-VouDebitFee end)else 0 end)income,(sum(case when (FinFeeTypeNo like '%5101%' OR FinFeeTypeNo like '%5102%') then(case when FinItemCDType=0 "
        ' Profit is the same signed income sum minus the signed sum over fee types containing 5401
        ' or 5402. For example, income 900 minus 5401/5402 lines totalling 300 gives a profit of
        ' 600.
        lBaseSQL = lBaseSQL + " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)-sum(case when (FinFeeTypeNo like '%5401%' OR FinFeeTypeNo like '%5402%') then(case when FinItemCDType=0 "
        lBaseSQL = lBaseSQL + "then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))profit from FinVoucherFee,FinVoucher,MTFinItem where FinVoucher.VoucherID =FinVoucherFee.VoucherID "
        ' Every sum counts only vouchers whose VOverFlag is 1. MTFinItem is joined on item number
        ' so that FinItemCDType is available for the sign choice above.
        lBaseSQL = lBaseSQL + " and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo   and finvoucher.VOverFlag=1 "
        ' Sums plain debit minus credit, with no sign switch, for fee type 550208 only. Voucher
        ' lines are joined to MTSection through VouSessionNo, so a line without a matching section
        ' is left out.
        lCusterString = "select sum(VouDebitFee-VouCreditFee) moneys from FinVoucherFee,FinVoucher,MTSection "
        lCusterString = lCusterString & " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo "
        ' Unlike lBaseSQL, this string already carries the chosen year and month, so each block
        ' only appends its cost-center filter; there is no prior-year version of this query.
        lCusterString = lCusterString & " and FinFeeTypeNo='550208'   and finvoucher.VOverFlag=1  and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"


        ' These five totals are shared by all twenty blocks below and are overwritten by each
        ' block's queries; after scaling they hold amounts in units of 10000.
        Dim lprofitmoney As Decimal = 0
        Dim lyearrprofitmoney As Decimal = 0
        Dim lincomemoney As Decimal = 0
        Dim lmonthincomemoney As Decimal = 0
        Dim lcustermoney As Decimal = 0
        Dim TempSQL1 As String = ""
        Dim oDataTable As DataTable
        ' Code 030, chosen month: lBaseSQL plus a cost-center filter and year/month equality on
        ' the voucher date.
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='030' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        ' An aggregate query without GROUP BY returns one row even when nothing matches, with NULL
        ' sums. DBNull.ToString gives an empty string and Val turns that into 0, so a month with
        ' no voucher lines writes 0 instead of failing. The Else branch only covers a table that
        ' comes back with no rows.
        If oDataTable.Rows.Count > 0 Then
            ' Val parses the text to a Double, the division scales it (2500000 becomes 250), and
            ' CDec converts the quotient back to Decimal for the cell.
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        ' Same query for lastyearnum and the same month, which fills the prior-year figures in
        ' column E.
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='030' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        ' Appends only the cost-center filter, because lCusterString already fixes the year and
        ' month.
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='030' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        ' There is no Else branch here: when no row comes back, lcustermoney keeps its previous
        ' value, which is 0 for this first block but the preceding code's figure in every later
        ' block.
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        ' GetRow returns Nothing for a row the template lacks, and the CreateCell call that
        ' follows would then fail, so template row 55 (0-based 54) must exist.
        Row = Shee.GetRow(54)
        ' Column index 1 is column B. The fee-type total for 030 goes into B55, the first of the
        ' cells summed by the B55:B74 formula at the end.
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        ' 0-based row 4 (Excel row 5) holds income: column B for the chosen month and column E
        ' (index 4) for the same month one year earlier.
        Row = Shee.GetRow(4)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        ' 0-based row 28 (Excel row 29) holds profit in the same B/E layout. Each following code
        ' moves all three of its rows down by one.
        Row = Shee.GetRow(28)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        'shenzheng分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='031' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 031 runs the same three queries; its results land one row lower than 030's, in
        ' B6/E6 for income, B30/E30 for profit and B56 for the fee-type sum.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='031' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        ' If this query returned no rows, B56 would repeat the 030 figure, because lcustermoney is
        ' not reset between blocks.
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='031' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(55)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(5)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(29)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        'dongguan分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='032' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 032: income goes to B7/E7, profit to B31/E31 and the fee-type sum to B57. The
        ' locals still hold 031's numbers until the assignments below replace them.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='032' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='032' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        ' The row indexes 56, 6 and 30 are fixed positions in the template; they must line up with
        ' the sheet's own labels for this code, because nothing here writes a label.
        Row = Shee.GetRow(56)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(6)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(30)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle


        'nanning分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='033' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 033: income goes to B8/E8, profit to B32/E32 and the fee-type sum to B58.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        ' The prior-year query uses the same monthnum with lastyearnum, so column E always
        ' compares the same calendar month, never the month before.
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='033' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='033' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(57)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(7)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(31)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle
        ''jinan分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='034' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 034: income goes to B9/E9, profit to B33/E33 and the fee-type sum to B59.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='034' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='034' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(58)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(8)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(32)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle
        ''beijin分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='036' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 036 comes next. Code numbers are not contiguous, but sheet rows are, so this block
        ' sits directly under 034: income in B10/E10, profit in B34/E34 and the fee-type sum in
        ' B60.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='036' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        ' Every code's fee-type query reuses the same lCusterString prefix, so changing the fee
        ' type or the date filter there changes all twenty blocks at once.
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='036' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(59)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(9)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(33)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle
        ''xiamen分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='038' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 038: income goes to B11/E11, profit to B35/E35 and the fee-type sum to B61.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='038' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='038' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(60)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(10)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(34)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle
        ''zhengzhou分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='040' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 040: income goes to B12/E12, profit to B36/E36 and the fee-type sum to B62.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='040' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='040' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        ' SetCellValue receives the Decimal widened to Double, so an amount is stored as a plain
        ' number and BackStyle rounds only the display, not the stored value.
        Row = Shee.GetRow(61)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(11)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(35)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle
        ''shanghai分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='041' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 041: income goes to B13/E13, profit to B37/E37 and the fee-type sum to B63.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='041' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='041' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(62)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(12)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(36)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle


        ''guangzhou分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='042' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 042: income goes to B14/E14, profit to B38/E38 and the fee-type sum to B64.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='042' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='042' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(63)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(13)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(37)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        ''wuhan分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='043' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 043: income goes to B15/E15, profit to B39/E39 and the fee-type sum to B65.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='043' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='043' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(64)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(14)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(38)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        ''taiwan分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='044' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 044: income goes to B16/E16, profit to B40/E40 and the fee-type sum to B66.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='044' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='044' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(65)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(15)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(39)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        ''tianjin分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='048' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 048: income goes to B17/E17, profit to B41/E41 and the fee-type sum to B67.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='048' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='048' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(66)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(16)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(40)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        ''chongqing分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='050' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 050: income goes to B18/E18, profit to B42/E42 and the fee-type sum to B68.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='050' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='050' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(67)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(17)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(41)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        ''huizhou分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='051' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 051: income goes to B19/E19, profit to B43/E43 and the fee-type sum to B69.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='051' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='051' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(68)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(18)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(42)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        ''hu分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='052' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 052: income goes to B20/E20, profit to B44/E44 and the fee-type sum to B70.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='052' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='052' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(69)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(19)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(43)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        ''ningbo分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='053' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 053: income goes to B21/E21, profit to B45/E45 and the fee-type sum to B71.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='053' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='053' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(70)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(20)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(44)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        ''xian分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='055' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 055: income goes to B22/E22, profit to B46/E46 and the fee-type sum to B72.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='055' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='055' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(71)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(21)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(45)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle


        ''suzhou分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='056' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 056: income goes to B23/E23, profit to B47/E47 and the fee-type sum to B73.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='056' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='056' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(72)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(22)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(46)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle

        ''chengdubumen分公司
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='057' and year(finvoucher.voucherdate)='" & yearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        ' Code 057 is the last block: income goes to B24/E24, profit to B48/E48 and the fee-type
        ' sum to B74, the final cells inside each SUM range below.
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lincomemoney = 0
            lprofitmoney = 0
        End If
        TempSQL1 = lBaseSQL + " and finvoucherfee.VouCostCenterNo='057' and year(finvoucher.voucherdate)='" & lastyearnum & "' and month(finvoucher.voucherdate)='" & monthnum & "'"
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lmonthincomemoney = CDec(Val(oDataTable.Rows(0)("income").ToString()) / 10000)
            lyearrprofitmoney = CDec(Val(oDataTable.Rows(0)("profit").ToString()) / 10000)
        Else
            lmonthincomemoney = 0
            lyearrprofitmoney = 0
        End If
        TempSQL1 = lCusterString & " and  finvoucherfee.VouCostCenterNo='057' "
        oDataTable = G_objService.DB_ExecSelectSQLTable(TempSQL1, False)
        If oDataTable.Rows.Count > 0 Then
            lcustermoney = CDec(Val(oDataTable.Rows(0)("moneys").ToString()) / 10000)
        End If
        Row = Shee.GetRow(73)
        Row.CreateCell(1).SetCellValue(lcustermoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(23)
        Row.CreateCell(1).SetCellValue(lincomemoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lmonthincomemoney)
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(47)
        Row.CreateCell(1).SetCellValue(lprofitmoney)
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellValue(lyearrprofitmoney)
        Row.GetCell(4).CellStyle = BackStyle
        ' 0-based row 74 (Excel row 75) receives a SUM over B55:B74, the twenty fee-type cells.
        ' NPOI stores only the formula text, and the spreadsheet program computes the total when
        ' the file is opened.
        Row = Shee.GetRow(74)
        Row.CreateCell(1).SetCellFormula("sum(B55:B74)")
        Row.GetCell(1).CellStyle = BackStyle
        Row = Shee.GetRow(24)
        ' B5:B24 and E5:E24 span exactly the twenty income rows. Adding a cost center means
        ' widening these ranges and moving every later row index, because the total rows sit
        ' directly below each block.
        Row.CreateCell(1).SetCellFormula("sum(B5:B24)")
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellFormula("sum(E5:E24)")
        Row.GetCell(4).CellStyle = BackStyle
        Row = Shee.GetRow(48)
        ' The profit totals cover 0-based rows 28 to 47; the formula cells share BackStyle so that
        ' the totals show two decimals like the cells they add up.
        Row.CreateCell(1).SetCellFormula("sum(B29:B48)")
        Row.GetCell(1).CellStyle = BackStyle
        Row.CreateCell(4).SetCellFormula("sum(E29:E48)")
        Row.GetCell(4).CellStyle = BackStyle
    End Sub

End Class
