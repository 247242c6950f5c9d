' Fills one month's row on two cost sheets of an NPOI HSSF workbook that is already loaded, using
' account totals read from the voucher tables. Each method reads the year from the first four
' characters of a period string and the month from its last two. It runs one aggregate query over
' the voucher fee lines for that month and one voucher session, then writes twenty-one values and
' two row-total formulas into a template row chosen by the month. ImPortExcel12 writes session
' '071' to the sheet at index 12, and ImPortExcel13 writes session '060' to the sheet at index 13;
' the query columns and cell layout are otherwise the same. Neither method creates or saves the
' workbook, so the template sheets and their monthly rows must already exist, and the caller keeps
' oWork.
Imports System.Web
Imports System.Web.Services
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO.StringWriter
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlTextWriter
Imports System.Web.UI.Page
Imports AWSysBase.SysGLModule
Imports AWSysBase.SysPublicModule
Imports AWSysBase.SysGLModule.SysUI
Imports System.Math
Imports System.Drawing
Imports System.Web.Security.AntiXss
Imports AWSysBase.Constant
Imports AWSysBase.MTFinItem
Imports AWSysBase.FinControlOrg
Imports AWFinance.FinPublicLib.ReportMain
Imports AWSysBase.FinControlOrg.BusinessMain
Imports AWSysBase.FinControlOrg.EnterpriseMain
Imports System.Web.Script.Serialization
Imports System.Web.Script.Services
Imports System.Web.Services.GeneratedAssemblyAttribute
Imports Newtonsoft.Json
Imports AWSysBase.SysUserModule.Statistic
Imports AWSysPrevlige
Imports AWWebSvrCtl
Partial Public Class FMSCompanyCost
    Inherits AWWebSvrCtl.SysPageBase

#Region "生成表格"
    ''' <summary>
    ''' Writes the month's totals for voucher session '071' into the sheet at index 12. strAttSQL is
    ''' used only as a period: its first four characters give the year and its last two the month,
    ''' so "2024-03" and "202403" both mean March 2024. oWork is changed in place and is never
    ''' reassigned.
    ''' </summary>
    Private Sub ImPortExcel12(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)

        Dim strSQL As String

        Dim dtSource As DataTable
        Dim styleTitale As NPOI.SS.UserModel.ICellStyle
        Dim styletitaleCell As NPOI.SS.UserModel.ICellStyle
        Dim styletitaleLeftWrapCell As NPOI.SS.UserModel.ICellStyle

        Dim fontNoBorder As NPOI.SS.UserModel.IFont
        Dim styleValue As NPOI.SS.UserModel.ICellStyle
        Dim styleValuePoint As NPOI.SS.UserModel.ICellStyle
        Dim font As NPOI.SS.UserModel.IFont
        Dim font4 As NPOI.SS.UserModel.IFont
        Dim row1 As NPOI.SS.UserModel.IRow

        ' The index is zero-based, so this is the thirteenth sheet, and the workbook must already
        ' hold at least thirteen sheets.
        Dim sheet1 As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(12)
        ' The If operator returns the existing row 0 when there is one and only otherwise creates
        ' it, so row1 is never Nothing before the month lookup below.
        row1 = If(sheet1.GetRow(0), sheet1.CreateRow(0))

        '设置单元格格式
        styleTitale = oWork.CreateCellStyle
        fontNoBorder = oWork.CreateFont

        styleTitale.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        styleTitale.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        styleTitale.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        styleTitale.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted

        styleTitale.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center



        '普通单元格设置
        styletitaleCell = oWork.CreateCellStyle
        font4 = oWork.CreateFont

        styletitaleCell.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styletitaleCell.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styletitaleCell.WrapText = True
        styletitaleCell.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        styletitaleCell.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        styletitaleCell.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        styletitaleCell.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        font4.Boldweight = 32767
        font4.FontHeight = 200
        font4.FontName = "Arial"
        styletitaleCell.SetFont(font4)

        '普通单元格设置
        styletitaleLeftWrapCell = oWork.CreateCellStyle
        font = oWork.CreateFont
        styletitaleLeftWrapCell.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styletitaleLeftWrapCell.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styletitaleLeftWrapCell.WrapText = True
        font.Boldweight = 32767
        font.FontHeight = 200
        font.FontName = "Arial"
        styletitaleLeftWrapCell.SetFont(font)

        styleValue = oWork.CreateCellStyle
        styleValue.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        styleValuePoint = oWork.CreateCellStyle
        styleValuePoint.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")

        Dim tmyear, tmmonth, tmlastyear, StartDate, EndDate As String
        ' Left and Right count characters, not digits: "2024-3" gives the month text "-3", Val
        ' reads it as -3, and no month branch below matches it.
        tmyear = Left(strAttSQL, 4)
        tmmonth = Right(strAttSQL, 2)
        tmlastyear = Val(tmyear) - 1
        StartDate = tmyear & "-01" & "-01" & " 00:00:00.000"
        EndDate = ""
        If Val(tmmonth) = 1 Or Val(tmmonth) = 3 Or Val(tmmonth) = 5 Or Val(tmmonth) = 7 Or Val(tmmonth) = 8 Or Val(tmmonth) = 10 Or Val(tmmonth) = 12 Then
            EndDate = tmyear & "-" & tmmonth & "-31 23:59:59.999"
        ElseIf Val(tmmonth) = 4 Or Val(tmmonth) = 6 Or Val(tmmonth) = 9 Or Val(tmmonth) = 11 Then
            EndDate = tmyear & "-" & tmmonth & "-30 23:59:59.999"
        ElseIf Val(tmyear) Mod 4 = 0 Then
            EndDate = tmyear & "-" & tmmonth & "-29 23:59:59.999"
        Else
            EndDate = tmyear & "-" & tmmonth & "-28 23:59:59.999"
        End If
        Dim strPreSQL As String = " and finvoucher.voucherdate>='" & StartDate & "'  and finvoucher.voucherdate<='" & CDate(EndDate) & "' "



        ' Each column is a conditional sum over the same joined lines. A line adds to a column
        ' only when its FinFeeTypeNo contains the listed code anywhere, since the pattern has % on
        ' both sides. Its sign depends on FinItemCDType: type 0 adds debit minus credit, and any
        ' other type adds credit minus debit. A line with debit 100 and credit 30 adds 70 under
        ' type 0 and -70 otherwise. a5, b2 and b9 each join two codes with OR, so a line that
        ' matches both codes still counts once in that column.
        strSQL = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1," &
             "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2," &
             "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" &
             " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a9," &
             " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ," &
             "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ," &
             "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') " &
             " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when" &
             "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " &
             " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ," &
             " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " &
             "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '071')  "
        ' The year and month filter is added here, after the session condition, and both parts
        ' pass through Val first, so a month of "03" is sent as 3. The query aggregates without
        ' GROUP BY, so it returns exactly one row even when no voucher matches, which keeps
        ' Rows(0) below valid. A sum over no lines is NULL, and the Val calls below read it as 0.
        dtSource = G_objService.DB_ExecSelectSQLTable(strSQL & " and year(finvoucher.voucherdate)='" & Val(tmyear) & "' and month(finvoucher.voucherdate)='" & Val(tmmonth) & "' ", False)
        ' Each month takes a block of five template rows, starting at zero-based row 2. The row is
        ' 2 + 5 * (month - 1), so March lands on row 12, which Excel shows as row 13. GetRow
        ' returns Nothing for a row the template never defined, and the CreateCell calls would
        ' then fail. A month outside 1 to 12 leaves row1 on the row 0 taken above.
        If Val(tmmonth) = 1 Then
            row1 = sheet1.GetRow(2)

        ElseIf Val(tmmonth) = 2 Then
            row1 = sheet1.GetRow(7)

        ElseIf Val(tmmonth) = 3 Then
            row1 = sheet1.GetRow(12)

        ElseIf Val(tmmonth) = 4 Then
            row1 = sheet1.GetRow(17)

        ElseIf Val(tmmonth) = 5 Then
            row1 = sheet1.GetRow(22)

        ElseIf Val(tmmonth) = 6 Then
            row1 = sheet1.GetRow(27)

        ElseIf Val(tmmonth) = 7 Then
            row1 = sheet1.GetRow(32)

        ElseIf Val(tmmonth) = 8 Then
            row1 = sheet1.GetRow(37)

        ElseIf Val(tmmonth) = 9 Then
            row1 = sheet1.GetRow(42)

        ElseIf Val(tmmonth) = 10 Then
            row1 = sheet1.GetRow(47)

        ElseIf Val(tmmonth) = 11 Then
            row1 = sheet1.GetRow(52)

        ElseIf Val(tmmonth) = 12 Then
            ' December's block starts at index 57, the highest row this method writes, so the
            ' template must define rows up to that index.
            row1 = sheet1.GetRow(57)

        End If
        ' Cell indexes are zero-based: 3 through 11 are columns D through L and take a1 to a9 in
        ' order. Val converts each value's text to a Double before it is stored as a number.
        row1.CreateCell(3).SetCellValue(Val(dtSource.Rows(0).Item("a1").ToString))
        row1.CreateCell(4).SetCellValue(Val(dtSource.Rows(0).Item("a2").ToString))
        row1.CreateCell(5).SetCellValue(Val(dtSource.Rows(0).Item("a3").ToString))
        row1.CreateCell(6).SetCellValue(Val(dtSource.Rows(0).Item("a4").ToString))
        row1.CreateCell(7).SetCellValue(Val(dtSource.Rows(0).Item("a5").ToString))
        row1.CreateCell(8).SetCellValue(Val(dtSource.Rows(0).Item("a6").ToString))
        row1.CreateCell(9).SetCellValue(Val(dtSource.Rows(0).Item("a7").ToString))
        row1.CreateCell(10).SetCellValue(Val(dtSource.Rows(0).Item("a8").ToString))
        row1.CreateCell(11).SetCellValue(Val(dtSource.Rows(0).Item("a9").ToString))
        ' RowNum is zero-based but A1 references are one-based, hence the + 1. For March, RowNum
        ' is 12 and the formula becomes sum(D13:L13), the total of a1 to a9 placed in column M.
        ' The value is not computed here; only the formula text is stored.
        row1.CreateCell(12).SetCellFormula("sum(D" & (row1.RowNum + 1) & ":L" & (row1.RowNum + 1) & ")")
        ' Columns N through Y (indexes 13 to 24) take b1 to b12, which leaves column M between the
        ' two groups for the first subtotal.
        row1.CreateCell(13).SetCellValue(Val(dtSource.Rows(0).Item("b1").ToString))
        row1.CreateCell(14).SetCellValue(Val(dtSource.Rows(0).Item("b2").ToString))
        row1.CreateCell(15).SetCellValue(Val(dtSource.Rows(0).Item("b3").ToString))
        row1.CreateCell(16).SetCellValue(Val(dtSource.Rows(0).Item("b4").ToString))
        row1.CreateCell(17).SetCellValue(Val(dtSource.Rows(0).Item("b5").ToString))
        ' b6 is the literal 0 in the query, so column S always gets 0 and still falls inside the Z
        ' total.
        row1.CreateCell(18).SetCellValue(Val(dtSource.Rows(0).Item("b6").ToString))
        row1.CreateCell(19).SetCellValue(Val(dtSource.Rows(0).Item("b7").ToString))
        row1.CreateCell(20).SetCellValue(Val(dtSource.Rows(0).Item("b8").ToString))
        row1.CreateCell(21).SetCellValue(Val(dtSource.Rows(0).Item("b9").ToString))
        row1.CreateCell(22).SetCellValue(Val(dtSource.Rows(0).Item("b10").ToString))
        row1.CreateCell(23).SetCellValue(Val(dtSource.Rows(0).Item("b11").ToString))
        row1.CreateCell(24).SetCellValue(Val(dtSource.Rows(0).Item("b12").ToString))

        ' Column Z sums N to Y of the same row; for December, with RowNum 57, this is
        ' sum(N58:Y58). The two formulas cover separate ranges, and this method writes no cell
        ' that adds M and Z together.
        row1.CreateCell(25).SetCellFormula("sum(N" & (row1.RowNum + 1) & ":Y" & (row1.RowNum + 1) & ")")

    End Sub
    ''' <summary>
    ''' Repeats the steps of ImPortExcel12 but writes to the sheet at index 13 and keeps only fee
    ''' lines of voucher session '060'. The two methods share no query text or layout, so a change
    ''' to the columns, the month-to-row table or the formulas in one of them has to be made again
    ''' in the other.
    ''' </summary>
    Private Sub ImPortExcel13(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)

        Dim strSQL As String

        Dim dtSource As DataTable
        Dim styleTitale As NPOI.SS.UserModel.ICellStyle
        Dim styletitaleCell As NPOI.SS.UserModel.ICellStyle
        Dim styletitaleLeftWrapCell As NPOI.SS.UserModel.ICellStyle

        Dim fontNoBorder As NPOI.SS.UserModel.IFont
        Dim styleValue As NPOI.SS.UserModel.ICellStyle
        Dim styleValuePoint As NPOI.SS.UserModel.ICellStyle
        Dim font As NPOI.SS.UserModel.IFont
        Dim font4 As NPOI.SS.UserModel.IFont
        Dim row1 As NPOI.SS.UserModel.IRow

        ' Zero-based index 13 is the fourteenth sheet. This method never touches sheet 12, so the
        ' two methods can run in either order on one workbook.
        Dim sheet1 As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(13)
        row1 = If(sheet1.GetRow(0), sheet1.CreateRow(0))

        '设置单元格格式
        styleTitale = oWork.CreateCellStyle
        fontNoBorder = oWork.CreateFont

        styleTitale.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        styleTitale.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        styleTitale.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        styleTitale.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted

        styleTitale.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center



        '普通单元格设置
        styletitaleCell = oWork.CreateCellStyle
        font4 = oWork.CreateFont

        styletitaleCell.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styletitaleCell.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styletitaleCell.WrapText = True
        styletitaleCell.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        styletitaleCell.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        styletitaleCell.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        styletitaleCell.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        font4.Boldweight = 32767
        font4.FontHeight = 200
        font4.FontName = "Arial"
        styletitaleCell.SetFont(font4)

        '普通单元格设置
        styletitaleLeftWrapCell = oWork.CreateCellStyle
        font = oWork.CreateFont
        styletitaleLeftWrapCell.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styletitaleLeftWrapCell.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styletitaleLeftWrapCell.WrapText = True
        font.Boldweight = 32767
        font.FontHeight = 200
        font.FontName = "Arial"
        styletitaleLeftWrapCell.SetFont(font)

        styleValue = oWork.CreateCellStyle
        styleValue.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        styleValuePoint = oWork.CreateCellStyle
        styleValuePoint.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")

        Dim tmyear, tmmonth, tmlastyear, StartDate, EndDate As String
        ' As in the sheet 12 method, only the first four and last two characters of strAttSQL
        ' matter; "2024-11" gives year 2024 and month 11, which selects template row 52.
        tmyear = Left(strAttSQL, 4)
        tmmonth = Right(strAttSQL, 2)
        tmlastyear = Val(tmyear) - 1
        StartDate = tmyear & "-01" & "-01" & " 00:00:00.000"
        EndDate = ""
        If Val(tmmonth) = 1 Or Val(tmmonth) = 3 Or Val(tmmonth) = 5 Or Val(tmmonth) = 7 Or Val(tmmonth) = 8 Or Val(tmmonth) = 10 Or Val(tmmonth) = 12 Then
            EndDate = tmyear & "-" & tmmonth & "-31 23:59:59.999"
        ElseIf Val(tmmonth) = 4 Or Val(tmmonth) = 6 Or Val(tmmonth) = 9 Or Val(tmmonth) = 11 Then
            EndDate = tmyear & "-" & tmmonth & "-30 23:59:59.999"
        ElseIf Val(tmyear) Mod 4 = 0 Then
            EndDate = tmyear & "-" & tmmonth & "-29 23:59:59.999"
        Else
            EndDate = tmyear & "-" & tmmonth & "-28 23:59:59.999"
        End If
        Dim strPreSQL As String = " and finvoucher.voucherdate>='" & StartDate & "'  and finvoucher.voucherdate<='" & CDate(EndDate) & "' "



        ' The selected columns match the sheet 12 query item for item, and only the session value
        ' at the end differs. The comma join keeps a fee line only when its voucher and an
        ' MTFinItem row with the same item number both exist.
        strSQL = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1," &
             "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2," &
             "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0" &
             " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             " else VouCreditFee-VouDebitFee end)else 0 end)a9," &
             " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ," &
             "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ," &
             "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') " &
             " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee" &
             "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when" &
             "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') " &
             " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ," &
             " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 " &
             "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '060')  "
        ' With no matching lines the result is still one row of NULL sums, and the Val calls below
        ' turn them into 0 rather than leaving cells empty.
        dtSource = G_objService.DB_ExecSelectSQLTable(strSQL & " and year(finvoucher.voucherdate)='" & Val(tmyear) & "' and month(finvoucher.voucherdate)='" & Val(tmmonth) & "' ", False)
        ' Uses the same month-to-row table as sheet 12; for month 7 the block starts at 2 + 5 * 6
        ' = 32, which Excel shows as row 33.
        If Val(tmmonth) = 1 Then
            row1 = sheet1.GetRow(2)

        ElseIf Val(tmmonth) = 2 Then
            row1 = sheet1.GetRow(7)

        ElseIf Val(tmmonth) = 3 Then
            row1 = sheet1.GetRow(12)

        ElseIf Val(tmmonth) = 4 Then
            row1 = sheet1.GetRow(17)

        ElseIf Val(tmmonth) = 5 Then
            row1 = sheet1.GetRow(22)

        ElseIf Val(tmmonth) = 6 Then
            row1 = sheet1.GetRow(27)

        ElseIf Val(tmmonth) = 7 Then
            row1 = sheet1.GetRow(32)

        ElseIf Val(tmmonth) = 8 Then
            row1 = sheet1.GetRow(37)

        ElseIf Val(tmmonth) = 9 Then
            row1 = sheet1.GetRow(42)

        ElseIf Val(tmmonth) = 10 Then
            row1 = sheet1.GetRow(47)

        ElseIf Val(tmmonth) = 11 Then
            row1 = sheet1.GetRow(52)

        ElseIf Val(tmmonth) = 12 Then
            row1 = sheet1.GetRow(57)

        End If
        ' Columns D to L (indexes 3 to 11) receive a1 to a9 here as well.
        row1.CreateCell(3).SetCellValue(Val(dtSource.Rows(0).Item("a1").ToString))
        row1.CreateCell(4).SetCellValue(Val(dtSource.Rows(0).Item("a2").ToString))
        row1.CreateCell(5).SetCellValue(Val(dtSource.Rows(0).Item("a3").ToString))
        row1.CreateCell(6).SetCellValue(Val(dtSource.Rows(0).Item("a4").ToString))
        row1.CreateCell(7).SetCellValue(Val(dtSource.Rows(0).Item("a5").ToString))
        row1.CreateCell(8).SetCellValue(Val(dtSource.Rows(0).Item("a6").ToString))
        row1.CreateCell(9).SetCellValue(Val(dtSource.Rows(0).Item("a7").ToString))
        row1.CreateCell(10).SetCellValue(Val(dtSource.Rows(0).Item("a8").ToString))
        row1.CreateCell(11).SetCellValue(Val(dtSource.Rows(0).Item("a9").ToString))
        ' Column M totals D to L of this row; for July, with RowNum 32, the formula is
        ' sum(D33:L33).
        row1.CreateCell(12).SetCellFormula("sum(D" & (row1.RowNum + 1) & ":L" & (row1.RowNum + 1) & ")")
        row1.CreateCell(13).SetCellValue(Val(dtSource.Rows(0).Item("b1").ToString))
        row1.CreateCell(14).SetCellValue(Val(dtSource.Rows(0).Item("b2").ToString))
        row1.CreateCell(15).SetCellValue(Val(dtSource.Rows(0).Item("b3").ToString))
        row1.CreateCell(16).SetCellValue(Val(dtSource.Rows(0).Item("b4").ToString))
        row1.CreateCell(17).SetCellValue(Val(dtSource.Rows(0).Item("b5").ToString))
        ' Column S receives b6, which the query fixes at 0.
        row1.CreateCell(18).SetCellValue(Val(dtSource.Rows(0).Item("b6").ToString))
        row1.CreateCell(19).SetCellValue(Val(dtSource.Rows(0).Item("b7").ToString))
        row1.CreateCell(20).SetCellValue(Val(dtSource.Rows(0).Item("b8").ToString))
        row1.CreateCell(21).SetCellValue(Val(dtSource.Rows(0).Item("b9").ToString))
        row1.CreateCell(22).SetCellValue(Val(dtSource.Rows(0).Item("b10").ToString))
        row1.CreateCell(23).SetCellValue(Val(dtSource.Rows(0).Item("b11").ToString))
        row1.CreateCell(24).SetCellValue(Val(dtSource.Rows(0).Item("b12").ToString))

        ' Column Z totals N to Y; for January, with RowNum 2, this is sum(N3:Y3).
        row1.CreateCell(25).SetCellFormula("sum(N" & (row1.RowNum + 1) & ":Y" & (row1.RowNum + 1) & ")")
    End Sub
#End Region
End Class
