' Fills one month's row of cost totals into two fixed-layout sheets of an HSSF workbook, at
' zero-based sheet indexes 14 and 15. ImPortExcel14 and ImPortExcel15 follow the same path. Each
' takes a year and month from the start and end of strAttSQL and runs a single aggregate query
' through G_objService.DB_ExecSelectSQLTable, limited to that calendar month. It then picks the
' sheet row for the month and writes 21 numeric cells and two row-sum formulas into it. The two
' methods differ only in the sheet they write and the vousessionNo values the query accepts.
' Neither reads anything the other writes, so they can run in either order on the same workbook.
Imports System.Net.Mail
Imports System.Web.UI

Imports CalvoBex

Imports System.Web
Imports System.Web.Services

Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Imports Ionic.Zip
Imports NPOI

Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.Util
Imports CalvoBex.ObroRex
Partial Public Class FMSCompanyCost
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Writes the totals for vousessionNo '062' in the month named by strAttSQL into sheet 14 of
    ''' oWork, changing the caller's workbook in place. strAttSQL must start with a four-digit year
    ''' and end with a two-digit month, as in "202403" or "2024-03". The sheet must already contain
    ''' the month's row, because this method creates only row 0, and only when that row is absent.
    ''' </summary>
    Private Sub ImPortExcel14(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)

        Dim oSheet As ISheet
        ' GetSheetAt counts from zero, so this is the fifteenth sheet; a workbook with fewer
        ' sheets makes the call throw.
        oSheet = oWork.GetSheetAt(14)

        ' Row 0 is fetched, or created when missing, so oRow is never Nothing before the month
        ' lookup further down replaces it.
        Dim oRow As IRow = If(oSheet.GetRow(0), oSheet.CreateRow(0))

        Dim style As ICellStyle = oWork.CreateCellStyle
        Dim foot As IFont = oWork.CreateFont
        style.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        style.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        style.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        style.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        style.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center

        Dim styleHead As ICellStyle = oWork.CreateCellStyle
        Dim footHead As IFont = oWork.CreateFont
        styleHead.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleHead.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleHead.WrapText = True
        styleHead.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        styleHead.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        styleHead.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        styleHead.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        footHead.Boldweight = 32767
        footHead.FontHeight = 200
        footHead.FontName = "Arial"
        styleHead.SetFont(footHead)

        Dim styleFirstHead As ICellStyle = oWork.CreateCellStyle
        Dim footFirstHead As IFont = oWork.CreateFont
        styleFirstHead.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleFirstHead.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleFirstHead.WrapText = True

        footFirstHead.Boldweight = 32767
        footFirstHead.FontHeight = 200
        footFirstHead.FontName = "Arial"
        styleFirstHead.SetFont(footFirstHead)

        Dim styleNumber As ICellStyle = oWork.CreateCellStyle
        styleNumber.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        Dim styleNumberPre As ICellStyle = oWork.CreateCellStyle
        styleNumberPre.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        '*********************************************************************


        Dim strYear As String = Left(strAttSQL, 4)
        ' Year and month come from fixed positions, so "202403" gives strYear "2024" and strMon
        ' "03"; Val("03") is 3, which is what the month tests compare against.
        Dim strMon As String = Right(strAttSQL, 2)
        Dim strLYear As String = Val(strYear) - 1
        Dim strFromDate, strToDate As String
        strFromDate = strYear + "-01-01 00:00:00.000"
        strToDate = ""
        ' Picks the month's last day for strToDate: months 1, 3, 5, 7, 8, 10 and 12 get 31, months
        ' 4, 6, 9 and 11 get 30, and every other value falls to the February branch.
        If Val(strMon) = 1 Or Val(strMon) = 3 Or Val(strMon) = 5 Or Val(strMon) = 7 Or Val(strMon) = 8 Or Val(strMon) = 10 Or Val(strMon) = 12 Then
            strToDate = strYear + "-" + strMon + "-31 23:59:59.999"
        ElseIf Val(strMon) = 4 Or Val(strMon) = 6 Or Val(strMon) = 9 Or Val(strMon) = 11 Then
            strToDate = strYear + "-" + strMon + "-30 23:59:59.999"
        Else
            ' A year divisible by 4 gets day 29, so "202402" yields "2024-02-29 23:59:59.999"
            ' while "202302" yields "2023-02-28 23:59:59.999".
            If (Val(strYear) Mod 4 = 0) Then
                strToDate = strYear + "-" + strMon + "-29 23:59:59.999"
            Else
                strToDate = strYear + "-" + strMon + "-28 23:59:59.999"
            End If
        End If
        ' CType parses strToDate into a Date during concatenation, so a month such as "13" reaches
        ' the February branch, produces "2024-13-28 23:59:59.999" and throws InvalidCastException
        ' here, before any query runs.
        Dim sqlWhere As String = " and finvoucher.voucherdate>='" & strFromDate & "'  and finvoucher.voucherdate<='" & CType(strToDate, Date) & "' "
        Dim SqlStr As String
        Dim dt As DataTable

        ' Every output column has the same shape: over fee lines whose FinFeeTypeNo contains the
        ' quoted code, it sums a signed amount. FinItemCDType 0 counts debit minus credit and any
        ' other value counts credit minus debit, so a line with debit 100 and credit 30 adds 70 or
        ' -70. Lines that match no code add 0.
        SqlStr = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1,"
        SqlStr = SqlStr + "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2,"
        ' LIKE '%code%' matches anywhere in the item number, so one fee line adds to every column
        ' whose code its number contains; a5, b2 and b9 each accept either of two codes.
        SqlStr = SqlStr + "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" + _
            " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a9,"
        ' Aliases b1 to b12 fill sheet columns N to Y in order; b6 is the constant 0, so column S
        ' always receives 0.
        SqlStr = SqlStr + " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ,"
        SqlStr = SqlStr + "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ,"
        SqlStr = SqlStr + "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') " + _
            " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when" + _
            "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " + _
            " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ,"
        SqlStr = SqlStr + " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 "
        ' The comma-separated FROM joins fee lines to their voucher by VoucherID and to MTFinItem
        ' by item number, so a fee line with no matching MTFinItem row is left out of every sum.
        ' Only fee lines whose vousessionNo is '062' count.
        SqlStr = SqlStr + "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '062')  "
        ' The appended filter keeps only the single calendar month, not the year to date. With no
        ' GROUP BY the aggregate returns exactly one row even when nothing matches. The sums are
        ' then NULL, ToString gives an empty string and Val turns it into 0, so dt.Rows(0) below
        ' always exists.
        dt = G_objService.DB_ExecSelectSQLTable(SqlStr & " and year(finvoucher.voucherdate)='" & Val(strYear) & "' and month(finvoucher.voucherdate)='" & Val(strMon) & "' ", False)
        ' Month m maps to row index 2 + 5 * (m - 1), so month rows sit five apart and month 12
        ' lands on index 57. GetRow returns Nothing if the sheet has no such row, and reading
        ' RowNum below then throws. A month outside 1 to 12 matches no branch and leaves oRow on
        ' the row 0 taken above.
        If Val(strMon) = 1 Then
            oRow = oSheet.GetRow(2)
        ElseIf Val(strMon) = 2 Then
            oRow = oSheet.GetRow(7)
        ElseIf Val(strMon) = 3 Then
            oRow = oSheet.GetRow(12)
        ElseIf Val(strMon) = 4 Then
            oRow = oSheet.GetRow(17)
        ElseIf Val(strMon) = 5 Then
            oRow = oSheet.GetRow(22)
        ElseIf Val(strMon) = 6 Then
            oRow = oSheet.GetRow(27)
        ElseIf Val(strMon) = 7 Then
            oRow = oSheet.GetRow(32)
        ElseIf Val(strMon) = 8 Then
            oRow = oSheet.GetRow(37)
        ElseIf Val(strMon) = 9 Then
            oRow = oSheet.GetRow(42)
        ElseIf Val(strMon) = 10 Then
            oRow = oSheet.GetRow(47)
        ElseIf Val(strMon) = 11 Then
            oRow = oSheet.GetRow(52)
        ElseIf Val(strMon) = 12 Then
            oRow = oSheet.GetRow(57)
        End If
        ' NPOI numbers rows from 0 while A1 formula references count from 1, so March's row index
        ' 12 becomes 13 and the formulas read "sum(D13:L13)" and "sum(N13:Y13)".
        Dim intExcelRow As Integer = oRow.RowNum + 1
        ' a1 to a9 go to column indexes 3 to 11, which are sheet columns D to L, and Val turns
        ' each result into a Double.
        oRow.CreateCell(3).SetCellValue(Val(dt.Rows(0).Item("a1").ToString))
        oRow.CreateCell(4).SetCellValue(Val(dt.Rows(0).Item("a2").ToString))
        oRow.CreateCell(5).SetCellValue(Val(dt.Rows(0).Item("a3").ToString))
        oRow.CreateCell(6).SetCellValue(Val(dt.Rows(0).Item("a4").ToString))
        oRow.CreateCell(7).SetCellValue(Val(dt.Rows(0).Item("a5").ToString))
        oRow.CreateCell(8).SetCellValue(Val(dt.Rows(0).Item("a6").ToString))
        oRow.CreateCell(9).SetCellValue(Val(dt.Rows(0).Item("a7").ToString))
        oRow.CreateCell(10).SetCellValue(Val(dt.Rows(0).Item("a8").ToString))
        oRow.CreateCell(11).SetCellValue(Val(dt.Rows(0).Item("a9").ToString))
        ' Column M gets a formula over D to L of the same row, so this group's total is computed
        ' by the spreadsheet rather than by the query.
        oRow.CreateCell(12).SetCellFormula("sum(D" & intExcelRow & ":L" & intExcelRow & ")")

        ' b1 to b12 go to column indexes 13 to 24, which are sheet columns N to Y.
        oRow.CreateCell(13).SetCellValue(Val(dt.Rows(0).Item("b1").ToString))
        oRow.CreateCell(14).SetCellValue(Val(dt.Rows(0).Item("b2").ToString))
        oRow.CreateCell(15).SetCellValue(Val(dt.Rows(0).Item("b3").ToString))
        oRow.CreateCell(16).SetCellValue(Val(dt.Rows(0).Item("b4").ToString))
        oRow.CreateCell(17).SetCellValue(Val(dt.Rows(0).Item("b5").ToString))
        oRow.CreateCell(18).SetCellValue(Val(dt.Rows(0).Item("b6").ToString))
        oRow.CreateCell(19).SetCellValue(Val(dt.Rows(0).Item("b7").ToString))
        oRow.CreateCell(20).SetCellValue(Val(dt.Rows(0).Item("b8").ToString))
        oRow.CreateCell(21).SetCellValue(Val(dt.Rows(0).Item("b9").ToString))
        oRow.CreateCell(22).SetCellValue(Val(dt.Rows(0).Item("b10").ToString))
        oRow.CreateCell(23).SetCellValue(Val(dt.Rows(0).Item("b11").ToString))
        oRow.CreateCell(24).SetCellValue(Val(dt.Rows(0).Item("b12").ToString))
        ' Column Z sums N to Y. M lies outside that range, so the second total never includes the
        ' first group's total.
        oRow.CreateCell(25).SetCellFormula("sum(N" & intExcelRow & ":Y" & intExcelRow & ")")

    End Sub
    ''' <summary>
    ''' Runs the same steps as ImPortExcel14 but writes into sheet 15 and counts only fee lines
    ''' whose vousessionNo is '008', '034' or '035'. The column codes, month rows and cell positions
    ''' are identical in both methods, so the two sheets line up only while both keep the same codes
    ''' and layout.
    ''' </summary>
    Private Sub ImPortExcel15(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)

        Dim oSheet As ISheet
        ' Zero-based index 15 is the sixteenth sheet; the workbook needs at least that many sheets
        ' or the call throws.
        oSheet = oWork.GetSheetAt(15)

        ' As in sheet 14, oRow is guaranteed non-Nothing before the month lookup replaces it.
        Dim oRow As IRow = If(oSheet.GetRow(0), oSheet.CreateRow(0))

        Dim style As ICellStyle = oWork.CreateCellStyle
        Dim foot As IFont = oWork.CreateFont
        style.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        style.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        style.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        style.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        style.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center

        Dim styleHead As ICellStyle = oWork.CreateCellStyle
        Dim footHead As IFont = oWork.CreateFont
        styleHead.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleHead.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleHead.WrapText = True
        styleHead.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        styleHead.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        styleHead.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        styleHead.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        footHead.Boldweight = 32767
        footHead.FontHeight = 200
        footHead.FontName = "Arial"
        styleHead.SetFont(footHead)

        Dim styleFirstHead As ICellStyle = oWork.CreateCellStyle
        Dim footFirstHead As IFont = oWork.CreateFont
        styleFirstHead.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleFirstHead.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleFirstHead.WrapText = True

        footFirstHead.Boldweight = 32767
        footFirstHead.FontHeight = 200
        footFirstHead.FontName = "Arial"
        styleFirstHead.SetFont(footFirstHead)

        Dim styleNumber As ICellStyle = oWork.CreateCellStyle
        styleNumber.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        Dim styleNumberPre As ICellStyle = oWork.CreateCellStyle
        styleNumberPre.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")
        '*********************************************************************


        Dim strYear As String = Left(strAttSQL, 4)
        ' For "202311" this gives year "2023" and month "11", which takes the 30-day branch below.
        Dim strMon As String = Right(strAttSQL, 2)
        Dim strLYear As String = Val(strYear) - 1
        Dim strFromDate, strToDate As String
        strFromDate = strYear + "-01-01 00:00:00.000"
        strToDate = ""
        If Val(strMon) = 1 Or Val(strMon) = 3 Or Val(strMon) = 5 Or Val(strMon) = 7 Or Val(strMon) = 8 Or Val(strMon) = 10 Or Val(strMon) = 12 Then
            strToDate = strYear + "-" + strMon + "-31 23:59:59.999"
        ElseIf Val(strMon) = 4 Or Val(strMon) = 6 Or Val(strMon) = 9 Or Val(strMon) = 11 Then
            strToDate = strYear + "-" + strMon + "-30 23:59:59.999"
        Else
            ' "202402" takes this branch and ends on day 29; "202502" ends on day 28.
            If (Val(strYear) Mod 4 = 0) Then
                strToDate = strYear + "-" + strMon + "-29 23:59:59.999"
            Else
                strToDate = strYear + "-" + strMon + "-28 23:59:59.999"
            End If
        End If
        ' The Date conversion here throws for any month outside 1 to 12, before the query is
        ' built.
        Dim sqlWhere As String = " and finvoucher.voucherdate>='" & strFromDate & "'  and finvoucher.voucherdate<='" & CType(strToDate, Date) & "' "
        Dim SqlStr As String
        Dim dt As DataTable

        ' The select list matches the one in ImPortExcel14 code for code, so each alias from a1 to
        ' b12 fills the same column on both sheets.
        SqlStr = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1,"
        SqlStr = SqlStr + "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2,"
        SqlStr = SqlStr + "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" + _
            " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            " else VouCreditFee-VouDebitFee end)else 0 end)a9,"
        SqlStr = SqlStr + " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ,"
        SqlStr = SqlStr + "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ,"
        SqlStr = SqlStr + "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') " + _
            " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" + _
            "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when" + _
            "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " + _
            " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ,"
        SqlStr = SqlStr + " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 "
        ' Only the session filter differs from sheet 14. The parentheses keep the three ORed
        ' values bound together, so the join conditions still apply to every one of them.
        SqlStr = SqlStr + "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '008' or finvoucherfee.vousessionNo = '034' or finvoucherfee.vousessionNo = '035')  "
        ' As on sheet 14, only the single month is read, and the aggregate always returns one row,
        ' with NULL sums reaching the sheet as 0.
        dt = G_objService.DB_ExecSelectSQLTable(SqlStr & " and year(finvoucher.voucherdate)='" & Val(strYear) & "' and month(finvoucher.voucherdate)='" & Val(strMon) & "' ", False)
        ' Uses the same five-row spacing as sheet 14, so both sheets need their month rows at the
        ' same indexes.
        If Val(strMon) = 1 Then
            oRow = oSheet.GetRow(2)
        ElseIf Val(strMon) = 2 Then
            oRow = oSheet.GetRow(7)
        ElseIf Val(strMon) = 3 Then
            oRow = oSheet.GetRow(12)
        ElseIf Val(strMon) = 4 Then
            oRow = oSheet.GetRow(17)
        ElseIf Val(strMon) = 5 Then
            oRow = oSheet.GetRow(22)
        ElseIf Val(strMon) = 6 Then
            oRow = oSheet.GetRow(27)
        ElseIf Val(strMon) = 7 Then
            oRow = oSheet.GetRow(32)
        ElseIf Val(strMon) = 8 Then
            oRow = oSheet.GetRow(37)
        ElseIf Val(strMon) = 9 Then
            oRow = oSheet.GetRow(42)
        ElseIf Val(strMon) = 10 Then
            oRow = oSheet.GetRow(47)
        ElseIf Val(strMon) = 11 Then
            oRow = oSheet.GetRow(52)
        ElseIf Val(strMon) = 12 Then
            oRow = oSheet.GetRow(57)
        End If
        ' November's row index 52 becomes 53, so the formulas read "sum(D53:L53)" and
        ' "sum(N53:Y53)".
        Dim intExcelRow As Integer = oRow.RowNum + 1
        ' a1 to a9 go to sheet columns D to L, as on sheet 14.
        oRow.CreateCell(3).SetCellValue(Val(dt.Rows(0).Item("a1").ToString))
        oRow.CreateCell(4).SetCellValue(Val(dt.Rows(0).Item("a2").ToString))
        oRow.CreateCell(5).SetCellValue(Val(dt.Rows(0).Item("a3").ToString))
        oRow.CreateCell(6).SetCellValue(Val(dt.Rows(0).Item("a4").ToString))
        oRow.CreateCell(7).SetCellValue(Val(dt.Rows(0).Item("a5").ToString))
        oRow.CreateCell(8).SetCellValue(Val(dt.Rows(0).Item("a6").ToString))
        oRow.CreateCell(9).SetCellValue(Val(dt.Rows(0).Item("a7").ToString))
        oRow.CreateCell(10).SetCellValue(Val(dt.Rows(0).Item("a8").ToString))
        oRow.CreateCell(11).SetCellValue(Val(dt.Rows(0).Item("a9").ToString))
        ' Column M totals D to L for this month.
        oRow.CreateCell(12).SetCellFormula("sum(D" & intExcelRow & ":L" & intExcelRow & ")")

        ' b1 to b12 go to columns N to Y; column S again receives the constant 0 from b6.
        oRow.CreateCell(13).SetCellValue(Val(dt.Rows(0).Item("b1").ToString))
        oRow.CreateCell(14).SetCellValue(Val(dt.Rows(0).Item("b2").ToString))
        oRow.CreateCell(15).SetCellValue(Val(dt.Rows(0).Item("b3").ToString))
        oRow.CreateCell(16).SetCellValue(Val(dt.Rows(0).Item("b4").ToString))
        oRow.CreateCell(17).SetCellValue(Val(dt.Rows(0).Item("b5").ToString))
        oRow.CreateCell(18).SetCellValue(Val(dt.Rows(0).Item("b6").ToString))
        oRow.CreateCell(19).SetCellValue(Val(dt.Rows(0).Item("b7").ToString))
        oRow.CreateCell(20).SetCellValue(Val(dt.Rows(0).Item("b8").ToString))
        oRow.CreateCell(21).SetCellValue(Val(dt.Rows(0).Item("b9").ToString))
        oRow.CreateCell(22).SetCellValue(Val(dt.Rows(0).Item("b10").ToString))
        oRow.CreateCell(23).SetCellValue(Val(dt.Rows(0).Item("b11").ToString))
        oRow.CreateCell(24).SetCellValue(Val(dt.Rows(0).Item("b12").ToString))
        ' This is the last cell written. The method returns without saving, so the changes exist
        ' only in the oWork instance the caller holds.
        oRow.CreateCell(25).SetCellFormula("sum(N" & intExcelRow & ":Y" & intExcelRow & ")")

    End Sub
End Class
