Imports Microsoft.VisualBasic
Imports Microsoft.Office
Imports System
Imports System.Text.RegularExpressions
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports AWSysClass
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.HPSF
Imports NPOI.POIFS
Imports NPOI.Util 
Imports NPOI.SS.UserModel
Imports AWSysOffice

''' <summary>
''' Fills a financial-report Excel template with voucher totals for one month and for the year up to
''' that month, then sends the workbook to the browser as a download. Page_Load opens the template
''' under the application base, takes the period from the MatchSQL request value and hands both to
''' ImPortExcel. ImPortExcel builds one SQL query per account code, runs it through G_objService and
''' writes the first result row into fixed cells of the first sheet. Page_Load then streams that
''' same workbook object as the response body.
''' </summary>
Public Class FinancialReports
    Inherits AWWebSvrCtl.SysPageBase

    Public lSql As String
    Public lTSQL As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        ' The template is read from disk on every request and changed only in memory, so the file
        ' under SysExclTemple is not modified.
        Dim FStream As System.IO.FileStream = System.IO.File.OpenRead(AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString & "SysExclTemple\财务报告.xls")
        Dim wk As HSSFWorkbook = New HSSFWorkbook(FStream)
        ' MatchSQL is expected to start with a four-digit year and end with a two-digit month, for
        ' example 202403. ImPortExcel reads only those two parts.
        lSql = CStr(Request("MatchSQL"))
        '导入开始
        ImPortExcel(lSql, wk)

        Dim strName As String = "财务报告.xls" '传出文件名

        If wk Is Nothing Then
            Return
        End If
        Try
            '导出
            Response.Clear()
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The file name is URL-encoded as UTF-8 so the Chinese name can be carried in the
            ' header.
            Response.AddHeader("Content-Disposition", "attachment;filename=" & HttpUtility.UrlEncode(strName, System.Text.Encoding.UTF8))
            wk.Write(Response.OutputStream)
            Response.Flush()
            ' Suppressing content after the flush keeps the page's own rendered markup from being
            ' appended to the downloaded file.
            Response.SuppressContent = True
        Catch ex As Exception
            ' Failures while writing the workbook are only logged; nothing is reported to the
            ' user.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try

        wk = Nothing
    End Sub

    '导入报表
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)

        Dim Stadt As String
        Dim Enddt As String
        Dim sheet As ISheet = oWork.GetSheetAt(0) 'sheet1
        Dim row As IRow = sheet.CreateRow(0)       '创建个全局row

        Dim DataCell_Style As ICellStyle
        Dim NullCell_Style As ICellStyle = oWork.CreateCellStyle()


        Dim NullFont As IFont = oWork.CreateFont()
        NullCell_Style.BorderTop = 4
        NullCell_Style.BorderBottom = 4
        NullCell_Style.BorderLeft = 4
        NullCell_Style.BorderRight = 4
        NullCell_Style.VerticalAlignment = 1

        '第一行样式
        Dim FirstCell_Style As ICellStyle = oWork.CreateCellStyle
        Dim FirsfFont As IFont = oWork.CreateFont()
        FirstCell_Style.Alignment = 2
        FirstCell_Style.VerticalAlignment = 1
        FirstCell_Style.WrapText = True
        FirstCell_Style.BorderBottom = 2
        FirstCell_Style.BorderLeft = 2
        FirstCell_Style.BorderTop = 2
        FirstCell_Style.BorderRight = 2
        FirsfFont.Boldweight = Short.MaxValue
        ' Font height is in twentieths of a point, so 10 * 20 gives a 10-point font.
        FirsfFont.FontHeight = 10 * 20
        FirsfFont.FontName = "Arial"
        FirstCell_Style.SetFont(FirsfFont)

        '其他行样式
        DataCell_Style = oWork.CreateCellStyle
        Dim Font As IFont = oWork.CreateFont()
        DataCell_Style.Alignment = 2
        DataCell_Style.VerticalAlignment = 1
        DataCell_Style.WrapText = True     '设置自动换行
        Font.Boldweight = Short.MaxValue
        Font.FontHeight = 10 * 20
        Font.FontName = "Arial"
        DataCell_Style.SetFont(Font)

        '数值保留小数点后两位
        Dim cellStyleNumeric As ICellStyle = oWork.CreateCellStyle()
        cellStyleNumeric.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        '百分比保留小数点后两位
        Dim cellStyleNumeric_Bai As ICellStyle = oWork.CreateCellStyle()
        cellStyleNumeric_Bai.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00%")

        ' For 202403, ly is "2024" and lm is "03".
        Dim ly As String = Left(strAttSQL, 4)  '本月年度
        Dim lm As String = Right(strAttSQL, 2) '本月月度   

        Stadt = ly & "-01-01 00:00:00.000"
        Enddt = ""

        '确定时间月度
        If Val(lm) = 1 Or Val(lm) = 3 Or Val(lm) = 5 Or Val(lm) = 7 Or Val(lm) = 8 Or Val(lm) = 10 Or Val(lm) = 12 Then
            Enddt = ly & "-" & lm & "-31 23:59:59.999"
        ElseIf Val(lm) = 4 Or Val(lm) = 6 Or Val(lm) = 9 Or Val(lm) = 11 Then
            Enddt = ly & "-" & lm & "-30 23:59:59.999"
        ElseIf Val(ly) Mod 4 = 0 Then
            Enddt = ly & "-" & lm & "-29 23:59:59.999"
        Else
            Enddt = ly & "-" & lm & "-28 23:59:59.999"
        End If

        Dim lSqlAdd As String
        Dim lPzSqlAdd As String
        Dim lSqlzb As String
        Dim lLtoolSql1 As String
        Dim lLtoolSql2 As String
        Dim lTSQL As String
        ' lSqlAdd bounds the year-to-date part from 1 January of the year through the end of the
        ' chosen month.
        lSqlAdd = " and finvoucher.voucherdate>='" & Stadt & "'  and finvoucher.voucherdate<='" & CDate(Enddt) & "' "
        ' The query is assembled from fragments around an account code, which is spliced in twice:
        ' once for the month subquery a and once for the year-to-date subquery b.
        lPzSqlAdd = "select * from (select " & _
                    " sum(case when FinFeeTypeNo like '%"
        ' Amounts are signed by the item's FinItemCDType: type 0 sums debit minus credit, and any
        ' other type sums credit minus debit. Rows whose FinFeeTypeNo does not contain the code
        ' add 0, and only vouchers with VOverFlag = 1 are counted.
        lSqlzb = "%' then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end) else 0 end) sumNew," & _
        " MTFinItem.FinItemCDType  from FinVoucherFee ,FinVoucher ,MTFinItem  where MTFinItem.FinItemNo =FinFeeTypeNo  and  FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1  "

        lLtoolSql1 = lSqlzb & "   and year(finvoucher.voucherdate)='" & ly & "'  and month(finvoucher.voucherdate)='" & lm & "'  group by FinItemCDType)a right join (select  " & _
        " sum(case when FinFeeTypeNo like '%"

        lLtoolSql2 = "%' then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end) else 0 end) sumcount,MTFinItem.FinItemCDType FinItemCDTypes from FinVoucherFee ,FinVoucher,MTFinItem "
        lLtoolSql2 = lLtoolSql2 & "   where  MTFinItem.FinItemNo =FinFeeTypeNo and FinVoucherFee.VoucherID =FinVoucher.VoucherID and FinVoucher.VOverFlag= 1  " & lSqlAdd
        ' Both subqueries group by FinItemCDType and are right-joined on it. Every type in the
        ' year-to-date result therefore appears even when the month has no rows for it; its sumNew
        ' is then NULL, and Val turns the empty text into 0.
        lLtoolSql2 = lLtoolSql2 & "   group by FinItemCDType)b on  a.FinItemCDType=b.FinItemCDTypes "

        Dim TArray As DataTable
        Dim s1sum As Decimal = 0
        Dim s1sumnum As Decimal = 0
        Dim lMsql As String = ""
        ' For code 5101 the LIKE patterns become '%5101%', so any fee type number containing 5101
        ' is matched.
        lMsql = lPzSqlAdd & "5101" & lLtoolSql1 & "5101" & lLtoolSql2

        TArray = G_objService.DB_ExecSelectSQLTable(lMsql, False)
        ' Only the first result row is read, and both sums are divided by 4. With no rows, s1sum
        ' and s1sumnum keep their earlier values, which are 0 for this first query.
        If TArray.Rows.Count > 0 Then
            s1sum = Val(TArray.Rows.Item(0).Item("sumNew").ToString) / 4
            s1sumnum = Val(TArray.Rows.Item(0).Item("sumcount").ToString) / 4
        End If
        row = sheet.GetRow(3)
        ' CreateCell replaces any cell the template had at that index, so the numeric style is set
        ' again right after it.
        row.CreateCell(1).SetCellValue(s1sum)
        row.GetCell(1).CellStyle = cellStyleNumeric
        row.CreateCell(2).SetCellValue(s1sumnum)
        row.GetCell(2).CellStyle = cellStyleNumeric


        lMsql = lPzSqlAdd & "5401" & lLtoolSql1 & "5401" & lLtoolSql2
        TArray = G_objService.DB_ExecSelectSQLTable(lMsql, False)
        If TArray.Rows.Count > 0 Then
            s1sum = Val(TArray.Rows.Item(0).Item("sumNew").ToString) / 4
            s1sumnum = Val(TArray.Rows.Item(0).Item("sumcount").ToString) / 4
        End If
        row = sheet.GetRow(3)
        row.CreateCell(1).SetCellValue(s1sum)
        row.GetCell(1).CellStyle = cellStyleNumeric
        row.CreateCell(2).SetCellValue(s1sumnum)
        row.GetCell(2).CellStyle = cellStyleNumeric

        lMsql = lPzSqlAdd & "550101" & lLtoolSql1 & "550101" & lLtoolSql2
        TArray = G_objService.DB_ExecSelectSQLTable(lMsql, False)
        If TArray.Rows.Count > 0 Then
            s1sum = Val(TArray.Rows.Item(0).Item("sumNew").ToString) / 4
            s1sumnum = Val(TArray.Rows.Item(0).Item("sumcount").ToString) / 4
        End If
        row = sheet.GetRow(4)
        row.CreateCell(1).SetCellValue(s1sum)
        row.GetCell(1).CellStyle = cellStyleNumeric
        row.CreateCell(2).SetCellValue(s1sumnum)
        row.GetCell(2).CellStyle = cellStyleNumeric

        ' Row 5 always receives zeros in both columns.
        row = sheet.GetRow(5)
        row.CreateCell(1).SetCellValue(0)
        row.GetCell(1).CellStyle = cellStyleNumeric
        row.CreateCell(2).SetCellValue(0)
        row.GetCell(2).CellStyle = cellStyleNumeric

        sheet = Nothing

    End Sub

End Class
