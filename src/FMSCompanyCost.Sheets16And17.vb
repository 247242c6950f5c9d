' Fills two template worksheets of an NPOI HSSF (.xls) workbook with one month of voucher fee
' totals read from the database. ImPortExcel16 and ImPortExcel17 follow the same steps. Each
' splits a yyyyMM key into year and month, runs one aggregate SELECT through G_objService that
' sums signed fee amounts into 21 named columns (a1–a9, b1–b12), picks the sheet row reserved for
' that month, and writes the totals plus two row-sum formulas. They differ only in the sheet index
' (16 or 17) and the vousessionNo value they filter on. Both write into the caller's workbook
' object, so the template must already hold those sheets and month rows, and saving is left to the
' caller.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports AWSysBase.SysServer
Imports AWSysBase.CallMain
Imports System.Data.OleDb
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Extractor
Imports AWWebSvrCtl

Partial Public Class FMSCompanyCost
    Inherits SysPageBase

#Region "生成收支对比按职能划分三级分类项辅助表"

    ''' <summary>
    ''' Writes one month of totals for voucher session '064' into the sheet at zero-based index 16;
    ''' strAttSQL is read as yyyyMM, so "201604" gives year "2016" and month "04".
    ''' </summary>
    Private Sub ImPortExcel16(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim YearmonthStrB As String
        Dim YearmonthStr As String
        Dim Yearmonth1 As String
        Dim YearmonthDayStr As String
        Dim YearmonthDayStrB As String
        Dim MyDT As DataTable

        Dim oRowInsert As NPOI.SS.UserModel.IRow

        ' GetSheetAt is zero-based, so index 16 is the workbook's seventeenth sheet; it must exist
        ' or NPOI throws before anything is written.
        Dim oSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(16)

        ' Starts the row variable at row 0, creating that row when absent; this is the row written
        ' to when the month falls outside 1–12 and none of the branches below replaces it.
        oRowInsert = If(oSheet.GetRow(0), oSheet.CreateRow(0))

        ' Each call adds five new cell styles and three fonts to the workbook; styles and fonts
        ' belong to the workbook, not to the sheet.
        Dim tsStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim tsFont As NPOI.SS.UserModel.IFont = oWork.CreateFont

        tsStyle.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        tsStyle.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        tsStyle.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        tsStyle.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        tsStyle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center

        Dim tsstyle2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim tsfont2 As NPOI.SS.UserModel.IFont = oWork.CreateFont
        tsstyle2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        tsstyle2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        tsstyle2.WrapText = True
        tsstyle2.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        tsstyle2.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        tsstyle2.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        tsstyle2.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        ' Short.MaxValue is passed as the bold weight; FontHeight is counted in twentieths of a
        ' point, so 200 is 10 pt.
        tsfont2.Boldweight = Short.MaxValue
        tsfont2.FontHeight = 200
        tsfont2.FontName = "Arial"
        tsstyle2.SetFont(tsfont2)

        '标题的样式
        Dim tsStyle1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim tsFont1 As NPOI.SS.UserModel.IFont = oWork.CreateFont

        tsStyle1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center 'Me.HorizontalAlignment.CENTER
        tsStyle1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center  'Me.VerticalAlign.Middle
        tsStyle1.WrapText = True

        tsFont1.Boldweight = Short.MaxValue
        tsFont1.FontHeight = 200
        tsFont1.FontName = "Arial"
        tsStyle1.SetFont(tsFont1)

        Dim HSSCellStyleMoney As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        ' GetBuiltinFormat maps the pattern to Excel's built-in format index, so two decimals are
        ' shown without registering a custom format.
        HSSCellStyleMoney.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        Dim HSSCellStylePercent As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        HSSCellStylePercent.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")

        ' The year is the first four characters and the month the last two: "201604" gives "2016"
        ' and "04"; a key of another length splits differently, e.g. "20164" gives month "64".
        YearmonthStrB = Left(strAttSQL, 4)

        Yearmonth1 = Right(strAttSQL, 2) '当前的月份


        ' Val("2016") - 1 is 2015, stored back into the string as "2015".
        YearmonthStr = Val(YearmonthStrB) - 1


        ' Start of the year-to-date range, e.g. "2016-01-01 00:00:00.000".
        YearmonthDayStr = YearmonthStrB + "-01-01 00:00:00.000"


        YearmonthDayStrB = ""

        ' The last day is chosen from the month number: 31 for 1, 3, 5, 7, 8, 10 and 12, and 30
        ' for 4, 6, 9 and 11. Any other value, normally February, falls to the leap test below.
        If Val(Yearmonth1) = 1 Or Val(Yearmonth1) = 3 Or
            Val(Yearmonth1) = 5 Or Val(Yearmonth1) = 7 Or
            Val(Yearmonth1) = 8 Or Val(Yearmonth1) = 10 Or
            Val(Yearmonth1) = 12 Then

            ' The month keeps its two-digit text from the key, e.g. "201607" gives "2016-07-31
            ' 23:59:59.999".
            YearmonthDayStrB = YearmonthStrB + "-" + Yearmonth1 + "-31 23:59:59.999"

        ElseIf Val(Yearmonth1) = 4 Or Val(Yearmonth1) = 6 Or
            Val(Yearmonth1) = 9 Or Val(Yearmonth1) = 11 Then

            YearmonthDayStrB = YearmonthStrB + "-" + Yearmonth1 + "-30 23:59:59.999"

        Else
            ' A year divisible by 4 gets day 29: "201602" gives 2016 Mod 4 = 0 and "2016-02-29
            ' 23:59:59.999", while "201502" gives 2015 Mod 4 = 3 and day 28.
            If Val(YearmonthStrB) Mod 4 = 0 Then

                YearmonthDayStrB = YearmonthStrB + "-" + Yearmonth1 + "-29 23:59:59.999"

            Else
                ' A month outside 1–12 also lands here, e.g. "201600" yields "2016-00-28
                ' 23:59:59.999", which the CDate call below cannot convert, so the method throws
                ' before any query runs.
                YearmonthDayStrB = YearmonthStrB + "-" + Yearmonth1 + "-28 23:59:59.999"

            End If
        End If

        '通用查询语句
        Dim StrQuery As String = " and finvoucher.voucherdate>='" & YearmonthDayStr & "'  " & _
            "and finvoucher.voucherdate<='" & CDate(YearmonthDayStrB) & "' "

        ' Every output column is a SUM over all joined rows, with no GROUP BY, so the query always
        ' returns exactly one row for the month.
        Dim strSel As String

        ' Each amount is signed by MTFinItem.FinItemCDType: 0 adds debit minus credit, any other
        ' value adds credit minus debit, and rows not matching the column's code add 0. A row with
        ' debit 100 and credit 30 adds 70 when the type is 0 and -70 otherwise.
        strSel = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1,"
        strSel += "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2,"
        strSel += "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        ' LIKE '%code%' matches the code anywhere in FinFeeTypeNo, so '%550202%' takes every fee
        ' number containing those six digits, whatever precedes or follows them.
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        ' a5 joins two patterns with OR inside one CASE, so a row matching both is still counted
        ' once; b2 and b9 below work the same way.
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0"
        strSel += " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a9,"
        strSel += " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ,"
        strSel += "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ,"
        strSel += "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') "
        strSel += " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        ' b6 is the constant 0, so column S always receives 0.
        strSel += "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when"
        strSel += "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') "
        strSel += " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ,"
        strSel += " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 "
        ' The comma join links each fee to its voucher by VoucherID and to MTFinItem by fee type
        ' number. Only fees whose vousessionNo is '064' are counted; the year and month conditions
        ' are appended when the query is run.
        strSel += "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '064')  "

        ' Year and month are compared as the numbers Val produces, so "04" is sent as 4 and "2016"
        ' as 2016.
        MyDT = G_objService.DB_ExecSelectSQLTable(strSel & " and year(finvoucher.voucherdate)='" & Val(YearmonthStrB) & "' and month(finvoucher.voucherdate)='" & Val(Yearmonth1) & "' ", False)
        '保税区各种系数
        If Val(Yearmonth1) = 1 Then
            ' Month m uses zero-based row 2 + 5*(m-1): January 2, April 17, December 57. GetRow
            ' returns Nothing when the template lacks that row, and reading RowNum below then
            ' fails.
            oRowInsert = oSheet.GetRow(2)
        ElseIf Val(Yearmonth1) = 2 Then
            oRowInsert = oSheet.GetRow(7)
        ElseIf Val(Yearmonth1) = 3 Then
            oRowInsert = oSheet.GetRow(12)
        ElseIf Val(Yearmonth1) = 4 Then
            oRowInsert = oSheet.GetRow(17)
        ElseIf Val(Yearmonth1) = 5 Then
            oRowInsert = oSheet.GetRow(22)
        ElseIf Val(Yearmonth1) = 6 Then
            oRowInsert = oSheet.GetRow(27)
        ElseIf Val(Yearmonth1) = 7 Then
            oRowInsert = oSheet.GetRow(32)
        ElseIf Val(Yearmonth1) = 8 Then
            oRowInsert = oSheet.GetRow(37)
        ElseIf Val(Yearmonth1) = 9 Then
            oRowInsert = oSheet.GetRow(42)
        ElseIf Val(Yearmonth1) = 10 Then
            oRowInsert = oSheet.GetRow(47)
        ElseIf Val(Yearmonth1) = 11 Then
            oRowInsert = oSheet.GetRow(52)
        ElseIf Val(Yearmonth1) = 12 Then
            oRowInsert = oSheet.GetRow(57)
        End If
        ' NPOI rows are zero-based but A1 references are one-based, so row index 17 gives 18 and
        ' the formulas become "sum(D18:L18)" and "sum(N18:Y18)".
        Dim excelRowNo As Integer = oRowInsert.RowNum + 1
        ' Columns 3–11 (D–L) get a1–a9. In a month with no matching fees SUM returns NULL;
        ' DBNull's ToString is "" and Val("") is 0, so zeros are written instead of an error.
        oRowInsert.CreateCell(3).SetCellValue(Val(MyDT.Rows(0).Item("a1").ToString))
        oRowInsert.CreateCell(4).SetCellValue(Val(MyDT.Rows(0).Item("a2").ToString))
        oRowInsert.CreateCell(5).SetCellValue(Val(MyDT.Rows(0).Item("a3").ToString))
        oRowInsert.CreateCell(6).SetCellValue(Val(MyDT.Rows(0).Item("a4").ToString))
        oRowInsert.CreateCell(7).SetCellValue(Val(MyDT.Rows(0).Item("a5").ToString))
        oRowInsert.CreateCell(8).SetCellValue(Val(MyDT.Rows(0).Item("a6").ToString))
        oRowInsert.CreateCell(9).SetCellValue(Val(MyDT.Rows(0).Item("a7").ToString))
        oRowInsert.CreateCell(10).SetCellValue(Val(MyDT.Rows(0).Item("a8").ToString))
        oRowInsert.CreateCell(11).SetCellValue(Val(MyDT.Rows(0).Item("a9").ToString))
        ' Column M gets only the formula text summing D through L of the same row; no value is
        ' computed here.
        oRowInsert.CreateCell(12).SetCellFormula("sum(D" & excelRowNo & ":L" & excelRowNo & ")")

        ' Columns 13–24 (N–Y) get b1–b12 in order, so b12 lands in Y.
        oRowInsert.CreateCell(13).SetCellValue(Val(MyDT.Rows(0).Item("b1").ToString))
        oRowInsert.CreateCell(14).SetCellValue(Val(MyDT.Rows(0).Item("b2").ToString))
        oRowInsert.CreateCell(15).SetCellValue(Val(MyDT.Rows(0).Item("b3").ToString))
        oRowInsert.CreateCell(16).SetCellValue(Val(MyDT.Rows(0).Item("b4").ToString))
        oRowInsert.CreateCell(17).SetCellValue(Val(MyDT.Rows(0).Item("b5").ToString))
        oRowInsert.CreateCell(18).SetCellValue(Val(MyDT.Rows(0).Item("b6").ToString))
        oRowInsert.CreateCell(19).SetCellValue(Val(MyDT.Rows(0).Item("b7").ToString))
        oRowInsert.CreateCell(20).SetCellValue(Val(MyDT.Rows(0).Item("b8").ToString))
        oRowInsert.CreateCell(21).SetCellValue(Val(MyDT.Rows(0).Item("b9").ToString))
        oRowInsert.CreateCell(22).SetCellValue(Val(MyDT.Rows(0).Item("b10").ToString))
        oRowInsert.CreateCell(23).SetCellValue(Val(MyDT.Rows(0).Item("b11").ToString))
        oRowInsert.CreateCell(24).SetCellValue(Val(MyDT.Rows(0).Item("b12").ToString))
        ' Column Z sums N through Y; adding or moving a b column needs this range and the column
        ' indexes changed together.
        oRowInsert.CreateCell(25).SetCellFormula("sum(N" & excelRowNo & ":Y" & excelRowNo & ")")
    End Sub

    ''' <summary>
    ''' Writes one month of totals for voucher session '025' into the sheet at zero-based index 17,
    ''' using the same key format and steps as ImPortExcel16.
    ''' </summary>
    Private Sub ImPortExcel17(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim YearmonthStrB As String
        Dim YearmonthStr As String
        Dim Yearmonth1 As String
        Dim YearmonthDayStr As String
        Dim YearmonthDayStrB As String
        Dim MyDT As DataTable

        Dim oRowInsert As NPOI.SS.UserModel.IRow

        ' Index 17 is the eighteenth sheet; it must exist in the template.
        Dim oSheet As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(17)

        ' As in ImPortExcel16, row 0 is the row written to when the month is outside 1–12.
        oRowInsert = If(oSheet.GetRow(0), oSheet.CreateRow(0))

        ' Another five styles and three fonts are added to the same workbook on every call.
        Dim tsStyle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim tsFont As NPOI.SS.UserModel.IFont = oWork.CreateFont

        tsStyle.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        tsStyle.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        tsStyle.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        tsStyle.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        tsStyle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center

        Dim tsstyle2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim tsfont2 As NPOI.SS.UserModel.IFont = oWork.CreateFont
        tsstyle2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        tsstyle2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        tsstyle2.WrapText = True
        tsstyle2.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        tsstyle2.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        tsstyle2.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        tsstyle2.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        tsfont2.Boldweight = Short.MaxValue
        tsfont2.FontHeight = 200
        tsfont2.FontName = "Arial"
        tsstyle2.SetFont(tsfont2)

        '标题的样式
        Dim tsStyle1 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim tsFont1 As NPOI.SS.UserModel.IFont = oWork.CreateFont

        tsStyle1.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center 'Me.HorizontalAlignment.CENTER
        tsStyle1.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center  'Me.VerticalAlign.Middle
        tsStyle1.WrapText = True

        tsFont1.Boldweight = Short.MaxValue
        tsFont1.FontHeight = 200
        tsFont1.FontName = "Arial"
        tsStyle1.SetFont(tsFont1)

        Dim HSSCellStyleMoney As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        HSSCellStyleMoney.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        Dim HSSCellStylePercent As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        HSSCellStylePercent.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")

        ' Same yyyyMM split: "201611" gives "2016" and "11".
        YearmonthStrB = Left(strAttSQL, 4)

        Yearmonth1 = Right(strAttSQL, 2) '当前的月份


        ' Val("2016") - 1 gives the string "2015".
        YearmonthStr = Val(YearmonthStrB) - 1


        YearmonthDayStr = YearmonthStrB + "-01-01 00:00:00.000"


        YearmonthDayStrB = ""

        ' Same month-end rule: 31, 30, or the February leap test below.
        If Val(Yearmonth1) = 1 Or Val(Yearmonth1) = 3 Or
            Val(Yearmonth1) = 5 Or Val(Yearmonth1) = 7 Or
            Val(Yearmonth1) = 8 Or Val(Yearmonth1) = 10 Or
            Val(Yearmonth1) = 12 Then

            YearmonthDayStrB = YearmonthStrB + "-" + Yearmonth1 + "-31 23:59:59.999"

        ElseIf Val(Yearmonth1) = 4 Or Val(Yearmonth1) = 6 Or
            Val(Yearmonth1) = 9 Or Val(Yearmonth1) = 11 Then

            YearmonthDayStrB = YearmonthStrB + "-" + Yearmonth1 + "-30 23:59:59.999"

        Else
            ' "201202" gives 2012 Mod 4 = 0 and day 29; "201302" gives day 28.
            If Val(YearmonthStrB) Mod 4 = 0 Then

                YearmonthDayStrB = YearmonthStrB + "-" + Yearmonth1 + "-29 23:59:59.999"

            Else
                ' As in ImPortExcel16, a month such as "00" reaches here and the CDate call below
                ' then throws.
                YearmonthDayStrB = YearmonthStrB + "-" + Yearmonth1 + "-28 23:59:59.999"

            End If
        End If

        '通用查询语句
        Dim StrQuery As String = " and finvoucher.voucherdate>='" & YearmonthDayStr & "'  " & _
            "and finvoucher.voucherdate<='" & CDate(YearmonthDayStrB) & "' "

        ' The column list matches ImPortExcel16's query apart from the session filter, so the two
        ' sheets share the same column layout and a change to one column set belongs in both.
        Dim strSel As String

        ' Same signing rule: FinItemCDType 0 adds debit minus credit, other types add credit minus
        ' debit.
        strSel = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1,"
        strSel += "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2,"
        strSel += "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0"
        strSel += " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += " else VouCreditFee-VouDebitFee end)else 0 end)a9,"
        strSel += " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ,"
        strSel += "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ,"
        strSel += "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') "
        strSel += " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSel += "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when"
        strSel += "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') "
        strSel += " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ,"
        strSel += " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 "
        ' Only fees of session '025' are counted here.
        strSel += "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '025'  )  "

        ' With no matching fees each SUM is NULL and the Val calls below write 0.
        MyDT = G_objService.DB_ExecSelectSQLTable(strSel & " and year(finvoucher.voucherdate)='" & Val(YearmonthStrB) & "' and month(finvoucher.voucherdate)='" & Val(Yearmonth1) & "' ", False)
        '房租
        '保税区各种系数
        If Val(Yearmonth1) = 1 Then
            ' Same row mapping 2 + 5*(m-1), so sheets 16 and 17 keep their months on the same
            ' rows.
            oRowInsert = oSheet.GetRow(2)
        ElseIf Val(Yearmonth1) = 2 Then
            oRowInsert = oSheet.GetRow(7)
        ElseIf Val(Yearmonth1) = 3 Then
            oRowInsert = oSheet.GetRow(12)
        ElseIf Val(Yearmonth1) = 4 Then
            oRowInsert = oSheet.GetRow(17)
        ElseIf Val(Yearmonth1) = 5 Then
            oRowInsert = oSheet.GetRow(22)
        ElseIf Val(Yearmonth1) = 6 Then
            oRowInsert = oSheet.GetRow(27)
        ElseIf Val(Yearmonth1) = 7 Then
            oRowInsert = oSheet.GetRow(32)
        ElseIf Val(Yearmonth1) = 8 Then
            oRowInsert = oSheet.GetRow(37)
        ElseIf Val(Yearmonth1) = 9 Then
            oRowInsert = oSheet.GetRow(42)
        ElseIf Val(Yearmonth1) = 10 Then
            oRowInsert = oSheet.GetRow(47)
        ElseIf Val(Yearmonth1) = 11 Then
            oRowInsert = oSheet.GetRow(52)
        ElseIf Val(Yearmonth1) = 12 Then
            oRowInsert = oSheet.GetRow(57)
        End If
        ' Zero-based row 57 (December) becomes Excel row 58 in the formulas.
        Dim excelRowNo As Integer = oRowInsert.RowNum + 1
        ' a1–a9 go to D–L.
        oRowInsert.CreateCell(3).SetCellValue(Val(MyDT.Rows(0).Item("a1").ToString))
        oRowInsert.CreateCell(4).SetCellValue(Val(MyDT.Rows(0).Item("a2").ToString))
        oRowInsert.CreateCell(5).SetCellValue(Val(MyDT.Rows(0).Item("a3").ToString))
        oRowInsert.CreateCell(6).SetCellValue(Val(MyDT.Rows(0).Item("a4").ToString))
        oRowInsert.CreateCell(7).SetCellValue(Val(MyDT.Rows(0).Item("a5").ToString))
        oRowInsert.CreateCell(8).SetCellValue(Val(MyDT.Rows(0).Item("a6").ToString))
        oRowInsert.CreateCell(9).SetCellValue(Val(MyDT.Rows(0).Item("a7").ToString))
        oRowInsert.CreateCell(10).SetCellValue(Val(MyDT.Rows(0).Item("a8").ToString))
        oRowInsert.CreateCell(11).SetCellValue(Val(MyDT.Rows(0).Item("a9").ToString))
        ' Column M holds only the formula text over D–L.
        oRowInsert.CreateCell(12).SetCellFormula("sum(D" & excelRowNo & ":L" & excelRowNo & ")")

        ' b1–b12 go to N–Y, with the constant b6 giving 0 in S.
        oRowInsert.CreateCell(13).SetCellValue(Val(MyDT.Rows(0).Item("b1").ToString))
        oRowInsert.CreateCell(14).SetCellValue(Val(MyDT.Rows(0).Item("b2").ToString))
        oRowInsert.CreateCell(15).SetCellValue(Val(MyDT.Rows(0).Item("b3").ToString))
        oRowInsert.CreateCell(16).SetCellValue(Val(MyDT.Rows(0).Item("b4").ToString))
        oRowInsert.CreateCell(17).SetCellValue(Val(MyDT.Rows(0).Item("b5").ToString))
        oRowInsert.CreateCell(18).SetCellValue(Val(MyDT.Rows(0).Item("b6").ToString))
        oRowInsert.CreateCell(19).SetCellValue(Val(MyDT.Rows(0).Item("b7").ToString))
        oRowInsert.CreateCell(20).SetCellValue(Val(MyDT.Rows(0).Item("b8").ToString))
        oRowInsert.CreateCell(21).SetCellValue(Val(MyDT.Rows(0).Item("b9").ToString))
        oRowInsert.CreateCell(22).SetCellValue(Val(MyDT.Rows(0).Item("b10").ToString))
        oRowInsert.CreateCell(23).SetCellValue(Val(MyDT.Rows(0).Item("b11").ToString))
        oRowInsert.CreateCell(24).SetCellValue(Val(MyDT.Rows(0).Item("b12").ToString))
        ' Column Z holds the formula text over N–Y of the same row.
        oRowInsert.CreateCell(25).SetCellFormula("sum(N" & excelRowNo & ":Y" & excelRowNo & ")")

    End Sub

#End Region
End Class
