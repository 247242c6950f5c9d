' Fills one month's row on two cost-summary sheets of an existing NPOI HSSF workbook with voucher
' totals read from the database. Each routine takes the year from the first four characters and
' the month from the last two characters of its text argument. It then runs one aggregate SQL
' query over FinVoucherFee, FinVoucher and MTFinItem, limited to that month and to certain voucher
' session numbers. It writes the 21 result values and two SUM formulas into the row that the
' template reserves for that month. The routines share no state and differ only in the sheet index
' (8 or 9) and the session filter ('007' versus '002' or '066'). Both expect the workbook to
' already contain those sheets and monthly rows, and both change it in place.
Imports AWSysBase
Imports System.Data
Imports AWFinBase
Imports AWFinMain
Imports AWFMSMain
Imports System.Transactions
Imports AWWMSMain
Imports AWSysDocDefine

Imports System
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.HSSF.Extractor
Imports NPOI.HSSF.UserModel
Imports KyPlace_Enum
Imports AWConYard.EnumConYard
Imports System.Linq
Imports Spire.Xls

Partial Public Class FMSCompanyCost
    Inherits AWWebSvrCtl.SysPageBase

 
    ''' <summary>
    ''' Writes one month's totals for fee lines with session number '007' into sheet index 8. Only
    ''' the first four and last two characters of strAttSQL are read. The method's only output is
    ''' the change it makes to the caller's workbook.
    ''' </summary>
    Private Sub ImPortExcel8(strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim iFont As IFont
        Dim CellStyle_Content As ICellStyle
        Dim CellStyle_Medium As ICellStyle
        Dim ifontTitle As IFont
        Dim CellStyle_Title As ICellStyle
        Dim CellStyleMoney As ICellStyle
        Dim CellStylePercent As ICellStyle
        Dim oSheet As ISheet
        Dim oRow As IRow
        Dim iFontMedium As IFont
        Dim recDataTable As DataTable
        Dim intMonth_End As Integer
        Dim strPMonth_End As String
        Dim strYear As String
        Dim strMonth As String
        ' GetSheetAt is zero-based, so index 8 is the workbook's ninth sheet. If the workbook has
        ' fewer sheets, this call fails before anything is written.
        oSheet = oWork.GetSheetAt(8)

        '创建行0
        oRow = If(oSheet.GetRow(0), oSheet.CreateRow(0))

        ''创建单元格格式
        CellStyle_Content = oWork.CreateCellStyle
        iFontMedium = oWork.CreateFont
        CellStyle_Content.BorderTop = BorderStyle.Dotted
        CellStyle_Content.BorderBottom = BorderStyle.Dotted
        CellStyle_Content.BorderLeft = BorderStyle.Dotted
        CellStyle_Content.BorderRight = BorderStyle.Dotted
        CellStyle_Content.VerticalAlignment = VerticalAlignment.CENTER

        ''创建单元格格式
        CellStyle_Title = oWork.CreateCellStyle
        ifontTitle = oWork.CreateFont
        CellStyle_Title.Alignment = HorizontalAlignment.CENTER
        CellStyle_Title.VerticalAlignment = VerticalAlignment.CENTER
        CellStyle_Title.WrapText = True

        CellStyle_Title.BorderBottom = BorderStyle.Medium
        CellStyle_Title.BorderLeft = BorderStyle.Medium
        CellStyle_Title.BorderTop = BorderStyle.Medium
        CellStyle_Title.BorderRight = BorderStyle.Medium

        ifontTitle.Boldweight = 32767
        ifontTitle.FontHeight = 200
        ifontTitle.FontName = "Arial"
        CellStyle_Title.SetFont(ifontTitle)

        ''创建单元格格式
        CellStyle_Medium = oWork.CreateCellStyle
        iFont = oWork.CreateFont
        CellStyle_Medium.Alignment = HorizontalAlignment.CENTER
        CellStyle_Medium.VerticalAlignment = VerticalAlignment.CENTER
        CellStyle_Medium.WrapText = True

        iFont.Boldweight = 32767
        iFont.FontHeight = 200
        iFont.FontName = "Arial"
        CellStyle_Medium.SetFont(iFont)

        CellStyleMoney = oWork.CreateCellStyle
        CellStyleMoney.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        CellStylePercent = oWork.CreateCellStyle
        CellStylePercent.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' Left gives the year text and Right gives the month text, and Val turns them into
        ' numbers, so a month part of '05' becomes 5. Left and Right do not fail on short input;
        ' they return the whole string. A month part that is not 01 to 12 leaves every month test
        ' below false.
        strYear = Left(strAttSQL, 4)
        strMonth = Right(strAttSQL, 2)
        strPMonth_End = Val(strYear) - 1
        Dim stringBeginDate As String = strYear & "-01-01 00:00:00.000"
        Dim stringEndDate As String = ""
        ' The last day of the month comes from three groups: 31 for months 1, 3, 5, 7, 8, 10 and
        ' 12, and 30 for months 4, 6, 9 and 11. Every other value falls into the February branch,
        ' including a month outside 1 to 12. The time part 23:59:59.999 makes the bound cover the
        ' whole last day.
        If Val(strMonth) = 1 Or Val(strMonth) = 3 Or Val(strMonth) = 5 Or Val(strMonth) = 7 Or Val(strMonth) = 8 Or Val(strMonth) = 10 Or Val(strMonth) = 12 Then
            stringEndDate = strYear & "-" & strMonth & "-" & "31 23:59:59.999"
        ElseIf Val(strMonth) = 4 Or Val(strMonth) = 6 Or Val(strMonth) = 9 Or Val(strMonth) = 11 Then
            stringEndDate = strYear & "-" & strMonth & "-" & "30 23:59:59.999"
        Else
            ' A year whose numeric value divides evenly by 4 gets day 29; any other year gets 28.
            If Val(strYear) Mod 4 = 0 Then
                stringEndDate = strYear & "-" & strMonth & "-" & "29 23:59:59.999"
            Else
                stringEndDate = strYear & "-" & strMonth & "-" & "28 23:59:59.999"
            End If
        End If
        Dim strCond As String = " and finvoucher.voucherdate>='" & stringBeginDate & "' " & _
                         " and finvoucher.voucherdate<='" & CDate(stringEndDate) & "' "
        Dim strSqlMain As String
        ' Each column is a SUM of a signed amount over the matching fee lines. When the item's
        ' FinItemCDType is 0, a line adds debit minus credit; otherwise it adds credit minus
        ' debit. For example, debit 100 and credit 30 adds 70 under type 0 and -70 under any other
        ' type. Codes are matched with LIKE '%…%', which tests whether the code contains the
        ' pattern. So a code containing two patterns counts in both columns, and a5 merges two
        ' patterns.
        strSqlMain = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1," & _
                     "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2," & _
                     "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" & _
                     " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a9,"
        ' The b columns follow the same pattern. b2 and b9 each merge two code patterns, and b6 is
        ' the constant 0. The FROM clause joins the three tables through WHERE conditions and ends
        ' with the session filter, so further conditions can be appended starting with ' and'.
        strSqlMain = strSqlMain & _
                     " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ," & _
                     "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ," & _
                     "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') " & _
                     " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when" & _
                     "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " & _
                     " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ," & _
                     " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " & _
                     "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '007' )  "
        ' The year and month filter is appended after the base WHERE clause. The select has
        ' aggregates and no GROUP BY, so the result always has exactly one row, which makes
        ' Rows(0) below valid. When no voucher matches, each SUM in that row is NULL.
        recDataTable = G_objService.DB_ExecSelectSQLTable(strSqlMain & " and year(finvoucher.voucherdate)='" & Val(strYear) & "' and month(finvoucher.voucherdate)='" & Val(strMonth) & "' ", False)
        ' Each month has its own block five rows apart on the template: row = 2 + 5 × (month − 1).
        ' For example, May gives row 22, which is row 23 in Excel. If the month is not 1–12, oRow
        ' stays on the row 0 taken above. GetRow returns Nothing for a row the template does not
        ' define.
        If Val(strMonth) = 1 Then
            oRow = oSheet.GetRow(2)
        ElseIf Val(strMonth) = 2 Then
            oRow = oSheet.GetRow(7)
        ElseIf Val(strMonth) = 3 Then
            oRow = oSheet.GetRow(12)
        ElseIf Val(strMonth) = 4 Then
            oRow = oSheet.GetRow(17)
        ElseIf Val(strMonth) = 5 Then
            oRow = oSheet.GetRow(22)
        ElseIf Val(strMonth) = 6 Then
            oRow = oSheet.GetRow(27)
        ElseIf Val(strMonth) = 7 Then
            oRow = oSheet.GetRow(32)
        ElseIf Val(strMonth) = 8 Then
            oRow = oSheet.GetRow(37)
        ElseIf Val(strMonth) = 9 Then
            oRow = oSheet.GetRow(42)
        ElseIf Val(strMonth) = 10 Then
            oRow = oSheet.GetRow(47)
        ElseIf Val(strMonth) = 11 Then
            oRow = oSheet.GetRow(52)
        ElseIf Val(strMonth) = 12 Then
            oRow = oSheet.GetRow(57)
        End If
       
        ' Each value passes through ToString and then Val. A NULL sum arrives as DBNull, whose
        ' ToString is an empty string, and Val of an empty string is 0. So a month with no
        ' matching lines writes zeros instead of failing. Cells 3 to 11 are columns D to L and
        ' receive a1 to a9 in order.
        oRow.CreateCell(3).SetCellValue(Val(recDataTable.Rows(0).Item("a1").ToString))
        oRow.CreateCell(4).SetCellValue(Val(recDataTable.Rows(0).Item("a2").ToString))
        oRow.CreateCell(5).SetCellValue(Val(recDataTable.Rows(0).Item("a3").ToString))
        oRow.CreateCell(6).SetCellValue(Val(recDataTable.Rows(0).Item("a4").ToString))
        oRow.CreateCell(7).SetCellValue(Val(recDataTable.Rows(0).Item("a5").ToString))
        oRow.CreateCell(8).SetCellValue(Val(recDataTable.Rows(0).Item("a6").ToString))
        oRow.CreateCell(9).SetCellValue(Val(recDataTable.Rows(0).Item("a7").ToString))
        oRow.CreateCell(10).SetCellValue(Val(recDataTable.Rows(0).Item("a8").ToString))
        oRow.CreateCell(11).SetCellValue(Val(recDataTable.Rows(0).Item("a9").ToString))
        ' Column M gets a SUM formula over D:L of the same row, not a computed value. RowNum is
        ' zero-based, so adding 1 gives the Excel row number; January's row 2 produces sum(D3:L3).
        oRow.CreateCell(12).SetCellFormula("sum(D" & (oRow.RowNum + 1) & ":L" & (oRow.RowNum + 1) & ")")
        ' Cells 13 to 24 are columns N to Y and receive b1 to b12 in order. Because b6 is the
        ' constant 0, column S always receives 0.
        oRow.CreateCell(13).SetCellValue(Val(recDataTable.Rows(0).Item("b1").ToString))
        oRow.CreateCell(14).SetCellValue(Val(recDataTable.Rows(0).Item("b2").ToString))
        oRow.CreateCell(15).SetCellValue(Val(recDataTable.Rows(0).Item("b3").ToString))
        oRow.CreateCell(16).SetCellValue(Val(recDataTable.Rows(0).Item("b4").ToString))
        oRow.CreateCell(17).SetCellValue(Val(recDataTable.Rows(0).Item("b5").ToString))
        oRow.CreateCell(18).SetCellValue(Val(recDataTable.Rows(0).Item("b6").ToString))
        oRow.CreateCell(19).SetCellValue(Val(recDataTable.Rows(0).Item("b7").ToString))
        oRow.CreateCell(20).SetCellValue(Val(recDataTable.Rows(0).Item("b8").ToString))
        oRow.CreateCell(21).SetCellValue(Val(recDataTable.Rows(0).Item("b9").ToString))
        oRow.CreateCell(22).SetCellValue(Val(recDataTable.Rows(0).Item("b10").ToString))
        oRow.CreateCell(23).SetCellValue(Val(recDataTable.Rows(0).Item("b11").ToString))
        oRow.CreateCell(24).SetCellValue(Val(recDataTable.Rows(0).Item("b12").ToString))
        ' Column Z totals N:Y in the same way; December's row 57 gives sum(N58:Y58). M and Z are
        ' separate subtotals. A new value column must sit inside the matching range, or the range
        ' string here must be widened.
        oRow.CreateCell(25).SetCellFormula("sum(N" & (oRow.RowNum + 1) & ":Y" & (oRow.RowNum + 1) & ")")

    End Sub
  
    ''' <summary>
    ''' Follows the same steps as ImPortExcel8, but for sheet index 9 and for fee lines whose
    ''' session number is '002' or '066'. The query columns, row positions and cell layout are
    ''' identical, so a layout change in one routine has to be copied to the other.
    ''' </summary>
    Private Sub ImPortExcel9(strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim iFont As IFont
        Dim CellStyle_Content As ICellStyle
        Dim CellStyle_Medium As ICellStyle
        Dim ifontTitle As IFont
        Dim CellStyle_Title As ICellStyle
        Dim CellStyleMoney As ICellStyle
        Dim CellStylePercent As ICellStyle
        Dim oSheet As ISheet
        Dim oRow As IRow
        Dim iFontMedium As IFont
        Dim recDataTable As DataTable
        Dim intMonth_End As Integer
        Dim strPMonth_End As String
        Dim strYear As String
        Dim strMonth As String
        ' Index 9 is the tenth sheet. As with sheet 8, it must already exist in the workbook.
        oSheet = oWork.GetSheetAt(9)

        '创建行0
        oRow = If(oSheet.GetRow(0), oSheet.CreateRow(0))

        ''创建单元格格式
        CellStyle_Content = oWork.CreateCellStyle
        iFontMedium = oWork.CreateFont
        CellStyle_Content.BorderTop = BorderStyle.Dotted
        CellStyle_Content.BorderBottom = BorderStyle.Dotted
        CellStyle_Content.BorderLeft = BorderStyle.Dotted
        CellStyle_Content.BorderRight = BorderStyle.Dotted
        CellStyle_Content.VerticalAlignment = VerticalAlignment.CENTER

        ''创建单元格格式
        CellStyle_Title = oWork.CreateCellStyle
        ifontTitle = oWork.CreateFont
        CellStyle_Title.Alignment = HorizontalAlignment.CENTER
        CellStyle_Title.VerticalAlignment = VerticalAlignment.CENTER
        CellStyle_Title.WrapText = True

        CellStyle_Title.BorderBottom = BorderStyle.Medium
        CellStyle_Title.BorderLeft = BorderStyle.Medium
        CellStyle_Title.BorderTop = BorderStyle.Medium
        CellStyle_Title.BorderRight = BorderStyle.Medium

        ifontTitle.Boldweight = 32767
        ifontTitle.FontHeight = 200
        ifontTitle.FontName = "Arial"
        CellStyle_Title.SetFont(ifontTitle)

        ''创建单元格格式
        CellStyle_Medium = oWork.CreateCellStyle
        iFont = oWork.CreateFont
        CellStyle_Medium.Alignment = HorizontalAlignment.CENTER
        CellStyle_Medium.VerticalAlignment = VerticalAlignment.CENTER
        CellStyle_Medium.WrapText = True

        iFont.Boldweight = 32767
        iFont.FontHeight = 200
        iFont.FontName = "Arial"
        CellStyle_Medium.SetFont(iFont)

        CellStyleMoney = oWork.CreateCellStyle
        CellStyleMoney.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        CellStylePercent = oWork.CreateCellStyle
        CellStylePercent.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        ' Reads the year and month with the same Left and Right rule as the sheet 8 routine, so
        ' strAttSQL must have the same shape for both.
        strYear = Left(strAttSQL, 4)
        strMonth = Right(strAttSQL, 2)
        strPMonth_End = Val(strYear) - 1
        Dim stringBeginDate As String = strYear & "-01-01 00:00:00.000"
        Dim stringEndDate As String = ""
        ' Uses the same three-way last-day choice as for sheet 8; any month outside the 31-day and
        ' 30-day lists takes the February branch.
        If Val(strMonth) = 1 Or Val(strMonth) = 3 Or Val(strMonth) = 5 Or Val(strMonth) = 7 Or Val(strMonth) = 8 Or Val(strMonth) = 10 Or Val(strMonth) = 12 Then
            stringEndDate = strYear & "-" & strMonth & "-" & "31 23:59:59.999"
        ElseIf Val(strMonth) = 4 Or Val(strMonth) = 6 Or Val(strMonth) = 9 Or Val(strMonth) = 11 Then
            stringEndDate = strYear & "-" & strMonth & "-" & "30 23:59:59.999"
        Else
            If Val(strYear) Mod 4 = 0 Then
                stringEndDate = strYear & "-" & strMonth & "-" & "29 23:59:59.999"
            Else
                stringEndDate = strYear & "-" & strMonth & "-" & "28 23:59:59.999"
            End If
        End If
        Dim strCond As String = " and finvoucher.voucherdate>='" & stringBeginDate & "' " & _
                         " and finvoucher.voucherdate<='" & CDate(stringEndDate) & "' "
        Dim strSqlMain As String
        ' The aggregate list matches the sheet 8 query character for character. Only the session
        ' condition at the end of the FROM clause differs.
        strSqlMain = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1," & _
                     "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2," & _
                     "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" & _
                     " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     " else VouCreditFee-VouDebitFee end)else 0 end)a9,"
        ' The two session numbers are wrapped in parentheses so the OR stays inside the preceding
        ' AND join conditions. Without them, every line with session '066' would match regardless
        ' of the joins.
        strSqlMain = strSqlMain & _
                     " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ," & _
                     "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ," & _
                     "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') " & _
                     " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" & _
                     "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when" & _
                     "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " & _
                     " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ," & _
                     " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " & _
                     "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '002' or finvoucherfee.vousessionNo = '066')  "
        ' Runs the same single-row aggregate as for sheet 8, restricted to the requested year and
        ' month through year() and month() on the voucher date. A month with no vouchers still
        ' yields one row of NULL sums.
        recDataTable = G_objService.DB_ExecSelectSQLTable(strSqlMain & " and year(finvoucher.voucherdate)='" & Val(strYear) & "' and month(finvoucher.voucherdate)='" & Val(strMonth) & "' ", False)
        ' Uses the same month-to-row table as sheet 8. Both templates must keep identical row
        ' positions so these writes land in the right monthly block.
        If Val(strMonth) = 1 Then
            oRow = oSheet.GetRow(2)
        ElseIf Val(strMonth) = 2 Then
            oRow = oSheet.GetRow(7)
        ElseIf Val(strMonth) = 3 Then
            oRow = oSheet.GetRow(12)
        ElseIf Val(strMonth) = 4 Then
            oRow = oSheet.GetRow(17)
        ElseIf Val(strMonth) = 5 Then
            oRow = oSheet.GetRow(22)
        ElseIf Val(strMonth) = 6 Then
            oRow = oSheet.GetRow(27)
        ElseIf Val(strMonth) = 7 Then
            oRow = oSheet.GetRow(32)
        ElseIf Val(strMonth) = 8 Then
            oRow = oSheet.GetRow(37)
        ElseIf Val(strMonth) = 9 Then
            oRow = oSheet.GetRow(42)
        ElseIf Val(strMonth) = 10 Then
            oRow = oSheet.GetRow(47)
        ElseIf Val(strMonth) = 11 Then
            oRow = oSheet.GetRow(52)
        ElseIf Val(strMonth) = 12 Then
            oRow = oSheet.GetRow(57)
        End If

        ' Writes a1 to a9 into columns D to L. As on sheet 8, NULL sums become 0 through Val.
        oRow.CreateCell(3).SetCellValue(Val(recDataTable.Rows(0).Item("a1").ToString))
        oRow.CreateCell(4).SetCellValue(Val(recDataTable.Rows(0).Item("a2").ToString))
        oRow.CreateCell(5).SetCellValue(Val(recDataTable.Rows(0).Item("a3").ToString))
        oRow.CreateCell(6).SetCellValue(Val(recDataTable.Rows(0).Item("a4").ToString))
        oRow.CreateCell(7).SetCellValue(Val(recDataTable.Rows(0).Item("a5").ToString))
        oRow.CreateCell(8).SetCellValue(Val(recDataTable.Rows(0).Item("a6").ToString))
        oRow.CreateCell(9).SetCellValue(Val(recDataTable.Rows(0).Item("a7").ToString))
        oRow.CreateCell(10).SetCellValue(Val(recDataTable.Rows(0).Item("a8").ToString))
        oRow.CreateCell(11).SetCellValue(Val(recDataTable.Rows(0).Item("a9").ToString))
        ' Column M gets a row-relative SUM formula built from RowNum plus 1; March's row 12 gives
        ' sum(D13:L13).
        oRow.CreateCell(12).SetCellFormula("sum(D" & (oRow.RowNum + 1) & ":L" & (oRow.RowNum + 1) & ")")
        ' Writes b1 to b12 into columns N to Y, with b6 again always 0 in column S.
        oRow.CreateCell(13).SetCellValue(Val(recDataTable.Rows(0).Item("b1").ToString))
        oRow.CreateCell(14).SetCellValue(Val(recDataTable.Rows(0).Item("b2").ToString))
        oRow.CreateCell(15).SetCellValue(Val(recDataTable.Rows(0).Item("b3").ToString))
        oRow.CreateCell(16).SetCellValue(Val(recDataTable.Rows(0).Item("b4").ToString))
        oRow.CreateCell(17).SetCellValue(Val(recDataTable.Rows(0).Item("b5").ToString))
        oRow.CreateCell(18).SetCellValue(Val(recDataTable.Rows(0).Item("b6").ToString))
        oRow.CreateCell(19).SetCellValue(Val(recDataTable.Rows(0).Item("b7").ToString))
        oRow.CreateCell(20).SetCellValue(Val(recDataTable.Rows(0).Item("b8").ToString))
        oRow.CreateCell(21).SetCellValue(Val(recDataTable.Rows(0).Item("b9").ToString))
        oRow.CreateCell(22).SetCellValue(Val(recDataTable.Rows(0).Item("b10").ToString))
        oRow.CreateCell(23).SetCellValue(Val(recDataTable.Rows(0).Item("b11").ToString))
        oRow.CreateCell(24).SetCellValue(Val(recDataTable.Rows(0).Item("b12").ToString))
        ' Column Z totals N:Y for the same row; March gives sum(N13:Y13).
        oRow.CreateCell(25).SetCellFormula("sum(N" & (oRow.RowNum + 1) & ":Y" & (oRow.RowNum + 1) & ")")

    End Sub

  
  
End Class
