' Builds a downloadable monthly expense workbook from an .xls template on disk. A year-month value
' from the request selects the period, and a series of fill methods each query voucher fee totals
' and write them into one sheet of the shared workbook. In the fill methods shown, each query sums
' signed amounts per group of account codes for a fixed set of voucher session numbers, then
' writes them into that month's row. After every fill has run, Page_Load streams the whole
' workbook to the browser as a file attachment, so all sheet writes must happen before that point.
Imports System.Math
Imports System.IO

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Data.OleDb

Imports Fennoza.SysInterface
Imports Fennoza.SysDataImport
Imports System.Text

Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports System.Web

Imports AWSysBase
Imports AWWebSvrCtl
Imports AWSvcMain
Imports AWFinMain
Imports AWFMSMain
Imports AWWMSMain
Imports AWTruckMain
Partial Class FMSCompanyCost
    Inherits SysPageBase

    Protected WithEvents form1 As HtmlForm

    ''' <summary>
    ''' Holds the raw MatchSQL request value, which is passed unchanged to every fill method as the
    ''' period string.
    ''' </summary>
    Public lSql As String
    Public lTSQL As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loads the template, lets each fill method write into it in turn, then sends the finished
    ''' workbook as the response body.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Response.Clear below discards buffered output, so with default buffering this script
        ' only reaches the browser if the export block is not reached.
        Response.Write("<script>window.close();</script>")

        ' ApplicationBase is the site's root folder, so the template is read from a subfolder
        ' beside the application; HSSFWorkbook parses the whole legacy .xls file into memory.
        Dim fs As FileStream = File.OpenRead(AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString & "SysExclTemple\2019管理费用预算中硕.xls")
        Dim oWork_Input As HSSFWorkbook = New HSSFWorkbook(fs)

        ' The fill methods take the first four characters as the year and the last two as the
        ' month, so a value ending in "03" selects March.
        lSql = Request("MatchSQL")

        '中硕费用明细
        Call ImPortExcel(lSql, oWork_Input)
        ' Each call edits the same in-memory workbook; ImPortExcel writes sheet 0 and ImPortExcel1
        ' writes sheet 1, each with its own session filter.
        Call ImPortExcel1(lSql, oWork_Input)
        Call ImPortExcel2(lSql, oWork_Input)
        Call ImPortExcel3(lSql, oWork_Input)
        Call ImPortExcel4(lSql, oWork_Input)

        ''中鼎费用明细
        Call ImPortExcel5(lSql, oWork_Input)
        ' These calls run after the first group, against the same workbook and period string.
        Call ImPortExcel6(lSql, oWork_Input)
        Call ImPortExcel7(lSql, oWork_Input)
        Call ImPortExcel8(lSql, oWork_Input)
        Call ImPortExcel9(lSql, oWork_Input)
        Call ImPortExcel10(lSql, oWork_Input)
        Call ImPortExcel11(lSql, oWork_Input)
        Call ImPortExcel12(lSql, oWork_Input)
        Call ImPortExcel13(lSql, oWork_Input)
        Call ImPortExcel14(lSql, oWork_Input)


        '新设立账套
        Call ImPortExcel15(lSql, oWork_Input)
        ' Every fill finishes before the workbook is serialized below, so any later sheet change
        ' would not reach the download.
        Call ImPortExcel16(lSql, oWork_Input)
        Call ImPortExcel17(lSql, oWork_Input)

        ' ''---------------导出excel------------------------------------
        Dim fileName As String = "2019管理费用预算中硕.xls"
        ' Guards the export so nothing is written when no workbook is present.
        If oWork_Input Is Nothing Then
            Exit Sub
        End If

        Try
            Response.Clear()
            Response.ContentType = "application/x-excel"
            ' Only the response text uses GB2312; the file name in the header is URL-encoded as
            ' UTF-8 separately so its non-ASCII characters survive.
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            '通知浏览器下载文件而不是打开

            Response.AddHeader("Content-Disposition", "attachment;filename=" & HttpUtility.UrlEncode(fileName, System.Text.Encoding.UTF8))
            ' Serializes the entire workbook, including the formulas set by the fill methods,
            ' straight into the HTTP response stream.
            oWork_Input.Write(Response.OutputStream)
            Response.Flush()
            ' Stops the page's own markup from being appended after the binary file content.
            Response.SuppressContent = True
            ' Ends the request by skipping the remaining pipeline events, without the thread abort
            ' that Response.End would raise.
            HttpContext.Current.ApplicationInstance.CompleteRequest()
        Catch ex As Exception
            ' Errors are only logged, not rethrown, so the browser receives whatever had been
            ' written before the failure.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        oWork_Input = Nothing
    End Sub

    ''' <summary>
    ''' Fills sheet 0 with one month's expense totals: one aggregate query returns columns a1–a9 and
    ''' b1–b12, which go into columns D–L and N–Y of the month's row, each followed by a SUM
    ''' formula.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)

        Dim iSheets As ISheet = oWork.GetSheetAt(0)
        Dim ipRow As IRow
        ' Row 0 is only a starting value; if the month is outside 1–12 no branch below replaces it
        ' and the values land in row 0.
        ipRow = iSheets.GetRow(0)
        Dim rstInvoice As DataTable
        '单元格格式
        Dim cellStyle As ICellStyle = oWork.CreateCellStyle()
        Dim font As IFont = oWork.CreateFont()
        cellStyle.BorderTop = BorderStyle.Dotted
        cellStyle.BorderBottom = BorderStyle.Dotted
        cellStyle.BorderLeft = BorderStyle.Dotted
        cellStyle.BorderRight = BorderStyle.Dotted
        cellStyle.VerticalAlignment = VerticalAlignment.Center

        '标题
        Dim ciOpt1 As ICellStyle = oWork.CreateCellStyle()
        Dim ciOpt2 As IFont = oWork.CreateFont()
        ciOpt1.Alignment = HorizontalAlignment.Center
        ciOpt1.VerticalAlignment = VerticalAlignment.Center
        ciOpt1.WrapText = True
        ciOpt1.BorderBottom = BorderStyle.Medium
        ciOpt1.BorderLeft = BorderStyle.Medium
        ciOpt1.BorderTop = BorderStyle.Medium
        ciOpt1.BorderRight = BorderStyle.Medium
        ciOpt2.Boldweight = 32767
        ciOpt2.FontHeight = 200
        ciOpt2.FontName = "Arial"
        ciOpt1.SetFont(ciOpt2)
        Dim ciOpt_Head As ICellStyle = oWork.CreateCellStyle()
        Dim ciOpt2_Head As IFont = oWork.CreateFont()
        ciOpt_Head.Alignment = HorizontalAlignment.Center
        ciOpt_Head.VerticalAlignment = VerticalAlignment.Center
        ciOpt_Head.WrapText = True
        ciOpt2_Head.Boldweight = 32767
        ciOpt2_Head.FontHeight = 200
        ciOpt2_Head.FontName = "Arial"
        ciOpt_Head.SetFont(ciOpt2_Head)

        '整数
        Dim ciIntegerCell As ICellStyle = oWork.CreateCellStyle()
        ' Looks up the index of Excel's built-in "0.00" number format.
        ciIntegerCell.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        '百分数
        Dim ciPersent As ICellStyle = oWork.CreateCellStyle()
        ' Looks up the index of Excel's built-in "0.00%" percentage format.
        ciPersent.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        Dim stryear, strmonth As String
        ' Val later strips the leading zero, so a month of "03" compares as 3.
        stryear = Strings.Left(strAttSQL, 4)
        strmonth = Strings.Right(strAttSQL, 2)
        Dim lngyear As String = Val(stryear) - 1
        Dim lngStartTime As String = stryear & "-01-01 00:00:00.000"
        Dim lngendTime As String = ""
        ' Chooses the last day of the month: 31 for the seven long months, 30 for the four short
        ' ones, and otherwise 29 when the year divides by 4 or 28 when it does not, so "02" in a
        ' year divisible by 4 gives "-02-29 23:59:59.999".
        If Val(strmonth) = 1 Or Val(strmonth) = 3 Or Val(strmonth) = 5 Or Val(strmonth) = 7 Or Val(strmonth) = 8 Or Val(strmonth) = 10 Or Val(strmonth) = 12 Then
            lngendTime = stryear & "-" & strmonth & "-31 23:59:59.999"
        ElseIf Val(strmonth) = 4 Or Val(strmonth) = 6 Or Val(strmonth) = 9 Or Val(strmonth) = 11 Then
            lngendTime = stryear & "-" & strmonth & "-30 23:59:59.999"
        ElseIf Val(stryear) Mod 4 = 0 Then
            lngendTime = stryear & "-" & strmonth & "-29 23:59:59.999"
        Else
            lngendTime = stryear & "-" & strmonth & "-28 23:59:59.999"
        End If

        Dim strSearch, strTSQL As String
        ' Describes the span from January 1 to the month's last moment; the end passes through
        ' CDate, so it is rendered in the server culture's date format rather than as the literal
        ' string.
        strTSQL = " and finvoucher.voucherdate>='" & lngStartTime & "'  and finvoucher.voucherdate<='" & CDate(lngendTime) & "' "
        ' Each column follows one pattern: sum the rows whose account number contains the code,
        ' with sign set by FinItemCDType; type 0 gives debit minus credit, so debit 500 and credit
        ' 100 yield 400, and any other type yields -400.
        strSearch = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1,"
        strSearch = strSearch & "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2,"
        strSearch = strSearch & "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        ' Both sides of each LIKE are wildcards, so a code also matches longer account numbers
        ' that contain it; a5 adds two code groups into one column.
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0"
        strSearch = strSearch & " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a9,"
        strSearch = strSearch & " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ,"
        ' b2 also merges two code groups, so its cell holds their combined total.
        strSearch = strSearch & "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ,"
        strSearch = strSearch & "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') "
        strSearch = strSearch & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        ' b6 is the literal 0, so column S of the row always receives zero from this query.
        strSearch = strSearch & "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when"
        ' b9 combines two codes in one sum, placed in column V.
        strSearch = strSearch & "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') "
        strSearch = strSearch & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ,"
        ' The FROM clause joins fee lines to their voucher and account master, and keeps only
        ' lines from a fixed list of session numbers.
        strSearch = strSearch & " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " _
                    & "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo  and (finvoucherfee.vousessionNo='016' or finvoucherfee.vousessionNo='017' or finvoucherfee.vousessionNo='019' or finvoucherfee.vousessionNo='067' or finvoucherfee.vousessionNo='068' or finvoucherfee.vousessionNo='069' or finvoucherfee.vousessionNo='070') "

        ' The year and month filter makes every column a single-month total; an aggregate with no
        ' GROUP BY always returns one row, so Rows(0) exists even when nothing matches.
        rstInvoice = G_objService.DB_ExecSelectSQLTable(strSearch & " and year(finvoucher.voucherdate)='" & Val(stryear) & "' and month(finvoucher.voucherdate)='" & Val(strmonth) & "' ", False)

        ' Each month occupies a block of five template rows: the index is 2 + 5 × (month − 1), so
        ' month 1 is row 2 and month 4 is row 17.
        If Val(strmonth) = 1 Then
            ipRow = iSheets.GetRow(2)
        ElseIf Val(strmonth) = 2 Then
            ipRow = iSheets.GetRow(7)
        ElseIf Val(strmonth) = 3 Then
            ipRow = iSheets.GetRow(12)
        ElseIf Val(strmonth) = 4 Then
            ipRow = iSheets.GetRow(17)
        ElseIf Val(strmonth) = 5 Then
            ipRow = iSheets.GetRow(22)
        ElseIf Val(strmonth) = 6 Then
            ipRow = iSheets.GetRow(27)
        ElseIf Val(strmonth) = 7 Then
            ipRow = iSheets.GetRow(32)
        ElseIf Val(strmonth) = 8 Then
            ipRow = iSheets.GetRow(37)
        ElseIf Val(strmonth) = 9 Then
            ipRow = iSheets.GetRow(42)
        ElseIf Val(strmonth) = 10 Then
            ipRow = iSheets.GetRow(47)
        ElseIf Val(strmonth) = 11 Then
            ipRow = iSheets.GetRow(52)
        ElseIf Val(strmonth) = 12 Then
            ipRow = iSheets.GetRow(57)
        End If
        ' Columns 3–11 (D to L) take a1–a9 in order; CreateCell supplies the cell at that index,
        ' and Val converts the query text to a Double.
        ipRow.CreateCell(3).SetCellValue(Val(rstInvoice.Rows(0)("a1").ToString))
        ipRow.CreateCell(4).SetCellValue(Val(rstInvoice.Rows(0)("a2").ToString))
        ipRow.CreateCell(5).SetCellValue(Val(rstInvoice.Rows(0)("a3").ToString))
        ipRow.CreateCell(6).SetCellValue(Val(rstInvoice.Rows(0)("a4").ToString))
        ipRow.CreateCell(7).SetCellValue(Val(rstInvoice.Rows(0)("a5").ToString))
        ipRow.CreateCell(8).SetCellValue(Val(rstInvoice.Rows(0)("a6").ToString))
        ipRow.CreateCell(9).SetCellValue(Val(rstInvoice.Rows(0)("a7").ToString))
        ipRow.CreateCell(10).SetCellValue(Val(rstInvoice.Rows(0)("a8").ToString))
        ipRow.CreateCell(11).SetCellValue(Val(rstInvoice.Rows(0)("a9").ToString))
        ' RowNum is zero-based while A1 references are one-based, so month 3 (row index 12) gets
        ' "sum(D13:L13)" in column M.
        ipRow.CreateCell(12).SetCellFormula("sum(D" & (ipRow.RowNum + 1) & ":L" & (ipRow.RowNum + 1) & ")")
        ' Columns 13–24 (N to Y) take b1–b12 in order.
        ipRow.CreateCell(13).SetCellValue(Val(rstInvoice.Rows(0)("b1").ToString))
        ipRow.CreateCell(14).SetCellValue(Val(rstInvoice.Rows(0)("b2").ToString))
        ipRow.CreateCell(15).SetCellValue(Val(rstInvoice.Rows(0)("b3").ToString))
        ipRow.CreateCell(16).SetCellValue(Val(rstInvoice.Rows(0)("b4").ToString))
        ipRow.CreateCell(17).SetCellValue(Val(rstInvoice.Rows(0)("b5").ToString))
        ipRow.CreateCell(18).SetCellValue(Val(rstInvoice.Rows(0)("b6").ToString))
        ipRow.CreateCell(19).SetCellValue(Val(rstInvoice.Rows(0)("b7").ToString))
        ipRow.CreateCell(20).SetCellValue(Val(rstInvoice.Rows(0)("b8").ToString))
        ipRow.CreateCell(21).SetCellValue(Val(rstInvoice.Rows(0)("b9").ToString))
        ipRow.CreateCell(22).SetCellValue(Val(rstInvoice.Rows(0)("b10").ToString))
        ipRow.CreateCell(23).SetCellValue(Val(rstInvoice.Rows(0)("b11").ToString))
        ipRow.CreateCell(24).SetCellValue(Val(rstInvoice.Rows(0)("b12").ToString))
        ' Totals the second group into column Z, e.g. "sum(N3:Y3)" for month 1.
        ipRow.CreateCell(25).SetCellFormula("sum(N" & (ipRow.RowNum + 1) & ":Y" & (ipRow.RowNum + 1) & ")")

    End Sub

    ''' <summary>
    ''' Same period handling, query and layout as ImPortExcel, but writes sheet 1 and restricts fee
    ''' lines to a single session number.
    ''' </summary>
    Private Sub ImPortExcel1(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)

        ' Sheet index 1; the rest of the row layout matches sheet 0.
        Dim iSheets As ISheet = oWork.GetSheetAt(1)
        Dim ipRow As IRow
        ipRow = iSheets.GetRow(0)
        Dim rstInvoice As DataTable
        '单元格格式
        Dim cellStyle As ICellStyle = oWork.CreateCellStyle()
        Dim font As IFont = oWork.CreateFont()
        cellStyle.BorderTop = BorderStyle.Dotted
        cellStyle.BorderBottom = BorderStyle.Dotted
        cellStyle.BorderLeft = BorderStyle.Dotted
        cellStyle.BorderRight = BorderStyle.Dotted
        cellStyle.VerticalAlignment = VerticalAlignment.Center

        '标题
        Dim ciOpt1 As ICellStyle = oWork.CreateCellStyle()
        Dim ciOpt2 As IFont = oWork.CreateFont()
        ciOpt1.Alignment = HorizontalAlignment.Center
        ciOpt1.VerticalAlignment = VerticalAlignment.Center
        ciOpt1.WrapText = True
        ciOpt1.BorderBottom = BorderStyle.Medium
        ciOpt1.BorderLeft = BorderStyle.Medium
        ciOpt1.BorderTop = BorderStyle.Medium
        ciOpt1.BorderRight = BorderStyle.Medium
        ciOpt2.Boldweight = 32767
        ciOpt2.FontHeight = 200
        ciOpt2.FontName = "Arial"
        ciOpt1.SetFont(ciOpt2)
        Dim ciOpt_Head As ICellStyle = oWork.CreateCellStyle()
        Dim ciOpt2_Head As IFont = oWork.CreateFont()
        ciOpt_Head.Alignment = HorizontalAlignment.Center
        ciOpt_Head.VerticalAlignment = VerticalAlignment.Center
        ciOpt_Head.WrapText = True
        ciOpt2_Head.Boldweight = 32767
        ciOpt2_Head.FontHeight = 200
        ciOpt2_Head.FontName = "Arial"
        ciOpt_Head.SetFont(ciOpt2_Head)

        '整数
        Dim ciIntegerCell As ICellStyle = oWork.CreateCellStyle()
        ciIntegerCell.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        '百分数
        Dim ciPersent As ICellStyle = oWork.CreateCellStyle()
        ciPersent.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        Dim stryear, strmonth As String
        stryear = Strings.Left(strAttSQL, 4)
        strmonth = Strings.Right(strAttSQL, 2)
        Dim lngyear As String = Val(stryear) - 1
        Dim lngStartTime As String = stryear & "-01-01 00:00:00.000"
        Dim lngendTime As String = ""
        If Val(strmonth) = 1 Or Val(strmonth) = 3 Or Val(strmonth) = 5 Or Val(strmonth) = 7 Or Val(strmonth) = 8 Or Val(strmonth) = 10 Or Val(strmonth) = 12 Then
            lngendTime = stryear & "-" & strmonth & "-31 23:59:59.999"
        ElseIf Val(strmonth) = 4 Or Val(strmonth) = 6 Or Val(strmonth) = 9 Or Val(strmonth) = 11 Then
            lngendTime = stryear & "-" & strmonth & "-30 23:59:59.999"
        ElseIf Val(stryear) Mod 4 = 0 Then
            lngendTime = stryear & "-" & strmonth & "-29 23:59:59.999"
        Else
            lngendTime = stryear & "-" & strmonth & "-28 23:59:59.999"
        End If

        Dim strSearch, strTSQL As String
        strTSQL = " and finvoucher.voucherdate>='" & lngStartTime & "'  and finvoucher.voucherdate<='" & CDate(lngendTime) & "' "
        strSearch = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1,"
        strSearch = strSearch & "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2,"
        strSearch = strSearch & "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0"
        strSearch = strSearch & " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & " else VouCreditFee-VouDebitFee end)else 0 end)a9,"
        strSearch = strSearch & " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ,"
        strSearch = strSearch & "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ,"
        strSearch = strSearch & "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') "
        strSearch = strSearch & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSearch = strSearch & "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when"
        strSearch = strSearch & "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') "
        strSearch = strSearch & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ,"
        ' Only this session filter differs from the query in ImPortExcel; the column aliases and
        ' their sign rules are the same.
        strSearch = strSearch & " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " _
                    & "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  finvoucherfee.vousessionNo='026' "

        ' One aggregate row for the chosen calendar month, read by the cell writes below.
        rstInvoice = G_objService.DB_ExecSelectSQLTable(strSearch & " and year(finvoucher.voucherdate)='" & Val(stryear) & "' and month(finvoucher.voucherdate)='" & Val(strmonth) & "' ", False)

        ' Same five-row month blocks as sheet 0, so month 12 writes row 57.
        If Val(strmonth) = 1 Then
            ipRow = iSheets.GetRow(2)
        ElseIf Val(strmonth) = 2 Then
            ipRow = iSheets.GetRow(7)
        ElseIf Val(strmonth) = 3 Then
            ipRow = iSheets.GetRow(12)
        ElseIf Val(strmonth) = 4 Then
            ipRow = iSheets.GetRow(17)
        ElseIf Val(strmonth) = 5 Then
            ipRow = iSheets.GetRow(22)
        ElseIf Val(strmonth) = 6 Then
            ipRow = iSheets.GetRow(27)
        ElseIf Val(strmonth) = 7 Then
            ipRow = iSheets.GetRow(32)
        ElseIf Val(strmonth) = 8 Then
            ipRow = iSheets.GetRow(37)
        ElseIf Val(strmonth) = 9 Then
            ipRow = iSheets.GetRow(42)
        ElseIf Val(strmonth) = 10 Then
            ipRow = iSheets.GetRow(47)
        ElseIf Val(strmonth) = 11 Then
            ipRow = iSheets.GetRow(52)
        ElseIf Val(strmonth) = 12 Then
            ipRow = iSheets.GetRow(57)
        End If
        ' a1–a9 fill D to L exactly as on sheet 0, so both sheets share one column layout.
        ipRow.CreateCell(3).SetCellValue(Val(rstInvoice.Rows(0)("a1").ToString))
        ipRow.CreateCell(4).SetCellValue(Val(rstInvoice.Rows(0)("a2").ToString))
        ipRow.CreateCell(5).SetCellValue(Val(rstInvoice.Rows(0)("a3").ToString))
        ipRow.CreateCell(6).SetCellValue(Val(rstInvoice.Rows(0)("a4").ToString))
        ipRow.CreateCell(7).SetCellValue(Val(rstInvoice.Rows(0)("a5").ToString))
        ipRow.CreateCell(8).SetCellValue(Val(rstInvoice.Rows(0)("a6").ToString))
        ipRow.CreateCell(9).SetCellValue(Val(rstInvoice.Rows(0)("a7").ToString))
        ipRow.CreateCell(10).SetCellValue(Val(rstInvoice.Rows(0)("a8").ToString))
        ipRow.CreateCell(11).SetCellValue(Val(rstInvoice.Rows(0)("a9").ToString))
        ' Row total of D to L in column M, using the one-based row number.
        ipRow.CreateCell(12).SetCellFormula("sum(D" & (ipRow.RowNum + 1) & ":L" & (ipRow.RowNum + 1) & ")")
        ipRow.CreateCell(13).SetCellValue(Val(rstInvoice.Rows(0)("b1").ToString))
        ipRow.CreateCell(14).SetCellValue(Val(rstInvoice.Rows(0)("b2").ToString))
        ipRow.CreateCell(15).SetCellValue(Val(rstInvoice.Rows(0)("b3").ToString))
        ipRow.CreateCell(16).SetCellValue(Val(rstInvoice.Rows(0)("b4").ToString))
        ipRow.CreateCell(17).SetCellValue(Val(rstInvoice.Rows(0)("b5").ToString))
        ipRow.CreateCell(18).SetCellValue(Val(rstInvoice.Rows(0)("b6").ToString))
        ipRow.CreateCell(19).SetCellValue(Val(rstInvoice.Rows(0)("b7").ToString))
        ipRow.CreateCell(20).SetCellValue(Val(rstInvoice.Rows(0)("b8").ToString))
        ipRow.CreateCell(21).SetCellValue(Val(rstInvoice.Rows(0)("b9").ToString))
        ipRow.CreateCell(22).SetCellValue(Val(rstInvoice.Rows(0)("b10").ToString))
        ipRow.CreateCell(23).SetCellValue(Val(rstInvoice.Rows(0)("b11").ToString))
        ipRow.CreateCell(24).SetCellValue(Val(rstInvoice.Rows(0)("b12").ToString))
        ' Row total of N to Y in column Z; the file is streamed only after this and the other
        ' fills return.
        ipRow.CreateCell(25).SetCellFormula("sum(N" & (ipRow.RowNum + 1) & ":Y" & (ipRow.RowNum + 1) & ")")

    End Sub


End Class
