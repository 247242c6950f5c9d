' Fills one month's row of cost figures on the third and fourth sheets of an HSSF workbook from
' voucher fee records. Each method takes a year and month from the period string and runs one
' aggregate SQL query through G_objService, which returns a single row of signed sums named a1–a9
' and b1–b12. It then writes those sums into fixed columns of the sheet row that belongs to that
' month, followed by two row-total formulas. The two methods differ only in the sheet index they
' write to and the set of vousessionNo values their query accepts. They share no state except the
' workbook passed in, so neither depends on the other having run first.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports AWSysBase
Imports NPOI
Imports NPOI.SS
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Extractor
Imports System
Imports NPOI.HSSF
Partial Public Class FMSCompanyCost
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Writes the month's totals into sheet index 2, the workbook's third sheet since NPOI counts
    ''' sheets from zero, for vouchers in vousessionNo '016', '017', '019', '067', '068', '069' and
    ''' '070'.
    ''' </summary>
    Private Sub ImPortExcel2(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim strsql As String
        Dim dsValue, dsValue1 As DataTable
        Dim strSql11, strlastyear, strlast, strnowdatetime As String
        Dim oSheet As ISheet
        Dim oRow As IRow
        ' GetSheetAt throws when the workbook has fewer than three sheets, so the workbook must
        ' already contain the target sheet.
        oSheet = oWork.GetSheetAt(2)
        Dim oStylexboder As ICellStyle
        Dim oStyleBolx As ICellStyle
        Dim oStyle As ICellStyle
        Dim oStylex As ICellStyle
        Dim ocellFontx As IFont
        Dim ocellFont As IFont
        ' Fetches row 0, creating it when the sheet has no such row, so oRow holds a row before
        ' the month-specific row is chosen below.
        oRow = If(oSheet.GetRow(0), oSheet.CreateRow(0))
        ' Each call adds new style and font objects to the workbook, because CreateCellStyle and
        ' CreateFont do not reuse existing entries.
        oStylexboder = oWork.CreateCellStyle
        ocellFont = oWork.CreateFont
        oStylexboder.BorderTop = BorderStyle.Dotted
        oStylexboder.BorderBottom = BorderStyle.Dotted
        oStylexboder.BorderLeft = BorderStyle.Dotted
        oStylexboder.BorderRight = BorderStyle.Dotted
        oStylexboder.VerticalAlignment = VerticalAlignment.Center
        oStyleBolx = oWork.CreateCellStyle
        Dim ocellFontxx As IFont
        ocellFontxx = oWork.CreateFont
        oStyleBolx.Alignment = HorizontalAlignment.Center
        oStyleBolx.VerticalAlignment = VerticalAlignment.Center
        oStyleBolx.WrapText = True
        oStyleBolx.BorderBottom = BorderStyle.Medium
        oStyleBolx.BorderLeft = BorderStyle.Medium
        oStyleBolx.BorderTop = BorderStyle.Medium
        oStyleBolx.BorderRight = BorderStyle.Medium
        ocellFontxx.Boldweight = Short.MaxValue
        ' HSSF font heights are measured in twentieths of a point, so 10 * 20 gives a 10-point
        ' font.
        ocellFontxx.FontHeight = 10 * 20
        ocellFontxx.FontName = "Arial"
        oStyleBolx.SetFont(ocellFontxx)
        oStylex = oWork.CreateCellStyle
        ocellFontx = oWork.CreateFont
        oStylex.Alignment = HorizontalAlignment.Center
        oStylex.VerticalAlignment = VerticalAlignment.Center
        oStylex.WrapText = True
        ocellFontx.Boldweight = Short.MaxValue
        ocellFontx.FontHeight = 10 * 20
        ocellFontx.FontName = "Arial"
        oStylex.SetFont(ocellFontx)
        Dim oStylenum, oStylepre As ICellStyle

        oStylenum = oWork.CreateCellStyle
        ' GetBuiltinFormat looks up the index of a format string in HSSF's built-in table and does
        ' not register a custom format.
        oStylenum.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        oStylepre = oWork.CreateCellStyle
        oStylepre.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        Dim stryy, strmm As String
        ' The first four characters are taken as the year and the last two as the month, so
        ' "2024-02" and "202402" both give year "2024" and month "02". A one-digit month such as
        ' "2024-2" gives "-2", which Val turns into -2.
        stryy = Microsoft.VisualBasic.Left(strAttSQL, 4)
        strmm = Microsoft.VisualBasic.Right(strAttSQL, 2)
        strlastyear = Val(stryy) - 1
        ' strlast marks the first instant of the selected year, for example "2024-01-01
        ' 00:00:00.000".
        strlast = stryy & "-01-01 00:00:00.000"
        Dim strmonthday As String
        strmonthday = ""
        ' Builds the last instant of the selected month as text. The month is compared through
        ' Val, so "05" and "5" both count as 5, while the string itself keeps strmm exactly as
        ' supplied.
        If Val(strmm) = 1 Or Val(strmm) = 3 Or Val(strmm) = 5 Or Val(strmm) = 7 Or Val(strmm) = 8 Or Val(strmm) = 10 Or Val(strmm) = 12 Then
            strmonthday = stryy & "-" & strmm & "-31 23:59:59.999"
        ElseIf Val(strmm) = 4 Or Val(strmm) = 6 Or Val(strmm) = 9 Or Val(strmm) = 11 Then
            strmonthday = stryy & "-" & strmm & "-30 23:59:59.999"
        ElseIf Val(stryy) Mod 4 = 0 Then
            strmonthday = stryy & "-" & strmm & "-29 23:59:59.999"
        Else
            strmonthday = stryy & "-" & strmm & "-28 23:59:59.999"

        End If

        Dim strSum, strWhere As String
        strWhere = " and finvoucher.voucherdate>='" & strlast & "'  and finvoucher.voucherdate<='" & CDate(strmonthday) & "' "
        ' Each column adds up a signed amount over the fee rows whose FinFeeTypeNo contains the
        ' quoted digits anywhere, because LIKE with leading and trailing % matches substrings. The
        ' sign comes from MTFinItem.FinItemCDType. When it is 0 the amount is debit minus credit,
        ' and otherwise it is credit minus debit. For example, a row with debit 100 and credit 30
        ' adds 70 when the type is 0 and -30 for any other type. Column b6 is always the literal
        ' 0.
        strSum = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1," _
    & "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2," _
   & "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
   & " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
   & " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" _
   & " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
   & " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
   & " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
   & " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
   & " else VouCreditFee-VouDebitFee end)else 0 end)a9," _
   & " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ," _
   & "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ," _
   & "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') " _
   & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
   & "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when" _
    & "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " _
    & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ," _
     & " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " _
     & "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo  and  finvoucherfee.vousessionNo <> '026' " _
     & " and( finvoucherfee.vousessionNo='016' or finvoucherfee.vousessionNo='017' or finvoucherfee.vousessionNo='019' or finvoucherfee.vousessionNo='067' or finvoucherfee.vousessionNo='068' or finvoucherfee.vousessionNo='069' or finvoucherfee.vousessionNo='070')"
        ' Restricts the query to vouchers whose date falls in exactly the selected calendar year
        ' and month, comparing SQL's year() and month() against the numeric values from Val.
        strSum = strSum & " and year(finvoucher.voucherdate)='" & Val(stryy) & "'and month(finvoucher.voucherdate)='" & Val(strmm) & "' "
        ' A SELECT that has only aggregates and no GROUP BY always returns exactly one row, so
        ' Rows(0) exists even when no voucher matches. In that case the sums are NULL.
        dsValue = G_objService.DB_ExecSelectSQLTable(strSum, False)

        ' Each month owns a block of five sheet rows, so the target zero-based row index is 2 + 5
        ' * (month - 1). That gives 2 for January, 22 for May and 57 for December. GetRow returns
        ' Nothing for a row the sheet does not contain, so these rows must already exist in the
        ' sheet.
        If Val(strmm) = 1 Then
            oRow = oSheet.GetRow(2)
        ElseIf Val(strmm) = 2 Then
            oRow = oSheet.GetRow(7)
        ElseIf Val(strmm) = 3 Then
            oRow = oSheet.GetRow(12)
        ElseIf Val(strmm) = 4 Then
            oRow = oSheet.GetRow(17)
        ElseIf Val(strmm) = 5 Then
            oRow = oSheet.GetRow(22)
        ElseIf Val(strmm) = 6 Then
            oRow = oSheet.GetRow(27)
        ElseIf Val(strmm) = 7 Then
            oRow = oSheet.GetRow(32)
        ElseIf Val(strmm) = 8 Then
            oRow = oSheet.GetRow(37)
        ElseIf Val(strmm) = 9 Then
            oRow = oSheet.GetRow(42)
        ElseIf Val(strmm) = 10 Then
            oRow = oSheet.GetRow(47)
        ElseIf Val(strmm) = 11 Then
            oRow = oSheet.GetRow(52)
        ElseIf Val(strmm) = 12 Then
            oRow = oSheet.GetRow(57)
        End If
        ' A NULL sum comes back as DBNull, whose ToString is an empty string, and Val of an empty
        ' string is 0, so a month with no matching fees writes zeros. CreateCell replaces any cell
        ' already at that column, so earlier values are overwritten rather than added to.
        oRow.CreateCell(3).SetCellValue(Val(dsValue.Rows(0).Item("a1").ToString))
        oRow.CreateCell(4).SetCellValue(Val(dsValue.Rows(0).Item("a2").ToString))
        oRow.CreateCell(5).SetCellValue(Val(dsValue.Rows(0).Item("a3").ToString))
        oRow.CreateCell(6).SetCellValue(Val(dsValue.Rows(0).Item("a4").ToString))
        oRow.CreateCell(7).SetCellValue(Val(dsValue.Rows(0).Item("a5").ToString))
        oRow.CreateCell(8).SetCellValue(Val(dsValue.Rows(0).Item("a6").ToString))
        oRow.CreateCell(9).SetCellValue(Val(dsValue.Rows(0).Item("a7").ToString))
        oRow.CreateCell(10).SetCellValue(Val(dsValue.Rows(0).Item("a8").ToString))
        oRow.CreateCell(11).SetCellValue(Val(dsValue.Rows(0).Item("a9").ToString))
        ' The formula refers to the same row in A1 notation, so it adds 1 to the zero-based
        ' RowNum. For May, row index 22 becomes "sum(D23:L23)" in column M, totalling the nine
        ' a-values written to columns D through L.
        oRow.CreateCell(12).SetCellFormula("sum(D" & (oRow.RowNum + 1) & ":L" & (oRow.RowNum + 1) & ")")
        oRow.CreateCell(13).SetCellValue(Val(dsValue.Rows(0).Item("b1").ToString))
        oRow.CreateCell(14).SetCellValue(Val(dsValue.Rows(0).Item("b2").ToString))
        oRow.CreateCell(15).SetCellValue(Val(dsValue.Rows(0).Item("b3").ToString))
        oRow.CreateCell(16).SetCellValue(Val(dsValue.Rows(0).Item("b4").ToString))
        oRow.CreateCell(17).SetCellValue(Val(dsValue.Rows(0).Item("b5").ToString))
        ' b6 is the query's constant 0, so column S always receives 0.
        oRow.CreateCell(18).SetCellValue(Val(dsValue.Rows(0).Item("b6").ToString))
        oRow.CreateCell(19).SetCellValue(Val(dsValue.Rows(0).Item("b7").ToString))
        oRow.CreateCell(20).SetCellValue(Val(dsValue.Rows(0).Item("b8").ToString))
        oRow.CreateCell(21).SetCellValue(Val(dsValue.Rows(0).Item("b9").ToString))
        oRow.CreateCell(22).SetCellValue(Val(dsValue.Rows(0).Item("b10").ToString))
        oRow.CreateCell(23).SetCellValue(Val(dsValue.Rows(0).Item("b11").ToString))
        oRow.CreateCell(24).SetCellValue(Val(dsValue.Rows(0).Item("b12").ToString))
        ' Totals the twelve b-values in columns N through Y into column Z. For December, row index
        ' 57 gives "sum(N58:Y58)".
        oRow.CreateCell(25).SetCellFormula("sum(N" & (oRow.RowNum + 1) & ":Y" & (oRow.RowNum + 1) & ")")
    End Sub
    ''' <summary>
    ''' Same steps as ImPortExcel2, but it writes to sheet index 2's neighbour, sheet index 3, and
    ''' its query accepts only vouchers in vousessionNo '001', '011', '005', '012', '006' and '013'.
    ''' </summary>
    Private Sub ImPortExcel3(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim strsql As String
        Dim dsValue, dsValue1 As DataTable
        Dim strSql11, strlastyear, strlast, strnowdatetime As String
        Dim oSheet As ISheet
        Dim oRow As IRow
        ' Sheet index 3 is the fourth sheet, so the workbook needs at least four sheets or
        ' GetSheetAt throws.
        oSheet = oWork.GetSheetAt(3)
        Dim oStylexboder As ICellStyle
        Dim oStyleBolx As ICellStyle
        Dim oStyle As ICellStyle
        Dim oStylex As ICellStyle
        Dim ocellFontx As IFont
        Dim ocellFont As IFont
        ' Guarantees oRow refers to an existing row before the month branch below replaces it.
        oRow = If(oSheet.GetRow(0), oSheet.CreateRow(0))
        oStylexboder = oWork.CreateCellStyle
        ocellFont = oWork.CreateFont
        oStylexboder.BorderTop = BorderStyle.Dotted
        oStylexboder.BorderBottom = BorderStyle.Dotted
        oStylexboder.BorderLeft = BorderStyle.Dotted
        oStylexboder.BorderRight = BorderStyle.Dotted
        oStylexboder.VerticalAlignment = VerticalAlignment.Center
        oStyleBolx = oWork.CreateCellStyle
        Dim ocellFontxx As IFont
        ocellFontxx = oWork.CreateFont
        oStyleBolx.Alignment = HorizontalAlignment.Center
        oStyleBolx.VerticalAlignment = VerticalAlignment.Center
        oStyleBolx.WrapText = True
        oStyleBolx.BorderBottom = BorderStyle.Medium
        oStyleBolx.BorderLeft = BorderStyle.Medium
        oStyleBolx.BorderTop = BorderStyle.Medium
        oStyleBolx.BorderRight = BorderStyle.Medium
        ocellFontxx.Boldweight = Short.MaxValue
        ocellFontxx.FontHeight = 10 * 20
        ocellFontxx.FontName = "Arial"
        oStyleBolx.SetFont(ocellFontxx)
        oStylex = oWork.CreateCellStyle
        ocellFontx = oWork.CreateFont
        oStylex.Alignment = HorizontalAlignment.Center
        oStylex.VerticalAlignment = VerticalAlignment.Center
        oStylex.WrapText = True
        ocellFontx.Boldweight = Short.MaxValue
        ocellFontx.FontHeight = 10 * 20
        ocellFontx.FontName = "Arial"
        oStylex.SetFont(ocellFontx)
        Dim oStylenum, oStylepre As ICellStyle

        oStylenum = oWork.CreateCellStyle
        oStylenum.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        oStylepre = oWork.CreateCellStyle
        oStylepre.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        Dim stryy, strmm As String
        stryy = Microsoft.VisualBasic.Left(strAttSQL, 4)
        strmm = Microsoft.VisualBasic.Right(strAttSQL, 2)
        strlastyear = Val(stryy) - 1
        strlast = stryy & "-01-01 00:00:00.000"
        Dim strmonthday As String
        strmonthday = ""
        ' Same month-end construction as in ImPortExcel2. For example, "2023-11" gives "2023-11-30
        ' 23:59:59.999".
        If Val(strmm) = 1 Or Val(strmm) = 3 Or Val(strmm) = 5 Or Val(strmm) = 7 Or Val(strmm) = 8 Or Val(strmm) = 10 Or Val(strmm) = 12 Then
            strmonthday = stryy & "-" & strmm & "-31 23:59:59.999"
        ElseIf Val(strmm) = 4 Or Val(strmm) = 6 Or Val(strmm) = 9 Or Val(strmm) = 11 Then
            strmonthday = stryy & "-" & strmm & "-30 23:59:59.999"
        ElseIf Val(stryy) Mod 4 = 0 Then
            strmonthday = stryy & "-" & strmm & "-29 23:59:59.999"
        Else
            strmonthday = stryy & "-" & strmm & "-28 23:59:59.999"

        End If

        Dim strSum, strWhere As String
        strWhere = " and finvoucher.voucherdate>='" & strlast & "'  and finvoucher.voucherdate<='" & CDate(strmonthday) & "' "
        ' The column list and signed-sum rule are identical to ImPortExcel2's query, so both
        ' sheets share the same column layout. Only the vousessionNo filter at the end of the FROM
        ' clause differs.
        strSum = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1," _
     & "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2," _
     & "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
     & " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
     & " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" _
     & " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
     & " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
     & " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
     & " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
     & " else VouCreditFee-VouDebitFee end)else 0 end)a9," _
     & " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ," _
     & "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ," _
     & "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') " _
     & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" _
     & "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when" _
      & "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " _
      & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ," _
       & " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " _
       & "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo  and  (finvoucherfee.vousessionNo = '001' or finvoucherfee.vousessionNo = '011' " _
        & " or finvoucherfee.vousessionNo = '005'  or finvoucherfee.vousessionNo = '012'  or finvoucherfee.vousessionNo = '006' or finvoucherfee.vousessionNo = '013') "
        ' Limits the sums to the selected calendar month of the selected year, using the same
        ' equality filter as ImPortExcel2.
        strSum = strSum & " and year(finvoucher.voucherdate)='" & Val(stryy) & "'and month(finvoucher.voucherdate)='" & Val(strmm) & "' "
        ' Returns one row of aggregates whether or not any voucher matches, so the reads of
        ' Rows(0) below do not depend on data being present.
        dsValue = G_objService.DB_ExecSelectSQLTable(strSum, False)

        ' Uses the same five-row spacing as ImPortExcel2, so both sheets keep each month's figures
        ' at the same row positions. For example, month 8 maps to row index 37.
        If Val(strmm) = 1 Then
            oRow = oSheet.GetRow(2)
        ElseIf Val(strmm) = 2 Then
            oRow = oSheet.GetRow(7)
        ElseIf Val(strmm) = 3 Then
            oRow = oSheet.GetRow(12)
        ElseIf Val(strmm) = 4 Then
            oRow = oSheet.GetRow(17)
        ElseIf Val(strmm) = 5 Then
            oRow = oSheet.GetRow(22)
        ElseIf Val(strmm) = 6 Then
            oRow = oSheet.GetRow(27)
        ElseIf Val(strmm) = 7 Then
            oRow = oSheet.GetRow(32)
        ElseIf Val(strmm) = 8 Then
            oRow = oSheet.GetRow(37)
        ElseIf Val(strmm) = 9 Then
            oRow = oSheet.GetRow(42)
        ElseIf Val(strmm) = 10 Then
            oRow = oSheet.GetRow(47)
        ElseIf Val(strmm) = 11 Then
            oRow = oSheet.GetRow(52)
        ElseIf Val(strmm) = 12 Then
            oRow = oSheet.GetRow(57)
        End If
        ' Writes a1–a9 into columns D through L. Val reads the numeric text produced by ToString,
        ' and a DBNull sum becomes 0.
        oRow.CreateCell(3).SetCellValue(Val(dsValue.Rows(0).Item("a1").ToString))
        oRow.CreateCell(4).SetCellValue(Val(dsValue.Rows(0).Item("a2").ToString))
        oRow.CreateCell(5).SetCellValue(Val(dsValue.Rows(0).Item("a3").ToString))
        oRow.CreateCell(6).SetCellValue(Val(dsValue.Rows(0).Item("a4").ToString))
        oRow.CreateCell(7).SetCellValue(Val(dsValue.Rows(0).Item("a5").ToString))
        oRow.CreateCell(8).SetCellValue(Val(dsValue.Rows(0).Item("a6").ToString))
        oRow.CreateCell(9).SetCellValue(Val(dsValue.Rows(0).Item("a7").ToString))
        oRow.CreateCell(10).SetCellValue(Val(dsValue.Rows(0).Item("a8").ToString))
        oRow.CreateCell(11).SetCellValue(Val(dsValue.Rows(0).Item("a9").ToString))
        ' Places a live Excel total of D through L in column M of the same row. For example, row
        ' index 7 (February) gets "sum(D8:L8)".
        oRow.CreateCell(12).SetCellFormula("sum(D" & (oRow.RowNum + 1) & ":L" & (oRow.RowNum + 1) & ")")
        oRow.CreateCell(13).SetCellValue(Val(dsValue.Rows(0).Item("b1").ToString))
        oRow.CreateCell(14).SetCellValue(Val(dsValue.Rows(0).Item("b2").ToString))
        oRow.CreateCell(15).SetCellValue(Val(dsValue.Rows(0).Item("b3").ToString))
        oRow.CreateCell(16).SetCellValue(Val(dsValue.Rows(0).Item("b4").ToString))
        oRow.CreateCell(17).SetCellValue(Val(dsValue.Rows(0).Item("b5").ToString))
        ' Column S receives the query's fixed 0 for b6.
        oRow.CreateCell(18).SetCellValue(Val(dsValue.Rows(0).Item("b6").ToString))
        oRow.CreateCell(19).SetCellValue(Val(dsValue.Rows(0).Item("b7").ToString))
        oRow.CreateCell(20).SetCellValue(Val(dsValue.Rows(0).Item("b8").ToString))
        oRow.CreateCell(21).SetCellValue(Val(dsValue.Rows(0).Item("b9").ToString))
        oRow.CreateCell(22).SetCellValue(Val(dsValue.Rows(0).Item("b10").ToString))
        oRow.CreateCell(23).SetCellValue(Val(dsValue.Rows(0).Item("b11").ToString))
        oRow.CreateCell(24).SetCellValue(Val(dsValue.Rows(0).Item("b12").ToString))
        ' Column Z totals columns N through Y of this row. Its value is computed by Excel when the
        ' sheet recalculates, not by this code.
        oRow.CreateCell(25).SetCellFormula("sum(N" & (oRow.RowNum + 1) & ":Y" & (oRow.RowNum + 1) & ")")
    End Sub

End Class
