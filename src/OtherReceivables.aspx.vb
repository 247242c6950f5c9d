' Builds an Excel workbook that lists one month's posted voucher fee lines, split into an
' other-receivables section and an other-payables section, and sends it to the browser as a
' download. Page_Load reads the period from the MatchSQL request value and passes a new HSSF
' workbook to ImPortExcel, which fills it. It then clears the response and writes the workbook
' bytes with an attachment header. ImPortExcel writes a title and header rows, then runs one query
' per fee type number and appends each result set below the previous one. Two running row counters
' keep the blocks from overlapping. The receivable rows end in a SUM subtotal, and the payable
' section follows below it under its own header.
Imports AWSysBase
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.Util
Imports System.Drawing.Color
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Util
Imports System.Data.SqlClient
Imports AWSysWeb.G_WebPub


Partial Class OtherReceivables
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the raw MatchSQL request value for the current request. ImPortExcel reads only its
    ''' first four and last two characters.
    ''' </summary>
    Public lSql As String
    Public lTSQL As String

    ''' <summary>
    ''' Handles every load of the page, postback or not, and the whole export happens here. A
    ''' missing or malformed period still produces a download, because ImPortExcel writes the title
    ''' and header rows before it validates the period and returns.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        Dim oWorkBook As NPOI.HSSF.UserModel.HSSFWorkbook
        ' HSSF produces the binary .xls format, which matches the file extension and content type
        ' used below. ImPortExcel adds exactly one sheet to this workbook.
        oWorkBook = New NPOI.HSSF.UserModel.HSSFWorkbook

        ' MatchSQL carries the reporting period, such as "202403". It is passed on unchanged and
        ' parsed inside ImPortExcel.
        lSql = Request("MatchSQL")
        ' Fills the workbook in place. If the period does not parse, ImPortExcel returns early and
        ' the export continues with only the title and header rows on the sheet.
        Call ImPortExcel(lSql, oWorkBook)

        Dim lstrExcelName As String

        lstrExcelName = "其他应收付.xls"

        If oWorkBook Is Nothing Then
            Exit Sub
        Else
            Try
                ' Discards whatever has been buffered so far, including the script tag written at
                ' the top. This leaves the .xls bytes as the only body content; otherwise the
                ' binary file would be preceded by HTML text.
                Response.Clear()
                Response.ContentType = "application/x-excel"
                ' This encoding applies only to text written through the response writer. The
                ' workbook bytes go straight to OutputStream and are not re-encoded.
                Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
                ' Percent-encodes the Chinese file name as UTF-8 so the header value stays ASCII.
                ' The attachment disposition makes the browser save the file instead of displaying
                ' it.
                Response.AddHeader("Content-Disposition", "attachment;filename=" + System.Web.HttpUtility.UrlEncode(lstrExcelName, System.Text.Encoding.UTF8))
                ' Serializes the whole workbook in one pass. If this throws, part of the file may
                ' already be in the output.
                oWorkBook.Write(Response.OutputStream)
            Catch ex As Exception
                ' Logs only the message text, under the key "ex". The exception is not rethrown,
                ' so the response is still ended normally below.
                G_objService.Sys_WriteDebug("ex", ex.Message)
            Finally
                ' Clears only the local reference, once the write has either finished or failed.
                oWorkBook = Nothing
            End Try
            ' Ends the response straight after the workbook, so no page markup is appended to the
            ' binary stream.
            Response.End()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, strAttSQL is treated as a period string and never run as SQL: the first
    ''' four characters are the year and the last two the month. oWork is filled in place and is
    ''' never reassigned, so the caller's workbook receives the sheet.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim oSheet As NPOI.SS.UserModel.ISheet
        ' The sheet name matches the download file name without its extension. Row 0, created
        ' next, holds the title.
        oSheet = oWork.CreateSheet("其他应收付")
        Dim oRow As NPOI.SS.UserModel.IRow
        oRow = oSheet.CreateRow(0)
        Dim oCell As NPOI.SS.UserModel.ICell
        Dim cellStyle As NPOI.SS.UserModel.ICellStyle
        ' Dotted borders with vertical centering, used only for the merged title cell in A1.
        cellStyle = oWork.CreateCellStyle()
        Dim font As NPOI.SS.UserModel.IFont
        font = oWork.CreateFont()
        cellStyle.BorderTop = BorderStyle.DOTTED
        cellStyle.BorderBottom = BorderStyle.DOTTED
        cellStyle.BorderLeft = BorderStyle.DOTTED
        cellStyle.BorderRight = BorderStyle.DOTTED
        cellStyle.VerticalAlignment = VerticalAlignment.CENTER
        Dim cellStyleB As NPOI.SS.UserModel.ICellStyle
        ' Centered, wrapped and medium-bordered, with its own Arial font. Used for both section
        ' header rows and the receivable subtotal row.
        cellStyleB = oWork.CreateCellStyle()
        Dim fontB As NPOI.SS.UserModel.IFont
        fontB = oWork.CreateFont()
        cellStyleB.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        cellStyleB.VerticalAlignment = VerticalAlignment.CENTER
        cellStyleB.WrapText = True
        cellStyleB.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellStyleB.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellStyleB.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        cellStyleB.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM
        fontB.Boldweight = 32767
        ' FontHeight is in twentieths of a point, so 200 gives 10-point text; cellStyleBC uses the
        ' same size.
        fontB.FontHeight = 200
        fontB.FontName = "Arial"
        cellStyleB.SetFont(fontB)
        Dim cellStyleBC As NPOI.SS.UserModel.ICellStyle
        ' Matches cellStyleB but has no borders. Every data row in both sections uses this style.
        cellStyleBC = oWork.CreateCellStyle()
        Dim fontBC As NPOI.SS.UserModel.IFont
        fontBC = oWork.CreateFont()
        cellStyleBC.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        cellStyleBC.VerticalAlignment = VerticalAlignment.CENTER
        cellStyleBC.WrapText = True
        fontBC.Boldweight = 32767
        fontBC.FontHeight = 200
        fontBC.FontName = "Arial"
        cellStyleBC.SetFont(fontBC)
        ' Widths are in 1/256ths of a character, so column A is about 23 characters wide and
        ' columns B to F about 17 each.
        oSheet.SetColumnWidth(0, 6000)
        oSheet.SetColumnWidth(1, 4500)
        oSheet.SetColumnWidth(2, 4500)
        oSheet.SetColumnWidth(3, 4500)
        oSheet.SetColumnWidth(4, 4500)
        oSheet.SetColumnWidth(5, 4500)
        ' Merges A1:F1 for the title. Only the first cell of a merged region displays its value,
        ' which is why the text goes into column 0.
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 5))
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("财务报告附注")
        oCell.CellStyle = cellStyle
        oRow = Nothing

        oRow = oSheet.CreateRow(1)
        ' Index 1 is an empty spacer row. Row heights are in twips, so 1200 is 60 points.
        oRow.Height = 1200
        oRow = Nothing
        ' Receivable header at index 2 (Excel row 3): section title in A, then name, summary, an
        ' empty D and the amount heading in E. Data rows start directly beneath it at index 3.
        oRow = oSheet.CreateRow(2)
        oRow.Height = 1200
        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("其他应收款")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("名称")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("摘要")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(4)
        oCell.SetCellValue("金额")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        Dim cGe As NPOI.SS.UserModel.ICellStyle
        cGe = oWork.CreateCellStyle()
        cGe.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim cStar As NPOI.SS.UserModel.ICellStyle
        cStar = oWork.CreateCellStyle()
        cStar.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")
        Dim tSQL As String
        ' Takes the year from the first four characters and the month from the last two, so both
        ' "202403" and "2024-03" give year 2024 and month 03.
        Dim yearRe As String = Left(strAttSQL, 4)
        Dim yearCu As String = Right(strAttSQL, 2)
        Dim yearNo As Integer
        Dim monthNo As Integer
        ' NumberStyles.None accepts only the digits 0 to 9, with no sign, spaces or separators.
        ' The year and month strings, which are concatenated into every query below, can therefore
        ' hold nothing else. A failed parse ends the method with only the title and header rows in
        ' place.
        If Not Integer.TryParse(yearRe, System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture, yearNo) OrElse _
            Not Integer.TryParse(yearCu, System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture, monthNo) Then
            Exit Sub
        End If
        Dim stimeCu As String
        Dim etimeCu As String
        stimeCu = yearRe + "-01-01 00:00:00.000"
        etimeCu = ""
        If Val(yearCu) = 1 Or Val(yearCu) = 3 Or Val(yearCu) = 5 Or Val(yearCu) = 7 Or Val(yearCu) = 8 Or Val(yearCu) = 10 Or Val(yearCu) = 12 Then
            etimeCu = yearRe + "-" + yearCu + "-31 23:59:59.999"
        ElseIf Val(yearCu) = 4 Or Val(yearCu) = 6 Or Val(yearCu) = 9 Or Val(yearCu) = 11 Then
            etimeCu = yearRe + "-" + yearCu + "-30 23:59:59.999"
        Else
            If (Val(yearRe) Mod 4) = 0 Then
                etimeCu = yearRe + "-" + yearCu + "-29 23:59:59.999"
            Else
                etimeCu = yearRe + "-" + yearCu + "-28 23:59:59.999"
            End If
        End If
        Dim lTSQLRe As String
        Dim oData As DataTable
        Dim i As Integer

        ' A month outside 1–12 reaches the February branch; the string is used here as built, with
        ' no date conversion.
        lTSQLRe = " and finvoucher.voucherdate>='" & stimeCu & "'  and finvoucher.voucherdate<='" & etimeCu & "' "

        ' Employee-linked receivables for fee type 113301. The comma joins act as inner joins, so
        ' a voucher line whose VouUserNo has no MTEmployee row is left out. Only vouchers with
        ' VOverFlag=1 in the chosen year and month are read. Money is debit minus credit, so a
        ' credit-side line comes out negative.
        tSQL = "select MTEmployee.EmployeeNameC,FeeNote,(VouDebitFee-VouCreditFee) money" + _
            " from FinVoucherFee,FinVoucher,MTEmployee where MTEmployee.EmployeeNo =VouUserNo and FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='113301'  " + _
            "and year(finvoucher.voucherdate)='" + yearRe + "'   and finvoucher.VOverFlag=1   and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)
        Dim iIndex As Integer
        ' Counts the receivable data rows written so far. Each category's rows start at 0-based
        ' index iIndex + 3, directly after the previous category's last row, and the subtotal
        ' formula depends on this total.
        iIndex = 0
        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                ' The first category starts at index 3 (Excel row 4), just below the header.
                oRow = oSheet.CreateRow(i + 3)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                ' Column A and the spacer column D stay empty but are still styled, so every data
                ' row has the same five styled cells.
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                ' Column B holds the employee name here. The later receivable categories put a
                ' fixed label in B instead.
                oCell.SetCellValue(oData.Rows(i)("EmployeeNameC").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                ' Val turns the amount text into a Double, so Excel stores a number that the SUM
                ' formula can add. A null amount gives empty text, which becomes 0. Val stops at
                ' the first character it cannot read as part of a number.
                oCell.SetCellValue(Val(oData.Rows(i)("money").ToString()))
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            ' Added once after the loop, so iIndex equals the total rows written so far. For
            ' example, 3 employee rows leave iIndex at 3, and the next category begins at index 6.
            iIndex = iIndex + oData.Rows.Count
        End If
        Dim sumiMoneySin As Decimal
        sumiMoneySin = 0

        ' Fee type 113302 has no name join, so column B gets a fixed label. year() and month()
        ' return integers in SQL Server, so quoted digits such as '2024' and '03' are converted
        ' and still match month 3.
        tSQL = "  select FeeNote,(VouDebitFee-VouCreditFee) money from FinVoucherFee,FinVoucher where  FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='113302'   " + _
            "and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)

        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                ' The offset by iIndex places these rows after the employee rows. With 3 earlier
                ' rows and i = 0, this is index 6 (Excel row 7).
                oRow = oSheet.CreateRow(i + iIndex + 3)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("公司")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(Val(oData.Rows(i)("money").ToString()))
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            ' Keeps the running count current for the next fee type. Without this update, the next
            ' block would write over these rows.
            iIndex = iIndex + oData.Rows.Count
        End If

        ' Fee types 113303, 113304, 113306, 113308 and 113309 each repeat this pattern: the same
        ' query shape, a fixed label in column B, rows at iIndex + 3 + i, and iIndex advanced
        ' afterwards. A new receivable type needs a copied block that keeps the final count
        ' update.
        tSQL = "  select FeeNote,(VouDebitFee-VouCreditFee) money from FinVoucherFee,FinVoucher where  FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='113303'   " + _
            "and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)

        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + iIndex + 3)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("押金保证金")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(Val(oData.Rows(i)("money").ToString()))
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            iIndex = iIndex + oData.Rows.Count
        End If

        tSQL = "  select FeeNote,(VouDebitFee-VouCreditFee) money from FinVoucherFee,FinVoucher where  FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='113304'   " + _
            "and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)

        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + iIndex + 3)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("购物卡")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(Val(oData.Rows(i)("money").ToString()))
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            iIndex = iIndex + oData.Rows.Count
        End If

        tSQL = "  select FeeNote,(VouDebitFee-VouCreditFee) money from FinVoucherFee,FinVoucher where  FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='113306'   " + _
            "and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)

        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + iIndex + 3)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("备用金")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(Val(oData.Rows(i)("money").ToString()))
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            iIndex = iIndex + oData.Rows.Count
        End If

        tSQL = "  select FeeNote,(VouDebitFee-VouCreditFee) money from FinVoucherFee,FinVoucher where  FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='113308'   " + _
            "and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)

        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + iIndex + 3)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("民生银行贷款卡")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(Val(oData.Rows(i)("money").ToString()))
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            iIndex = iIndex + oData.Rows.Count
        End If

        ' Last receivable category. After its update, iIndex holds the total number of receivable
        ' data rows, which fixes where the subtotal and the payable section go.
        tSQL = "  select FeeNote,(VouDebitFee-VouCreditFee) money from FinVoucherFee,FinVoucher where  FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='113309'   " + _
            "and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)
        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + iIndex + 3)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("其他")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(Val(oData.Rows(i)("money").ToString()))
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            iIndex = iIndex + oData.Rows.Count
        End If

        oRow = Nothing
        ' The subtotal goes at index iIndex + 4, leaving index iIndex + 3 empty between the last
        ' data row and the total. For example, with 5 data rows at indexes 3 to 7 (Excel rows 4 to
        ' 8), index 8 is blank and the subtotal lands at index 9 (Excel row 10).
        oRow = oSheet.CreateRow(iIndex + 4)
        oRow.Height = 600
        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        ' Column A is left empty so the subtotal label sits in the name column, with the total
        ' beneath the amount heading.
        oCell.SetCellValue("小计")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(4)
        ' Excel row numbers are 1-based, so the last data row, index iIndex + 2, is Excel row
        ' iIndex + 3; with 5 rows the formula is SUM(E4:E8). With no data rows it reads
        ' SUM(E4:E3), which spans only the header text and a blank cell and so totals 0.
        oCell.SetCellFormula("SUM(E4:E" & CStr(iIndex + 3) & ")")
        oCell.CellStyle = cellStyleB
        oCell = Nothing

        '12-其他应付款
        oRow = Nothing
        ' Index iIndex + 5 is an empty spacer and iIndex + 6 holds the payable section header, the
        ' same layout as rows 1 and 2 above.
        oRow = oSheet.CreateRow(iIndex + 5)
        oRow.Height = 1200
        oRow = Nothing
        oRow = oSheet.CreateRow(iIndex + 6)
        oRow.Height = 1200
        oCell = Nothing
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("其他应付款")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(1)
        oCell.SetCellValue("名称")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(2)
        oCell.SetCellValue("摘要")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(3)
        oCell.SetCellValue("")
        oCell.CellStyle = cellStyleB
        oCell = Nothing
        oCell = oRow.CreateCell(4)
        oCell.SetCellValue("金额")
        oCell.CellStyle = cellStyleB
        oCell = Nothing

        Dim jIndex As Integer
        ' Does for the payable section what iIndex does above. Payable rows start at iIndex + 7 +
        ' jIndex, so their position depends on both counters.
        jIndex = 0
        ' Fee type 218102 joins MTObject on VouObjectNo, so column B gets the MTObject name. Lines
        ' with no matching object are left out by the inner join.
        tSQL = "select MTObject.ObjectNameC,FeeNote,(VouDebitFee-VouCreditFee) money" + _
            " from FinVoucherFee,FinVoucher,MTObject where MTObject.ObjectNo =VouObjectNo " + _
            " and FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='218102'  " + _
            " and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)
        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                ' First payable row. With 5 receivable rows this is index 12 (Excel row 13), right
                ' below the header at index 11.
                oRow = oSheet.CreateRow(i + iIndex + 7)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue(oData.Rows(i)("ObjectNameC").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                ' Unlike in the receivable section, the amount here is the ToString text, so the
                ' cell holds a string rather than a number. No subtotal is built over this
                ' section.
                oCell.SetCellValue(oData.Rows(i)("money").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            jIndex = jIndex + oData.Rows.Count
        End If

        ' Fee types from 218103 onward have no name join and put fixed labels in column B. They
        ' follow the same append-and-count pattern as the receivable blocks.
        tSQL = "select FeeNote,(VouDebitFee-VouCreditFee) money" + _
            " from FinVoucherFee,FinVoucher where  " + _
            " FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='218103'  " + _
            " and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)
        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                ' Both counters are added: iIndex places the section below the receivables, and
                ' jIndex skips payable rows already written.
                oRow = oSheet.CreateRow(i + jIndex + iIndex + 7)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("押金")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(oData.Rows(i)("money").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            ' Each payable block must end with this update. Without it, the next fee type would
            ' start at the same row and write over these rows.
            jIndex = jIndex + oData.Rows.Count
        End If

        tSQL = "select FeeNote,(VouDebitFee-VouCreditFee) money" + _
            " from FinVoucherFee,FinVoucher where  " + _
            " FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='218104'  " + _
            " and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)
        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + jIndex + iIndex + 7)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("出口退税")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(oData.Rows(i)("money").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            jIndex = jIndex + oData.Rows.Count
        End If

        tSQL = "select FeeNote,(VouDebitFee-VouCreditFee) money" + _
            " from FinVoucherFee,FinVoucher where  " + _
            " FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='218105'  " + _
            " and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)
        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + jIndex + iIndex + 7)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("公积金")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(oData.Rows(i)("money").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            jIndex = jIndex + oData.Rows.Count
        End If

        tSQL = "select FeeNote,(VouDebitFee-VouCreditFee) money" + _
            " from FinVoucherFee,FinVoucher where  " + _
            " FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='218106'  " + _
            " and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)
        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + jIndex + iIndex + 7)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("保险金")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(oData.Rows(i)("money").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            jIndex = jIndex + oData.Rows.Count
        End If

        tSQL = "select FeeNote,(VouDebitFee-VouCreditFee) money" + _
            " from FinVoucherFee,FinVoucher where  " + _
            " FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='218199'  " + _
           " and finvoucher.VOverFlag=1  and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)
        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + jIndex + iIndex + 7)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("其他")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(oData.Rows(i)("money").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            jIndex = jIndex + oData.Rows.Count
        End If

        ' Fee types 2151 and 2171 are filtered the same way and are appended to the same payable
        ' list after the 2181xx types.
        tSQL = "select FeeNote,(VouDebitFee-VouCreditFee) money from FinVoucherFee,FinVoucher where FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='2151'  " + _
            " and finvoucher.VOverFlag=1   and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)
        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + jIndex + iIndex + 7)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("应付税金")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(oData.Rows(i)("money").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            jIndex = jIndex + oData.Rows.Count
        End If

        tSQL = "select FeeNote,(VouDebitFee-VouCreditFee) money" + _
            " from FinVoucherFee,FinVoucher where FinVoucher.VoucherID =FinVoucherFee.VoucherID and FinFeeTypeNo='2171'  " + _
            " and finvoucher.VOverFlag=1  and year(finvoucher.voucherdate)='" + yearRe + "'  and month(finvoucher.voucherdate)='" + yearCu + "' "
        oData = G_objService.DB_ExecSelectSQLTable(tSQL, False)
        If oData.Rows.Count > 0 Then
            For i = 0 To oData.Rows.Count - 1
                oRow = Nothing
                oRow = oSheet.CreateRow(i + jIndex + iIndex + 7)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("应付工资")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue(oData.Rows(i)("FeeNote").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("")
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
                oCell = oRow.CreateCell(4)
                oCell.SetCellValue(oData.Rows(i)("money").ToString())
                oCell.CellStyle = cellStyleBC
                oCell = Nothing
            Next
            ' After this last block, jIndex holds the total number of payable rows. No subtotal
            ' row is added for this section.
            jIndex = jIndex + oData.Rows.Count
        End If

        ' Drops only the local reference. The sheet stays in the workbook that Page_Load writes
        ' out.
        oSheet = Nothing
    End Sub
End Class
