' Partial class part that fills one month's row on two cost sheets of an NPOI HSSF workbook with
' signed amounts totalled by fee-type code. Each routine reads a period string whose first four
' characters are the year and last two the month. It runs one aggregate SQL query through
' G_objService over voucher fee lines of that calendar month and of two session numbers. It then
' picks the sheet row for that month and writes 21 numbers into columns D–L and N–Y, plus SUM
' formulas in M and Z. The two routines differ only in sheet index and session numbers, so a
' change to the query or layout normally has to be made in both.
Partial Public Class FMSCompanyCost '主营业务成本种
    Inherits AWWebSvrCtl.SysPageBase


    '主营业务收成本及售前成本明细表6
    Private Sub ImPortExcel6(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Only oSheet, oRow, dt and the year, month and date strings feed the output cells; the
        ' other locals are declared to match ImPortExcel7 line for line.
        Dim strPath As String, oSheet As NPOI.SS.UserModel.ISheet, oRow As NPOI.SS.UserModel.IRow, oCell As NPOI.SS.UserModel.ICell
        Dim oStyle As NPOI.SS.UserModel.ICellStyle, oFont As NPOI.SS.UserModel.IFont, oStyleTemp As NPOI.SS.UserModel.ICellStyle
        Dim oStyle0 As NPOI.SS.UserModel.ICellStyle, oFont0 As NPOI.SS.UserModel.IFont
        Dim oStyle4 As NPOI.SS.UserModel.ICellStyle, oFont4 As NPOI.SS.UserModel.IFont
        Dim oStyle2 As NPOI.SS.UserModel.ICellStyle, oFont2 As NPOI.SS.UserModel.IFont, oStyleRate As NPOI.SS.UserModel.ICellStyle

        Dim iRows As Integer
        Dim strQuarterID As String, strAttList As String, strMstKey As String, iLi As Integer, iLj As Integer
        Dim sSumSQL As String, sDeliverSQL As String, sOilSQL As String, sWageSQL As String, sRepairSQL As String
        Dim sWriteOffSQL As String, sCompDepreSQL As String
        Dim sCarSQL As String, sLossSQL As String, sFoodSQL As String, sFlightSQL As String, sYearSQL As String
        Dim sDocSQL As String, sDraftSQL As String, sOtherSQL As String, dt As DataTable
        Dim strYear As String, strMonth As String, strLastYear As String
        ' GetSheetAt is zero-based and throws if the workbook has fewer than seven sheets, so the
        ' caller's workbook must already contain this sheet.
        oSheet = oWork.GetSheetAt(6) '第七个sheet
        ' oRow starts at the first row and is only replaced by the month lookup below, so a month
        ' outside 1–12 would leave it pointing here.
        oRow = oSheet.GetRow(0)
        ' Every CreateCellStyle and CreateFont call adds a new record to the workbook itself, not
        ' just to this sheet, so each call of this routine grows the workbook's style table.
        oStyleTemp = oWork.CreateCellStyle()
        oFont = oWork.CreateFont()
        oStyleTemp.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        oStyleTemp.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        oStyleTemp.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        oStyleTemp.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        oStyleTemp.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER

        oStyle0 = oWork.CreateCellStyle()
        oFont0 = oWork.CreateFont()
        oStyle0.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        oStyle0.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        oStyle0.WrapText = True
        oStyle0.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        oStyle0.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        oStyle0.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        oStyle0.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM

        oFont0.Boldweight = 32767
        ' FontHeight is in twentieths of a point, so 200 gives a 10-point font.
        oFont0.FontHeight = 200
        oFont0.FontName = "Arial"
        oStyle0.SetFont(oFont0)

        oStyle4 = oWork.CreateCellStyle()
        oFont4 = oWork.CreateFont()
        oStyle4.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        oStyle4.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        oStyle4.WrapText = True
        oFont4.Boldweight = 32767
        oFont4.FontHeight = 200
        oFont4.FontName = "Arial"
        oStyle4.SetFont(oFont4)

        oStyle2 = oWork.CreateCellStyle()
        ' GetBuiltinFormat returns the index of a format already built into the file format, so no
        ' custom format record is added.
        oStyle2.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")

        oStyleRate = oWork.CreateCellStyle()
        oStyleRate.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")

        ' The period must end in a two-digit month: "2015-03" gives year "2015" and month "03",
        ' while "2015-3" would give "-3", which Val turns into -3 and which then matches no month
        ' branch.
        strYear = Microsoft.VisualBasic.Left(strAttSQL, 4)
        strMonth = Microsoft.VisualBasic.Right(strAttSQL, 2)
        strLastYear = Val(strYear) - 1
        ' The range runs from the first instant of the year to the last instant of the chosen
        ' month, built as text in the database timestamp form.
        strMstKey = strYear + "-01-01 00:00:00.000"
        strQuarterID = ""
        ' Val strips the leading zero, so "03" compares equal to 3 here and in every later month
        ' test.
        If (Val(strMonth) = 1 Or Val(strMonth) = 3 Or Val(strMonth) = 5 _
            Or Val(strMonth) = 7 Or Val(strMonth) = 8 Or Val(strMonth) = 10 _
            Or Val(strMonth) = 12) Then
            strQuarterID = strYear + "-" + strMonth + "-" + "31 23:59:59.999"
        ElseIf (Val(strMonth) = 4 Or Val(strMonth) = 6 Or Val(strMonth) = 9 _
                Or Val(strMonth) = 11) Then
            strQuarterID = strYear + "-" + strMonth + "-" + "30 23:59:59.999"
        Else
            ' February is whatever reaches this Else, with day 29 when the year divides by 4:
            ' "2016-02" yields "2016-02-29 23:59:59.999", "2015-02" yields day 28.
            If (Val(strYear) Mod 4 = 0) Then
                strQuarterID = strYear + "-" + strMonth + "-" + "29 23:59:59.999"
            Else
                strQuarterID = strYear + "-" + strMonth + "-" + "28 23:59:59.999"
            End If
        End If

        ' CDate parses the end-of-month text here, so an impossible date such as month 13 makes
        ' the method throw before any query runs; the parsed date is rendered back to text in the
        ' current culture's format.
        strAttList = " and finvoucher.voucherdate>='" & strMstKey & "' " & _
                 " and finvoucher.voucherdate<='" & CDate(strQuarterID) & "' "

        ' Each output column sums the lines whose FinFeeTypeNo contains the quoted code anywhere
        ' (LIKE with % on both sides). A line with FinItemCDType 0 adds debit minus credit, any
        ' other type adds credit minus debit. For example, debit 100 and credit 30 add 70 under
        ' type 0 and -70 otherwise. b6 is a constant 0. The string stops inside the WHERE clause
        ' so the caller can append more "and" conditions.
        sSumSQL = "select " &
        "sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1," &
        "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2," &
        "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
        " else VouCreditFee-VouDebitFee end)else 0 end)a3," &
        "sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
        " else VouCreditFee-VouDebitFee end)else 0 end)a4," &
        "sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" &
        " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5," &
        "sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
        " else VouCreditFee-VouDebitFee end)else 0 end)a6," &
        "sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
        " else VouCreditFee-VouDebitFee end)else 0 end)a7," &
        "sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
        " else VouCreditFee-VouDebitFee end)else 0 end)a8," &
        "sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
        " else VouCreditFee-VouDebitFee end)else 0 end)a9," &
        " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ," &
        "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ," &
        "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3," &
        " sum(case when (FinFeeTypeNo like '%550203%') " &
        " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4," &
        " sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
        "  else VouCreditFee-VouDebitFee end)else 0 end)b5," &
        "0 b6," &
        " sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ," &
        "sum(case when" &
        "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8," &
        "(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " &
        " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9," &
        "sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ," &
        " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ," &
        "sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " &
        "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '028' or finvoucherfee.vousessionNo = '038' )  "
        ' The year and month filters are appended as numbers from Val, e.g. '2015' and '3', and
        ' compared against the SQL year() and month() of the voucher date. An aggregate without
        ' GROUP BY returns one row even when nothing matches, so Rows(0) below exists and months
        ' without vouchers come through as 0.
        dt = G_objService.DB_ExecSelectSQLTable(sSumSQL & " and year(finvoucher.voucherdate)='" & Val(strYear) & "' and month(finvoucher.voucherdate)='" & Val(strMonth) & "' ", False)
        ' Each month has a block of five template rows, so month m lands on zero-based row 2 +
        ' 5×(m−1). March gives 12, which is row 13 in the spreadsheet. GetRow returns Nothing for
        ' a row the template lacks, and CreateCell below would then fail.
        If (Val(strMonth) = 1) Then
            oRow = oSheet.GetRow(2)
        ElseIf (Val(strMonth) = 2) Then
            oRow = oSheet.GetRow(7)

        ElseIf (Val(strMonth) = 3) Then
            oRow = oSheet.GetRow(12)
        ElseIf (Val(strMonth) = 4) Then
            oRow = oSheet.GetRow(17)
        ElseIf (Val(strMonth) = 5) Then
            oRow = oSheet.GetRow(22)
        ElseIf (Val(strMonth) = 6) Then
            oRow = oSheet.GetRow(27)
        ElseIf (Val(strMonth) = 7) Then
            oRow = oSheet.GetRow(32)
        ElseIf (Val(strMonth) = 8) Then
            oRow = oSheet.GetRow(37)
        ElseIf (Val(strMonth) = 9) Then
            oRow = oSheet.GetRow(42)
        ElseIf (Val(strMonth) = 10) Then
            oRow = oSheet.GetRow(47)
        ElseIf (Val(strMonth) = 11) Then
            oRow = oSheet.GetRow(52)
        ElseIf (Val(strMonth) = 12) Then
            oRow = oSheet.GetRow(57)

        End If
        ' Cell index 3 is column D; a1 to a9 fill D through L in query order, each passed through
        ' Val so a NULL sum becomes 0.
        oRow.CreateCell(3).SetCellValue(Val(dt.Rows(0)("a1").ToString))
        oRow.CreateCell(4).SetCellValue(Val(dt.Rows(0)("a2").ToString))
        oRow.CreateCell(5).SetCellValue(Val(dt.Rows(0)("a3").ToString))
        oRow.CreateCell(6).SetCellValue(Val(dt.Rows(0)("a4").ToString))
        oRow.CreateCell(7).SetCellValue(Val(dt.Rows(0)("a5").ToString))
        oRow.CreateCell(8).SetCellValue(Val(dt.Rows(0)("a6").ToString))
        oRow.CreateCell(9).SetCellValue(Val(dt.Rows(0)("a7").ToString))
        oRow.CreateCell(10).SetCellValue(Val(dt.Rows(0)("a8").ToString))
        oRow.CreateCell(11).SetCellValue(Val(dt.Rows(0)("a9").ToString))
        ' RowNum is zero-based while A1 references are one-based, hence the +1: for March (row 12)
        ' this writes sum(D13:L13), the subtotal of a1–a9 in column M.
        oRow.CreateCell(12).SetCellFormula("sum(D" & (oRow.RowNum + 1) & ":L" & (oRow.RowNum + 1) & ")")
        ' b1 to b12 fill columns N through Y, skipping M so the first subtotal formula keeps its
        ' own cell.
        oRow.CreateCell(13).SetCellValue(Val(dt.Rows(0)("b1").ToString))
        oRow.CreateCell(14).SetCellValue(Val(dt.Rows(0)("b2").ToString))
        oRow.CreateCell(15).SetCellValue(Val(dt.Rows(0)("b3").ToString))
        oRow.CreateCell(16).SetCellValue(Val(dt.Rows(0)("b4").ToString))
        oRow.CreateCell(17).SetCellValue(Val(dt.Rows(0)("b5").ToString))
        ' b6 is always 0 because the query selects a literal for it, but the cell is still written
        ' so the N–Y total spans a filled range.
        oRow.CreateCell(18).SetCellValue(Val(dt.Rows(0)("b6").ToString))
        oRow.CreateCell(19).SetCellValue(Val(dt.Rows(0)("b7").ToString))
        oRow.CreateCell(20).SetCellValue(Val(dt.Rows(0)("b8").ToString))
        oRow.CreateCell(21).SetCellValue(Val(dt.Rows(0)("b9").ToString))
        oRow.CreateCell(22).SetCellValue(Val(dt.Rows(0)("b10").ToString))
        oRow.CreateCell(23).SetCellValue(Val(dt.Rows(0)("b11").ToString))
        oRow.CreateCell(24).SetCellValue(Val(dt.Rows(0)("b12").ToString))
        ' Column Z totals only N–Y, so the M subtotal is not counted twice; for December (row 57)
        ' this writes sum(N58:Y58).
        oRow.CreateCell(25).SetCellFormula("sum(N" & (oRow.RowNum + 1) & ":Y" & (oRow.RowNum + 1) & ")")

    End Sub

    ''' <summary>
    ''' Fills the month row of the eighth sheet exactly as ImPortExcel6 fills the seventh, but over
    ''' voucher fee lines from sessions '032' and '033' instead of '028' and '038'.
    ''' </summary>
    Private Sub ImPortExcel7(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim strPath As String, oSheet As NPOI.SS.UserModel.ISheet, oRow As NPOI.SS.UserModel.IRow, oCell As NPOI.SS.UserModel.ICell
        Dim oStyle As NPOI.SS.UserModel.ICellStyle, oFont As NPOI.SS.UserModel.IFont, oStyleTemp As NPOI.SS.UserModel.ICellStyle
        Dim oStyle0 As NPOI.SS.UserModel.ICellStyle, oFont0 As NPOI.SS.UserModel.IFont
        Dim oStyle4 As NPOI.SS.UserModel.ICellStyle, oFont4 As NPOI.SS.UserModel.IFont
        Dim oStyle2 As NPOI.SS.UserModel.ICellStyle, oFont2 As NPOI.SS.UserModel.IFont, oStyleRate As NPOI.SS.UserModel.ICellStyle

        Dim iRows As Integer
        Dim strQuarterID As String, strAttList As String, strMstKey As String, iLi As Integer, iLj As Integer
        Dim sSumSQL As String, sDeliverSQL As String, sOilSQL As String, sWageSQL As String, sRepairSQL As String
        Dim sWriteOffSQL As String, sCompDepreSQL As String
        Dim sCarSQL As String, sLossSQL As String, sFoodSQL As String, sFlightSQL As String, sYearSQL As String
        Dim sDocSQL As String, sDraftSQL As String, sOtherSQL As String, dt As DataTable
        Dim strYear As String, strMonth As String, strLastYear As String
        ' Zero-based index 7 is the sheet after the one ImPortExcel6 writes; both routines must
        ' receive the same workbook for the two sheets to hold the same month.
        oSheet = oWork.GetSheetAt(7) '第八个sheet
        oRow = oSheet.GetRow(0)
        oStyleTemp = oWork.CreateCellStyle()
        oFont = oWork.CreateFont()
        oStyleTemp.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        oStyleTemp.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        oStyleTemp.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        oStyleTemp.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        oStyleTemp.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER

        ' These style and font objects are built the same way as in ImPortExcel6, so editing one
        ' routine's formatting leaves the other sheet unchanged.
        oStyle0 = oWork.CreateCellStyle()
        oFont0 = oWork.CreateFont()
        oStyle0.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        oStyle0.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        oStyle0.WrapText = True
        oStyle0.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        oStyle0.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        oStyle0.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        oStyle0.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM

        oFont0.Boldweight = 32767
        oFont0.FontHeight = 200
        oFont0.FontName = "Arial"
        oStyle0.SetFont(oFont0)

        oStyle4 = oWork.CreateCellStyle()
        oFont4 = oWork.CreateFont()
        oStyle4.Alignment = NPOI.SS.UserModel.HorizontalAlignment.CENTER
        oStyle4.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.CENTER
        oStyle4.WrapText = True
        oFont4.Boldweight = 32767
        oFont4.FontHeight = 200
        oFont4.FontName = "Arial"
        oStyle4.SetFont(oFont4)

        oStyle2 = oWork.CreateCellStyle()
        oStyle2.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")

        oStyleRate = oWork.CreateCellStyle()
        oStyleRate.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")

        ' A period such as "2015-12" gives year "2015" and month "12", so the end text below
        ' becomes "2015-12-31 23:59:59.999".
        strYear = Microsoft.VisualBasic.Left(strAttSQL, 4)
        strMonth = Microsoft.VisualBasic.Right(strAttSQL, 2)
        strLastYear = Val(strYear) - 1
        strMstKey = strYear + "-01-01 00:00:00.000"
        strQuarterID = ""
        If (Val(strMonth) = 1 Or Val(strMonth) = 3 Or Val(strMonth) = 5 _
            Or Val(strMonth) = 7 Or Val(strMonth) = 8 Or Val(strMonth) = 10 _
            Or Val(strMonth) = 12) Then
            strQuarterID = strYear + "-" + strMonth + "-" + "31 23:59:59.999"
        ElseIf (Val(strMonth) = 4 Or Val(strMonth) = 6 Or Val(strMonth) = 9 _
                Or Val(strMonth) = 11) Then
            strQuarterID = strYear + "-" + strMonth + "-" + "30 23:59:59.999"
        Else
            ' For "2015-02", 2015 Mod 4 is 3, so the end of month is day 28.
            If (Val(strYear) Mod 4 = 0) Then
                strQuarterID = strYear + "-" + strMonth + "-" + "29 23:59:59.999"
            Else
                strQuarterID = strYear + "-" + strMonth + "-" + "28 23:59:59.999"
            End If
        End If

        ' The end-of-month text only parses if the month is valid; "2015-00" falls through to the
        ' February branch and CDate rejects day 28 of month 00, raising an exception here.
        strAttList = " and finvoucher.voucherdate>='" & strMstKey & "' " & _
                 " and finvoucher.voucherdate<='" & CDate(strQuarterID) & "' "

        ' Column aliases a1–a9 and b1–b12 must stay identical to the names read below, since the
        ' cells are filled by name from the single result row.
        sSumSQL = "select " &
    "sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1," &
    "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2," &
    "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
    " else VouCreditFee-VouDebitFee end)else 0 end)a3," &
    "sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
    " else VouCreditFee-VouDebitFee end)else 0 end)a4," &
    "sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" &
    " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5," &
    "sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
    " else VouCreditFee-VouDebitFee end)else 0 end)a6," &
    "sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
    " else VouCreditFee-VouDebitFee end)else 0 end)a7," &
    "sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
    " else VouCreditFee-VouDebitFee end)else 0 end)a8," &
    "sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
    " else VouCreditFee-VouDebitFee end)else 0 end)a9," &
    " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ," &
    "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ," &
    "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3," &
    " sum(case when (FinFeeTypeNo like '%550203%') " &
    " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4," &
    " sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
    "  else VouCreditFee-VouDebitFee end)else 0 end)b5," &
    "0 b6," &
    " sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ," &
    "sum(case when" &
    "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8," &
    "(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " &
    " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9," &
    "sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ," &
    " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ," &
    "sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " &
    "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '032' or finvoucherfee.vousessionNo = '033' )  "
        ' Only the year() and month() conditions narrow the period, so the sheet row holds that
        ' single month's movement and not a running total.
        dt = G_objService.DB_ExecSelectSQLTable(sSumSQL & " and year(finvoucher.voucherdate)='" & Val(strYear) & "' and month(finvoucher.voucherdate)='" & Val(strMonth) & "' ", False)
        ' Same five-row layout as sheet seven: July gives 2 + 5×6 = 32, i.e. spreadsheet row 33.
        If (Val(strMonth) = 1) Then
            oRow = oSheet.GetRow(2)
        ElseIf (Val(strMonth) = 2) Then
            oRow = oSheet.GetRow(7)

        ElseIf (Val(strMonth) = 3) Then
            oRow = oSheet.GetRow(12)
        ElseIf (Val(strMonth) = 4) Then
            oRow = oSheet.GetRow(17)
        ElseIf (Val(strMonth) = 5) Then
            oRow = oSheet.GetRow(22)
        ElseIf (Val(strMonth) = 6) Then
            oRow = oSheet.GetRow(27)
        ElseIf (Val(strMonth) = 7) Then
            oRow = oSheet.GetRow(32)
        ElseIf (Val(strMonth) = 8) Then
            oRow = oSheet.GetRow(37)
        ElseIf (Val(strMonth) = 9) Then
            oRow = oSheet.GetRow(42)
        ElseIf (Val(strMonth) = 10) Then
            oRow = oSheet.GetRow(47)
        ElseIf (Val(strMonth) = 11) Then
            oRow = oSheet.GetRow(52)
        ElseIf (Val(strMonth) = 12) Then
            oRow = oSheet.GetRow(57)

        End If
        ' Cells are created fresh at fixed indexes, so the template row must reserve D through Z
        ' for this data.
        oRow.CreateCell(3).SetCellValue(Val(dt.Rows(0)("a1").ToString))
        oRow.CreateCell(4).SetCellValue(Val(dt.Rows(0)("a2").ToString))
        oRow.CreateCell(5).SetCellValue(Val(dt.Rows(0)("a3").ToString))
        oRow.CreateCell(6).SetCellValue(Val(dt.Rows(0)("a4").ToString))
        oRow.CreateCell(7).SetCellValue(Val(dt.Rows(0)("a5").ToString))
        oRow.CreateCell(8).SetCellValue(Val(dt.Rows(0)("a6").ToString))
        oRow.CreateCell(9).SetCellValue(Val(dt.Rows(0)("a7").ToString))
        oRow.CreateCell(10).SetCellValue(Val(dt.Rows(0)("a8").ToString))
        oRow.CreateCell(11).SetCellValue(Val(dt.Rows(0)("a9").ToString))
        ' For July (row 32) this writes sum(D33:L33).
        oRow.CreateCell(12).SetCellFormula("sum(D" & (oRow.RowNum + 1) & ":L" & (oRow.RowNum + 1) & ")")
        oRow.CreateCell(13).SetCellValue(Val(dt.Rows(0)("b1").ToString))
        oRow.CreateCell(14).SetCellValue(Val(dt.Rows(0)("b2").ToString))
        oRow.CreateCell(15).SetCellValue(Val(dt.Rows(0)("b3").ToString))
        oRow.CreateCell(16).SetCellValue(Val(dt.Rows(0)("b4").ToString))
        oRow.CreateCell(17).SetCellValue(Val(dt.Rows(0)("b5").ToString))
        oRow.CreateCell(18).SetCellValue(Val(dt.Rows(0)("b6").ToString))
        oRow.CreateCell(19).SetCellValue(Val(dt.Rows(0)("b7").ToString))
        oRow.CreateCell(20).SetCellValue(Val(dt.Rows(0)("b8").ToString))
        oRow.CreateCell(21).SetCellValue(Val(dt.Rows(0)("b9").ToString))
        oRow.CreateCell(22).SetCellValue(Val(dt.Rows(0)("b10").ToString))
        oRow.CreateCell(23).SetCellValue(Val(dt.Rows(0)("b11").ToString))
        ' b12 lands in column Y, the last cell covered by the total formula below.
        oRow.CreateCell(24).SetCellValue(Val(dt.Rows(0)("b12").ToString))

        ' For July this writes sum(N33:Y33); moving or adding a b column means widening this range
        ' and the one in ImPortExcel6 together.
        oRow.CreateCell(25).SetCellFormula("sum(N" & (oRow.RowNum + 1) & ":Y" & (oRow.RowNum + 1) & ")")
    End Sub

End Class
