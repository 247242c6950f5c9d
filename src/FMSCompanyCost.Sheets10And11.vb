' Writes one month's fee totals from the voucher tables into two sheets of an NPOI workbook that
' is passed in and changed in place. Each method takes the year and month from strAttSQL and runs
' a single aggregate query. The query sums signed voucher amounts per group of fee-type numbers
' for one vousessionNo value. The method then picks the sheet row reserved for that month and
' writes 21 numbers into columns D–L and N–Y, with SUM formulas in M and Z. The two methods differ
' only in the sheet index (10 or 11) and the vousessionNo value ('066' or '061'), and neither
' reads anything the other writes.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.HPSF
Imports NPOI.POIFS.FileSystem
Imports System.Data.OleDb


Partial Public Class FMSCompanyCost
    Inherits AWWebSvrCtl.SysPageBase


#Region "获取往来单位其他费用"
    ''' <summary>
    ''' Fills the month row of the sheet at index 10 with totals for vouchers whose vousessionNo is
    ''' '066'. strAttSQL must start with a four-digit year and end with a two-digit month. oWork is
    ''' changed in place and nothing is returned.
    ''' </summary>
    Private Sub ImPortExcel10(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)

        ' Sheet indexes are zero-based, so this is the eleventh sheet of the workbook.
        Dim dt11 As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(10)

        ' The If operator calls CreateRow only when GetRow gives Nothing, so an existing first row
        ' keeps its cells; this row is the write target only if the month check below matches
        ' nothing.
        Dim dr11 As NPOI.SS.UserModel.IRow = If(dt11.GetRow(0), dt11.CreateRow(0))

        '定义单元格格式
        Dim miscellaneousStyle As ICellStyle = oWork.CreateCellStyle()

        ' Each CreateCellStyle and CreateFont call adds a new entry to the workbook's style and
        ' font tables, so these lines grow the workbook every time the method runs.
        Dim miscellaneusFont As IFont = oWork.CreateFont()

        miscellaneousStyle.BorderTop = BorderStyle.Dotted
        miscellaneousStyle.BorderBottom = BorderStyle.Dotted
        miscellaneousStyle.BorderLeft = BorderStyle.Dotted
        miscellaneousStyle.BorderRight = BorderStyle.Dotted
        miscellaneousStyle.VerticalAlignment = VerticalAlignment.Center

        Dim BTcellStyle As ICellStyle = oWork.CreateCellStyle()
        Dim BTFont As IFont = oWork.CreateFont()

        BTcellStyle.Alignment = HorizontalAlignment.Center
        BTcellStyle.VerticalAlignment = VerticalAlignment.Center
        BTcellStyle.WrapText = True
        BTcellStyle.BorderBottom = BorderStyle.Medium
        BTcellStyle.BorderLeft = BorderStyle.Medium
        BTcellStyle.BorderTop = BorderStyle.Medium
        BTcellStyle.BorderRight = BorderStyle.Medium
        BTFont.Boldweight = Short.MaxValue
        ' NPOI font heights are in twentieths of a point, so 1000 / 5 = 200 gives a 10-point font.
        BTFont.FontHeight = 1000 / 5
        BTFont.FontName = "Arial"
        BTcellStyle.SetFont(BTFont)

        Dim HeadertextStyle As ICellStyle = oWork.CreateCellStyle()
        Dim HeadertextFont As IFont = oWork.CreateFont()

        HeadertextStyle.Alignment = HorizontalAlignment.Center
        HeadertextStyle.VerticalAlignment = VerticalAlignment.Center
        HeadertextStyle.WrapText = True
        HeadertextFont.Boldweight = Short.MaxValue
        HeadertextFont.FontHeight = 1000 / 5
        HeadertextFont.FontName = "Arial"
        HeadertextStyle.SetFont(HeadertextFont)

        Dim numberStyle As ICellStyle = oWork.CreateCellStyle()
        ' GetBuiltinFormat looks up the index of Excel's built-in "0.00" number format rather than
        ' defining a new format.
        numberStyle.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        Dim percentStyle As ICellStyle = oWork.CreateCellStyle()
        percentStyle.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")

        Dim strYear, strMonth, strYear1 As String
        ' The year is the first four characters and the month the last two, so "2023-07" gives
        ' "2023" and "07". An unpadded month such as "2023-7" gives "-7", and Val of that is -7.
        strYear = Strings.Left(strAttSQL, 4)
        strMonth = Strings.Right(strAttSQL, 2)
        ' Val turns the year text into a number before subtracting, so "2023" gives "2022".
        strYear1 = CStr(Val(strYear) - 1)

        ' The range starts at the first instant of the chosen year, so it spans the year to date
        ' rather than the single month.
        Dim dStartDate As String = strYear & "-01-01 00:00:00.000"
        Dim dEndDate As String = ""
        ' Months 1, 3, 5, 7, 8, 10 and 12 end on day 31 and months 4, 6, 9 and 11 on day 30. Every
        ' other value, including 2, falls to the February branch.
        If Val(strMonth) = 1 Or Val(strMonth) = 3 Or Val(strMonth) = 5 Or Val(strMonth) = 7 Or Val(strMonth) = 8 Or Val(strMonth) = 10 Or Val(strMonth) = 12 Then
            dEndDate = strYear + "-" + strMonth + "-31 23:59:59.999"
        ElseIf Val(strMonth) = 4 Or Val(strMonth) = 6 Or Val(strMonth) = 9 Or Val(strMonth) = 11 Then
            dEndDate = strYear + "-" + strMonth + "-30 23:59:59.999"
        Else
            ' Only divisibility by 4 is tested, so year "2024" gives day 29 and "2023" gives day
            ' 28.
            If Val(strYear) Mod 4 = 0 Then
                dEndDate = strYear + "-" + strMonth + "-29 23:59:59.999"
            Else
                dEndDate = strYear + "-" + strMonth + "-28 23:59:59.999"
            End If
        End If

        ' dStartDate goes into the text as written, but CDate parses dEndDate into a Date. The &
        ' operator then turns it back into text in the current culture's date format, so the two
        ' bounds can be formatted differently.
        Dim SqlCnd As String = " and finvoucher.voucherdate>='" & dStartDate & "'  and finvoucher.voucherdate<='" & CDate(dEndDate) & "' "

        ' The query has no GROUP BY, so it returns one row with 21 columns, a1–a9 and b1–b12. Each
        ' column sums debit minus credit when FinItemCDType is 0 and credit minus debit otherwise.
        ' For example, debit 100 and credit 30 add 70 for type 0 and −30 for any other type. LIKE
        ' with % on both sides matches the digits anywhere in FinFeeTypeNo. b6 is the constant 0.
        ' The year and month pass through Val before being put into the text, so only numbers
        ' reach the query.
        Dim strSQL As String = "select " & _
        "sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1," & _
        "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2," & _
        "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a3," & _
        "sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a4," & _
        "sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" & _
        " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5," & _
        "sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a6," & _
        "sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a7," & _
        "sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a8," & _
        "sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a9," & _
        " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ," & _
        "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ," & _
        "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') " & _
        " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when" & _
        "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " & _
        " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ," & _
        " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " & _
        "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '066')  " & _
        " and year(finvoucher.voucherdate)='" & CStr(Val(strYear)) & "' and month(finvoucher.voucherdate)='" & CStr(Val(strMonth)) & "' "


        ' Only the first row of the result is read below. An aggregate without GROUP BY still
        ' yields that row when no voucher matches, with NULL sums.
        Dim dtTemp As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)

        '从第3行开始写
        If Val(strMonth) = 1 Then
            ' Each month has a block of five rows, so month m writes to row index 2 + 5 × (m − 1):
            ' month 1 goes to index 2, month 4 to 17 and month 12 to 57. The row must already
            ' exist in the template, because GetRow gives Nothing for an absent row and the
            ' CreateCell calls below would then throw.
            dr11 = dt11.GetRow(2)
        ElseIf Val(strMonth) = 2 Then
            dr11 = dt11.GetRow(7)
        ElseIf Val(strMonth) = 3 Then
            dr11 = dt11.GetRow(12)
        ElseIf Val(strMonth) = 4 Then
            dr11 = dt11.GetRow(17)
        ElseIf Val(strMonth) = 5 Then
            dr11 = dt11.GetRow(22)
        ElseIf Val(strMonth) = 6 Then
            dr11 = dt11.GetRow(27)
        ElseIf Val(strMonth) = 7 Then
            dr11 = dt11.GetRow(32)
        ElseIf Val(strMonth) = 8 Then
            dr11 = dt11.GetRow(37)
        ElseIf Val(strMonth) = 9 Then
            dr11 = dt11.GetRow(42)
        ElseIf Val(strMonth) = 10 Then
            dr11 = dt11.GetRow(47)
        ElseIf Val(strMonth) = 11 Then
            dr11 = dt11.GetRow(52)
        ElseIf Val(strMonth) = 12 Then
            ' A month outside 1 to 12 matches no branch, and dr11 stays the row at index 0 taken
            ' above.
            dr11 = dt11.GetRow(57)
        Else
        End If
        ' A NULL sum arrives as DBNull, whose ToString is an empty string, and Val of that is 0,
        ' so empty months are written as zeros. CreateCell at an index that is already in use
        ' replaces that cell.
        dr11.CreateCell(3).SetCellValue(Val(dtTemp.Rows(0)("a1").ToString))
        dr11.CreateCell(4).SetCellValue(Val(dtTemp.Rows(0)("a2").ToString))
        dr11.CreateCell(5).SetCellValue(Val(dtTemp.Rows(0)("a3").ToString))
        dr11.CreateCell(6).SetCellValue(Val(dtTemp.Rows(0)("a4").ToString))
        dr11.CreateCell(7).SetCellValue(Val(dtTemp.Rows(0)("a5").ToString))
        dr11.CreateCell(8).SetCellValue(Val(dtTemp.Rows(0)("a6").ToString))
        dr11.CreateCell(9).SetCellValue(Val(dtTemp.Rows(0)("a7").ToString))
        dr11.CreateCell(10).SetCellValue(Val(dtTemp.Rows(0)("a8").ToString))
        dr11.CreateCell(11).SetCellValue(Val(dtTemp.Rows(0)("a9").ToString))
        ' RowNum is zero-based while A1 references start at 1, hence the + 1. For month 4 this
        ' writes "sum(D18:L18)" into column M, totalling the nine a-values in cells 3 to 11.
        dr11.CreateCell(12).SetCellFormula("sum(D" & (dr11.RowNum + 1) & ":L" & (dr11.RowNum + 1) & ")")
        ' The b-values go to cells 13 to 24, which are columns N to Y, right after the M subtotal;
        ' the formula in cell 25 (column Z) totals them.
        dr11.CreateCell(13).SetCellValue(Val(dtTemp.Rows(0)("b1").ToString))
        dr11.CreateCell(14).SetCellValue(Val(dtTemp.Rows(0)("b2").ToString))
        dr11.CreateCell(15).SetCellValue(Val(dtTemp.Rows(0)("b3").ToString))
        dr11.CreateCell(16).SetCellValue(Val(dtTemp.Rows(0)("b4").ToString))
        dr11.CreateCell(17).SetCellValue(Val(dtTemp.Rows(0)("b5").ToString))
        ' b6 is a literal 0 in the query, so this cell always receives 0.
        dr11.CreateCell(18).SetCellValue(Val(dtTemp.Rows(0)("b6").ToString))
        dr11.CreateCell(19).SetCellValue(Val(dtTemp.Rows(0)("b7").ToString))
        dr11.CreateCell(20).SetCellValue(Val(dtTemp.Rows(0)("b8").ToString))
        dr11.CreateCell(21).SetCellValue(Val(dtTemp.Rows(0)("b9").ToString))
        dr11.CreateCell(22).SetCellValue(Val(dtTemp.Rows(0)("b10").ToString))
        dr11.CreateCell(23).SetCellValue(Val(dtTemp.Rows(0)("b11").ToString))
        dr11.CreateCell(24).SetCellValue(Val(dtTemp.Rows(0)("b12").ToString))
        '填充公式
        dr11.CreateCell(25).SetCellFormula("sum(N" & (dr11.RowNum + 1) & ":Y" & (dr11.RowNum + 1) & ")")

    End Sub
#End Region

#Region "获取往来单位杂务费"
    ''' <summary>
    ''' Follows the same steps as ImPortExcel10 but reads the sheet at index 11 and totals vouchers
    ''' whose vousessionNo is '061'. It uses the same strAttSQL layout and the same month-to-row
    ''' mapping.
    ''' </summary>
    Private Sub ImPortExcel11(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)

        ' Zero-based index 11 is the twelfth sheet; the month rows below assume it has the same
        ' layout as the sheet at index 10.
        Dim dt11 As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(11)

        ' As in ImPortExcel10, row 0 is the write target only if the month value matches none of
        ' the twelve branches below.
        Dim dr11 As NPOI.SS.UserModel.IRow = If(dt11.GetRow(0), dt11.CreateRow(0))

        '定义单元格格式
        Dim miscellaneousStyle As ICellStyle = oWork.CreateCellStyle()

        Dim miscellaneusFont As IFont = oWork.CreateFont()

        miscellaneousStyle.BorderTop = BorderStyle.Dotted
        miscellaneousStyle.BorderBottom = BorderStyle.Dotted
        miscellaneousStyle.BorderLeft = BorderStyle.Dotted
        miscellaneousStyle.BorderRight = BorderStyle.Dotted
        miscellaneousStyle.VerticalAlignment = VerticalAlignment.Center

        Dim BTcellStyle As ICellStyle = oWork.CreateCellStyle()
        Dim BTFont As IFont = oWork.CreateFont()

        BTcellStyle.Alignment = HorizontalAlignment.Center
        BTcellStyle.VerticalAlignment = VerticalAlignment.Center
        BTcellStyle.WrapText = True
        BTcellStyle.BorderBottom = BorderStyle.Medium
        BTcellStyle.BorderLeft = BorderStyle.Medium
        BTcellStyle.BorderTop = BorderStyle.Medium
        BTcellStyle.BorderRight = BorderStyle.Medium
        BTFont.Boldweight = Short.MaxValue
        ' 1000 / 5 = 200 twentieths of a point, which is a 10-point Arial font.
        BTFont.FontHeight = 1000 / 5
        BTFont.FontName = "Arial"
        BTcellStyle.SetFont(BTFont)

        Dim HeadertextStyle As ICellStyle = oWork.CreateCellStyle()
        Dim HeadertextFont As IFont = oWork.CreateFont()

        HeadertextStyle.Alignment = HorizontalAlignment.Center
        HeadertextStyle.VerticalAlignment = VerticalAlignment.Center
        HeadertextStyle.WrapText = True
        HeadertextFont.Boldweight = Short.MaxValue
        HeadertextFont.FontHeight = 1000 / 5
        HeadertextFont.FontName = "Arial"
        HeadertextStyle.SetFont(HeadertextFont)

        Dim numberStyle As ICellStyle = oWork.CreateCellStyle()
        numberStyle.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        Dim percentStyle As ICellStyle = oWork.CreateCellStyle()
        percentStyle.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")

        Dim strYear, strMonth, strYear1 As String
        ' "2024-02" gives year "2024" and month "02"; the month text keeps its leading zero, which
        ' the date strings below rely on to form "2024-02-29".
        strYear = Strings.Left(strAttSQL, 4)
        strMonth = Strings.Right(strAttSQL, 2)
        strYear1 = CStr(Val(strYear) - 1)

        Dim dStartDate As String = strYear & "-01-01 00:00:00.000"
        Dim dEndDate As String = ""
        If Val(strMonth) = 1 Or Val(strMonth) = 3 Or Val(strMonth) = 5 Or Val(strMonth) = 7 Or Val(strMonth) = 8 Or Val(strMonth) = 10 Or Val(strMonth) = 12 Then
            dEndDate = strYear + "-" + strMonth + "-31 23:59:59.999"
        ElseIf Val(strMonth) = 4 Or Val(strMonth) = 6 Or Val(strMonth) = 9 Or Val(strMonth) = 11 Then
            dEndDate = strYear + "-" + strMonth + "-30 23:59:59.999"
        Else
            ' With "2024" the remainder is 0, so February ends on the 29th; with "2023" it ends on
            ' the 28th.
            If Val(strYear) Mod 4 = 0 Then
                dEndDate = strYear + "-" + strMonth + "-29 23:59:59.999"
            Else
                dEndDate = strYear + "-" + strMonth + "-28 23:59:59.999"
            End If
        End If

        ' As in ImPortExcel10, the upper bound is CDate parsed and turned back into
        ' culture-formatted text, while the start bound is used as written.
        Dim SqlCnd As String = " and finvoucher.voucherdate>='" & dStartDate & "'  and finvoucher.voucherdate<='" & CDate(dEndDate) & "' "

        ' The column list and sign rule match the query in ImPortExcel10 exactly; only the
        ' vousessionNo filter differs, so a change to a fee-type group must be made in both
        ' queries to keep the two sheets comparable.
        Dim strSQL As String = "select " & _
        "sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1," & _
        "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2," & _
        "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a3," & _
        "sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a4," & _
        "sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" & _
        " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5," & _
        "sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a6," & _
        "sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a7," & _
        "sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a8," & _
        "sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        " else VouCreditFee-VouDebitFee end)else 0 end)a9," & _
        " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ," & _
        "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ," & _
        "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') " & _
        " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
        "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when" & _
        "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " & _
        " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ," & _
        " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " & _
        "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '061')  " & _
        " and year(finvoucher.voucherdate)='" & CStr(Val(strYear)) & "' and month(finvoucher.voucherdate)='" & CStr(Val(strMonth)) & "' "

        ' One aggregate row comes back even when no voucher of this session falls in the month,
        ' and its NULL sums are written as 0 below.
        Dim dtTemp As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)

        '从第3行开始写
        If Val(strMonth) = 1 Then
            ' Same five-row spacing as the sheet at index 10: month 1 writes to index 2 (sheet row
            ' 3) and month 12 to index 57 (sheet row 58).
            dr11 = dt11.GetRow(2)
        ElseIf Val(strMonth) = 2 Then
            dr11 = dt11.GetRow(7)
        ElseIf Val(strMonth) = 3 Then
            dr11 = dt11.GetRow(12)
        ElseIf Val(strMonth) = 4 Then
            dr11 = dt11.GetRow(17)
        ElseIf Val(strMonth) = 5 Then
            dr11 = dt11.GetRow(22)
        ElseIf Val(strMonth) = 6 Then
            dr11 = dt11.GetRow(27)
        ElseIf Val(strMonth) = 7 Then
            dr11 = dt11.GetRow(32)
        ElseIf Val(strMonth) = 8 Then
            dr11 = dt11.GetRow(37)
        ElseIf Val(strMonth) = 9 Then
            dr11 = dt11.GetRow(42)
        ElseIf Val(strMonth) = 10 Then
            dr11 = dt11.GetRow(47)
        ElseIf Val(strMonth) = 11 Then
            dr11 = dt11.GetRow(52)
        ElseIf Val(strMonth) = 12 Then
            dr11 = dt11.GetRow(57)
        Else
        End If
        ' Cells 3 to 11 (columns D to L) receive a1 to a9 in order; the column order on the sheet
        ' differs from the numeric order of the fee-type codes in the query.
        dr11.CreateCell(3).SetCellValue(Val(dtTemp.Rows(0)("a1").ToString))
        dr11.CreateCell(4).SetCellValue(Val(dtTemp.Rows(0)("a2").ToString))
        dr11.CreateCell(5).SetCellValue(Val(dtTemp.Rows(0)("a3").ToString))
        dr11.CreateCell(6).SetCellValue(Val(dtTemp.Rows(0)("a4").ToString))
        dr11.CreateCell(7).SetCellValue(Val(dtTemp.Rows(0)("a5").ToString))
        dr11.CreateCell(8).SetCellValue(Val(dtTemp.Rows(0)("a6").ToString))
        dr11.CreateCell(9).SetCellValue(Val(dtTemp.Rows(0)("a7").ToString))
        dr11.CreateCell(10).SetCellValue(Val(dtTemp.Rows(0)("a8").ToString))
        dr11.CreateCell(11).SetCellValue(Val(dtTemp.Rows(0)("a9").ToString))
        ' For month 12 this writes "sum(D58:L58)", since RowNum 57 becomes sheet row 58.
        dr11.CreateCell(12).SetCellFormula("sum(D" & (dr11.RowNum + 1) & ":L" & (dr11.RowNum + 1) & ")")
        dr11.CreateCell(13).SetCellValue(Val(dtTemp.Rows(0)("b1").ToString))
        dr11.CreateCell(14).SetCellValue(Val(dtTemp.Rows(0)("b2").ToString))
        dr11.CreateCell(15).SetCellValue(Val(dtTemp.Rows(0)("b3").ToString))
        dr11.CreateCell(16).SetCellValue(Val(dtTemp.Rows(0)("b4").ToString))
        dr11.CreateCell(17).SetCellValue(Val(dtTemp.Rows(0)("b5").ToString))
        ' Always 0, because the query selects the literal 0 as b6.
        dr11.CreateCell(18).SetCellValue(Val(dtTemp.Rows(0)("b6").ToString))
        dr11.CreateCell(19).SetCellValue(Val(dtTemp.Rows(0)("b7").ToString))
        dr11.CreateCell(20).SetCellValue(Val(dtTemp.Rows(0)("b8").ToString))
        dr11.CreateCell(21).SetCellValue(Val(dtTemp.Rows(0)("b9").ToString))
        dr11.CreateCell(22).SetCellValue(Val(dtTemp.Rows(0)("b10").ToString))
        dr11.CreateCell(23).SetCellValue(Val(dtTemp.Rows(0)("b11").ToString))
        ' b12 is the last value, in cell 24 (column Y), which closes the N–Y range summed by the
        ' formula in column Z.
        dr11.CreateCell(24).SetCellValue(Val(dtTemp.Rows(0)("b12").ToString))
        '填充公式
        dr11.CreateCell(25).SetCellFormula("sum(N" & (dr11.RowNum + 1) & ":Y" & (dr11.RowNum + 1) & ")")

    End Sub
#End Region


End Class
