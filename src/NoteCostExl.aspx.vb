' Builds a downloadable expense workbook. Page_Load opens a fixed .xls template from the
' application folder and passes the requested year-month to ImPortExcel, which fills the
' template's first sheet in place. Page_Load then streams the result to the browser as an
' attachment. ImPortExcel works out a month window and a year-to-date window, then runs one
' aggregate query per fee-type code against posted vouchers and writes the month figure to column
' D and the year-to-date figure to column E of a fixed template row. Subtotal rows hold SUM
' formulas over those rows, so the order of codes and the template's row layout must stay in step.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Partial Public Class NoteCostExl
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Holds the raw MatchSQL request value. ImPortExcel declares locals with the same two names,
    ''' so inside that method these names refer to query fragments, not to these fields.
    ''' </summary>
    Public lSql As String
    Public lTSQL As String
    ''' <summary>
    ''' Runs the whole export on load: it loads the template, fills it through ImPortExcel, then
    ''' replaces the response body with the workbook bytes and ends the response.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")

        ' The template is read from the SysExclTemple folder under the application base path. If
        ' the file is missing, OpenRead throws before any response content is prepared.
        Dim testxls As FileStream = File.OpenRead(AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString() + "SysExclTemple\中硕内账表费用.xls")
        Dim myWorkBook As HSSFWorkbook = New HSSFWorkbook(testxls)


        ' MatchSQL is expected to hold a year followed by a two-digit month, such as "201703".
        ' ImPortExcel uses only its first four and last two characters.
        lSql = Request.Item("MatchSQL")
        ' The workbook is filled in place. Page_Load writes whatever ImPortExcel leaves in it.
        ImPortExcel(lSql, myWorkBook)
        Dim strFileName As String = "经营费用.xls"
        If myWorkBook Is Nothing Then
            Exit Sub
        Else
            Try
                ' Clear discards output buffered so far, including the script written at the
                ' start, so that the body holds only the workbook bytes.
                Response.Clear()
                Response.ContentType = "application/x-excel"
                Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
                ' The download name is URL-encoded as UTF-8 so that its non-ASCII characters
                ' survive in the header.
                Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(strFileName, System.Text.Encoding.UTF8))
                ' Serializes the entire workbook, with its formulas left for Excel to evaluate,
                ' straight to the response stream.
                myWorkBook.Write(Response.OutputStream)
            Catch ex As Exception
                ' A failure while writing is only logged through the page's service object. The
                ' response is still ended below.
                G_objService.Sys_WriteDebug("ex", ex.Message)
            End Try
            myWorkBook = Nothing
            ' End stops further page processing once the workbook has been sent.
            Response.End()
        End If

    End Sub


    ''' <summary>
    ''' Fills rows of the first sheet with month and year-to-date totals per fee code. strAttSQL
    ''' supplies the year and month, and oWork is the template workbook loaded by Page_Load.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim mySheet As ISheet
        Dim myRow As IRow

        ' All figures go to the first sheet of the template. Any other sheets are left as loaded.
        mySheet = oWork.GetSheetAt(0)

        myRow = mySheet.GetRow(0)

        ' Creates a dotted-border, vertically centred style. Font2 is created next to it.
        Dim newStyle As ICellStyle = oWork.CreateCellStyle()
        Dim font2 As IFont = oWork.CreateFont()
        newStyle.BorderTop = BorderStyle.Dotted
        newStyle.BorderBottom = BorderStyle.Dotted
        newStyle.BorderLeft = BorderStyle.Dotted
        newStyle.BorderRight = BorderStyle.Dotted
        newStyle.VerticalAlignment = VerticalAlignment.Center

        ' style2 is centred both ways, wraps text, has medium borders on all four sides and uses a
        ' bold Arial font.
        Dim style2 As ICellStyle = oWork.CreateCellStyle()
        Dim font3 As IFont = oWork.CreateFont()
        style2.Alignment = HorizontalAlignment.Center
        style2.VerticalAlignment = VerticalAlignment.Center

        style2.WrapText = True


        style2.BorderBottom = BorderStyle.Medium
        style2.BorderLeft = BorderStyle.Medium
        style2.BorderTop = BorderStyle.Medium
        style2.BorderRight = BorderStyle.Medium

        font3.Boldweight = 32767
        ' FontHeight is measured in twentieths of a point, so 200 gives a 10-point font.
        font3.FontHeight = 200
        font3.FontName = "Arial"
        style2.SetFont(font3)


        ' style1 matches style2's alignment, wrapping and font but has no borders.
        Dim style1 As ICellStyle = oWork.CreateCellStyle()
        Dim font4 As IFont = oWork.CreateFont()
        style1.Alignment = HorizontalAlignment.Center
        style1.VerticalAlignment = VerticalAlignment.Center
        style1.WrapText = True


        font4.Boldweight = 32767
        font4.FontHeight = 200
        font4.FontName = "Arial"
        style1.SetFont(font4)


        ' Every value and formula cell written below reuses this single two-decimal style object
        ' rather than creating a style per cell, which keeps the workbook's style count fixed.
        Dim styleMoney As ICellStyle = oWork.CreateCellStyle()
        styleMoney.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        ' Percentage format with two decimals, created alongside the money style.
        Dim styleMoneyPer As ICellStyle = oWork.CreateCellStyle()
        styleMoneyPer.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")

        Dim lYere As String
        Dim lMonth As String
        ' For "201703", the year is "2017" and the month is "03". Text that Val cannot read as a
        ' number yields 0, which formats to "0000" or "00".
        lYere = Left(strAttSQL, 4)
        lMonth = Right(strAttSQL, 2)
        lYere = Format(Val(lYere), "0000")
        lMonth = Format(Val(lMonth), "00")
        Dim lBeginDate As String
        Dim lEndDate As String
        ' The year-to-date window always starts on January 1 of the requested year at midnight.
        lBeginDate = lYere & "-01-01 00:00:00.000"
        lEndDate = ""

        ' Picks the last day of the requested month for the end of the window. For example,
        ' "201711" gives "2017-11-30 23:59:59.999".
        If Val(lMonth) = 1 Or Val(lMonth) = 3 Or Val(lMonth) = 5 Or Val(lMonth) = 7 Or Val(lMonth) = 8 Or Val(lMonth) = 10 Or Val(lMonth) = 12 Then
            lEndDate = lYere & "-" & lMonth & "-31 23:59:59.999"
        ElseIf Val(lMonth) = 4 Or Val(lMonth) = 6 Or Val(lMonth) = 9 Or Val(lMonth) = 11 Then
            lEndDate = lYere & "-" & lMonth & "-30 23:59:59.999"
        Else
            If Val(lYere) Mod 4 = 0 Then
                lEndDate = lYere & "-" & lMonth & "-29 23:59:59.999"
            Else
                lEndDate = lYere & "-" & lMonth & "-28 23:59:59.999"
            End If
        End If

        Dim lSql As String
        Dim lTSQL As String
        Dim lTSQL1 As String
        Dim lTSQL2 As String
        Dim lTSQL3 As String
        Dim lSql3 As String
        Dim lwhere As String
        ' Both year-to-date bounds are inclusive. The end bound passes through CDate before being
        ' put back into the SQL text.
        lwhere = " and finvoucher.voucherdate>='" & lBeginDate & "'  and finvoucher.voucherdate<='" & CDate(lEndDate) & "' "


        ' Each query is assembled as lSql + code + lTSQL + lTSQL1 + code + lTSQL2 + lTSQL3. The
        ' same fee code is spliced into two subqueries, a and b.
        lSql = "select * from (select  sum(case when FinFeeTypeNo like '%"
        ' The amount is signed by the item's FinItemCDType. Type 0 counts debit minus credit, and
        ' any other type counts credit minus debit. Rows whose fee number does not match add 0.
        lTSQL = "%' then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end) else 0 end) sumNew,"
        ' Joins fee lines to their voucher and to the item master, and keeps only vouchers with
        ' VOverFlag = 1.
        lSql3 = " MTFinItem.FinItemCDType  from FinVoucherFee ,FinVoucher ,MTFinItem  where MTFinItem.FinItemNo =FinFeeTypeNo   and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1  "
        ' Subquery a limits rows to the requested year and month and groups by FinItemCDType,
        ' giving the month figure as sumNew.
        lTSQL1 = lSql3 & "   and year(finvoucher.voucherdate)='" & lYere & "'  and month(finvoucher.voucherdate)='" & lMonth & "'  group by FinItemCDType)a right join (select   sum(case when FinFeeTypeNo like '%"
        ' Subquery b applies the same signed sum as sumcount, but keeps only FinItemCDType 0 and
        ' uses the January-to-month-end window from lwhere.
        lTSQL2 = "%' then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end) else 0 end) sumcount,MTFinItem.FinItemCDType FinItemCDTypes from FinVoucherFee ,FinVoucher,MTFinItem "
        lTSQL2 = lTSQL2 + "   where  MTFinItem.FinItemNo =FinFeeTypeNo and FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1   and FinItemCDType=0   " & lwhere
        ' The right join keeps b's single type-0 group and attaches a's type-0 month sum when one
        ' exists. When a has no such group, sumNew comes back NULL.
        lTSQL3 = "   group by FinItemCDType)b on  a.FinItemCDType=b.FinItemCDTypes "

        ' Running totals are reused for each code. Each block below overwrites them, except the
        ' combined row further down.
        Dim TSumNew As Decimal = 0
        Dim TSumcount As Decimal = 0
        Dim sSql As String
        sSql = ""
        Dim dtFeeType As DataTable
        ' The code sits between '%' signs, so LIKE matches any FinFeeTypeNo that contains it
        ' anywhere, not just one that begins with it.
        sSql = lSql & "55020101" & lTSQL & lTSQL1 & "55020101" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            ' Only the first result row is read. A NULL sum becomes empty text, and Val turns that
            ' into 0.
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        ' Row indexes are zero-based, so index 2 is sheet row 3, and cells 3 and 4 are columns D
        ' and E. GetRow is used without creating rows, so the template must already contain every
        ' row written here.
        myRow = mySheet.GetRow(2)

        ' CreateCell replaces any cell already at that index, which is why the money style is set
        ' again right after. SetCellValue takes a Double, hence CDbl.
        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        ' Each following block repeats the same query for the next code and moves one row down.
        ' The codes are not in numeric order, because the row order follows the template.
        sSql = lSql & "55020102" & lTSQL & lTSQL1 & "55020102" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(3)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "55020103" & lTSQL & lTSQL1 & "55020103" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(4)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "55020104" & lTSQL & lTSQL1 & "55020104" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(5)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "55020109" & lTSQL & lTSQL1 & "55020109" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(6)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        ' A six-digit code like this matches every fee number containing those six digits,
        ' including longer numbers that extend it.
        sSql = lSql & "550202" & lTSQL & lTSQL1 & "550202" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(7)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550205" & lTSQL & lTSQL1 & "550205" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(8)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550210" & lTSQL & lTSQL1 & "550210" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(9)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550211" & lTSQL & lTSQL1 & "550211" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(10)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney


        ' Row indexes still advance by one per code. Index 11 is sheet row 12.
        sSql = lSql & "550212" & lTSQL & lTSQL1 & "550212" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(11)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney


        sSql = lSql & "550217" & lTSQL & lTSQL1 & "550217" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(12)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney


        sSql = lSql & "550213" & lTSQL & lTSQL1 & "550213" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(13)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        ' Index 14 is sheet row 15. Its formulas total D3:D14 and E3:E14, which are exactly the
        ' twelve rows filled above at indexes 2 through 13.
        myRow = mySheet.GetRow(14)
        myRow.CreateCell(3).SetCellFormula("sum(D3:D14)")
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellFormula("sum(E3:E14)")
        myRow.GetCell(4).CellStyle = styleMoney


        ' The second block starts at index 16, which is sheet row 17. Index 15 is not written.
        sSql = lSql & "550216" & lTSQL & lTSQL1 & "550216" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(16)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550207" & lTSQL & lTSQL1 & "550207" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(17)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550206" & lTSQL & lTSQL1 & "550206" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(18)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550214" & lTSQL & lTSQL1 & "550214" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(19)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        ' Index 20 is sheet row 21, still inside the range that the second subtotal covers.
        sSql = lSql & "550209" & lTSQL & lTSQL1 & "550209" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(20)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550203" & lTSQL & lTSQL1 & "550203" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(21)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550208" & lTSQL & lTSQL1 & "550208" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(22)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550204" & lTSQL & lTSQL1 & "550204" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(23)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550215" & lTSQL & lTSQL1 & "550215" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(24)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        ' This code's totals are not written on their own. They are kept in the running totals and
        ' added to the next code's result below.
        sSql = lSql & "550304" & lTSQL & lTSQL1 & "550304" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If


        sSql = lSql & "550303" & lTSQL & lTSQL1 & "550303" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            ' Adds rather than assigns, so sheet row 26 shows both codes together. For example,
            ' month figures of 120.00 and 30.50 give 150.50 in D26.
            TSumNew = TSumNew + Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = TSumcount + Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(25)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        ' Assignment resumes here, so this row shows only its own code.
        sSql = lSql & "550301" & lTSQL & lTSQL1 & "550301" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(26)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        sSql = lSql & "550302" & lTSQL & lTSQL1 & "550302" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(27)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney

        ' Index 28 is sheet row 29, the last row inside the second subtotal's range.
        sSql = lSql & "550220" & lTSQL & lTSQL1 & "550220" & lTSQL2 & lTSQL3
        dtFeeType = G_objService.DB_ExecSelectSQLTable(sSql, False)
        If dtFeeType.Rows.Count > 0 Then
            TSumNew = Val(dtFeeType.Rows(0).Item("sumNew").ToString())
            TSumcount = Val(dtFeeType.Rows(0).Item("sumcount").ToString())
        End If
        myRow = mySheet.GetRow(28)

        myRow.CreateCell(3).SetCellValue(CDbl(TSumNew))
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellValue(CDbl(TSumcount))
        myRow.GetCell(4).CellStyle = styleMoney


        ' Index 29 is sheet row 30. Its formulas total D17:D29 and E17:E29, which are the rows at
        ' indexes 16 through 28 filled since the first subtotal.
        myRow = mySheet.GetRow(29)
        myRow.CreateCell(3).SetCellFormula("sum(D17:D29)")
        myRow.GetCell(3).CellStyle = styleMoney

        myRow.CreateCell(4).SetCellFormula("sum(E17:E29)")
        myRow.GetCell(4).CellStyle = styleMoney

        ' Drops only the local sheet reference. The workbook, with its filled sheet, stays with
        ' the caller for writing.
        mySheet = Nothing

    End Sub
End Class
