Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Text
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.HPSF
Imports NPOI.POIFS.FileSystem
Imports System
Imports System.Web

Public Class InternalCheck
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the MatchSQL request value after SB_Base64Decode; Page_Load still URL-decodes it and
    ''' passes it through SB_CheckAttSQL before use.
    ''' </summary>
    Public lSql As String
    ''' <summary>
    ''' Holds the StrSQL request value after SB_CheckAttSQL; it is appended after the decoded
    ''' MatchSQL fragment to form one filter string.
    ''' </summary>
    Public lTSQL As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        Dim workb As New HSSFWorkbook()     '创建工作簿
        lSql = G_objService.SB_Base64Decode(Request("MatchSQL"))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))
        ' Order matters: the MatchSQL fragment comes first and the StrSQL fragment follows it, and
        ' ImPortExcel appends the joined text directly after its own WHERE conditions.
        Dim MatchSql As String = G_objService.SB_CheckAttSQL(HttpUtility.UrlDecode(lSql)) + lTSQL
        ' The workbook is filled in place: ImPortExcel adds its sheet to this same instance, which
        ' is then streamed to the client below.
        ImPortExcel(MatchSql, workb) '把单据转到Excel中

        Dim lFileName As String = "内部来往核对" + ".xls"

        If workb Is Nothing Then
        Else
            Try
                Response.Clear()
                Response.ContentType = "application/x-excel"
                Response.ContentEncoding = Encoding.GetEncoding("GB2312")
                ' The Chinese file name is URL-encoded as UTF-8 so it can travel in the header,
                ' while the response body is declared GB2312.
                Response.AddHeader("Content-Disposition", "attachment;filename=" & HttpUtility.UrlEncode(lFileName, Encoding.UTF8))
                workb.Write(Response.OutputStream) '重点
                Response.End()
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                G_objService.Sys_WriteDebug("ex", ex.Message)
            End Try
            ' Because a successful Response.End leaves through the rethrow above, these last two
            ' lines run only after some other exception has been caught and logged.
            workb = Nothing
            Response.Write("<script>parent.G_DialogClose();</script>")
        End If

    End Sub


    '创建和填充Excel的数据
    Public Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        ' The sheet is added to the caller's workbook, so the rows built here are what Page_Load
        ' writes out.
        Dim sheet As ISheet = oWork.CreateSheet("内部来往核对")
        Dim row As IRow = sheet.CreateRow(0)
        Dim cellStyle As ICellStyle = oWork.CreateCellStyle()
        Dim font As IFont = oWork.CreateFont()

        cellStyle.BorderTop = BorderStyle.Dotted
        cellStyle.BorderBottom = BorderStyle.Dotted
        cellStyle.BorderLeft = BorderStyle.Dotted
        cellStyle.BorderRight = BorderStyle.Dotted
        cellStyle.VerticalAlignment = VerticalAlignment.CENTER
        ' The title row is merged across columns 0 through 6, and the title is written into its
        ' first cell.
        sheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 6))
        Dim lCell As ICell = row.CreateCell(0)
        lCell.SetCellValue("内部来往核对")
        lCell.CellStyle = cellStyle
        ' Width units are 1/256 of a character, so 4500 gives about 17.6 characters for each of
        ' the five data columns.
        sheet.SetColumnWidth(0, 4500)
        sheet.SetColumnWidth(1, 4500)
        sheet.SetColumnWidth(2, 4500)
        sheet.SetColumnWidth(3, 4500)
        sheet.SetColumnWidth(4, 4500)

        '写表头
        Dim headerStyle As ICellStyle = oWork.CreateCellStyle()
        Dim hfont As IFont = oWork.CreateFont()
        headerStyle.Alignment = HorizontalAlignment.CENTER
        headerStyle.VerticalAlignment = VerticalAlignment.CENTER
        headerStyle.WrapText = True
        headerStyle.BorderBottom = BorderStyle.Medium
        headerStyle.BorderLeft = BorderStyle.Medium
        headerStyle.BorderTop = BorderStyle.Medium
        headerStyle.BorderRight = BorderStyle.Medium
        hfont.Boldweight = 32767
        ' FontHeight is in twentieths of a point, so 200 is a 10-point font.
        hfont.FontHeight = 200
        hfont.FontName = "Arial"
        headerStyle.SetFont(hfont)


        row = Nothing
        row = sheet.CreateRow(1)
        ' Row height is in twips, so 1200 makes the header row 60 points tall for the wrapped
        ' captions.
        row.Height = 1200
        lCell = Nothing
        lCell = row.CreateCell(0)
        lCell.SetCellValue("收付对象")
        lCell.CellStyle = headerStyle

        lCell = Nothing
        lCell = row.CreateCell(1)
        lCell.SetCellValue("费用金额")
        lCell.CellStyle = headerStyle

        lCell = Nothing
        lCell = row.CreateCell(2)
        lCell.SetCellValue("应收/应付")
        lCell.CellStyle = headerStyle

        lCell = Nothing
        lCell = row.CreateCell(3)
        lCell.SetCellValue("利润中心")
        lCell.CellStyle = headerStyle

        lCell = Nothing
        lCell = row.CreateCell(4)
        lCell.SetCellValue("JOBNO")
        lCell.CellStyle = headerStyle

        ' Data cells use this style: centered, wrapped text and the same font settings as the
        ' header, but without borders.
        Dim headerStyle1 As ICellStyle = oWork.CreateCellStyle()
        Dim hfont1 As IFont = oWork.CreateFont()
        headerStyle1.Alignment = HorizontalAlignment.CENTER
        headerStyle1.VerticalAlignment = VerticalAlignment.CENTER
        headerStyle1.WrapText = True
        hfont1.Boldweight = 32767
        hfont1.FontHeight = 200
        hfont1.FontName = "Arial"
        headerStyle1.SetFont(hfont1)

        Dim strField As String = ""
        strField = "select MTObject.ObjectNameC,"
        ' The amount is converted with the exchange rate, and a rate that is zero or negative
        ' yields 0. For example, 100 at rate 6.5 gives 650, and 100 at rate 0 gives 0.
        strField = strField & "TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end),SvcAccount.CreditDebitType,MTProfitCenter.ProfitCenterNameC,SvcHBill.MasterCode "
        strField = strField & " from SvcAccount left join SvcHBill on SvcHBill.HBillID =SvcAccount.HBillID  left join MTObject on MTObject.ObjectNo = SvcAccount.FeeObjectNo left join MTProfitCenter on MTProfitCenter.ProfitCenterNo = SvcAccount.Costcenter "
        ' Keeps only rows whose ObjTypeIdx has bit 12 (value 4096) set, so 4100 (4096 + 4) passes
        ' and 4 does not. The appended filter text must therefore continue this WHERE clause.
        strField = strField & "where SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0  And (ObjTypeIdx & Power(2,12))!=0 and SvcAccount.InnerFeeType=0 and SvcAccount.AccountType<>3 "
        strField = strField & strAttSQL

        Dim ndt As DataTable
        ndt = G_objService.DB_ExecSelectSQLTable(strField, False)
        Dim nCreditStyle As ICellStyle = oWork.CreateCellStyle()
        ' Shows the converted amount with two decimals, so 650 is displayed as 650.00.
        nCreditStyle.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00") '设置数字格式
        Try
            Dim nRow As Integer = 0
            For nRow = 0 To ndt.Rows.Count - 1
                ' Data rows start at sheet row 2, below the title and the header. An empty result
                ' leaves only those two rows.
                row = sheet.CreateRow(nRow + 2)
                row.Height = 800
                lCell = Nothing
                lCell = row.CreateCell(0)
                lCell.SetCellValue(ndt.Rows(nRow).Item(0).ToString)
                lCell.CellStyle = headerStyle1

                lCell = Nothing
                lCell = row.CreateCell(1)
                ' A null amount leaves the cell empty but still applies the numeric style.
                If Not IsDBNull(ndt.Rows(nRow).Item(1)) Then lCell.SetCellValue(Convert.ToDouble(ndt.Rows(nRow).Item(1)))
                lCell.CellStyle = nCreditStyle

                lCell = Nothing
                lCell = row.CreateCell(2)
                lCell.SetCellValue(ndt.Rows(nRow).Item(2).ToString)
                lCell.CellStyle = headerStyle1

                lCell = Nothing
                lCell = row.CreateCell(3)
                lCell.SetCellValue(ndt.Rows(nRow).Item(3).ToString)
                lCell.CellStyle = headerStyle1

                lCell = Nothing
                lCell = row.CreateCell(4)
                lCell.SetCellValue(ndt.Rows(nRow).Item(4).ToString)
                lCell.CellStyle = headerStyle1
            Next
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            ' After logging, the error is rethrown to the caller, so a partly filled sheet is
            ' never sent from here.
            Throw (ex)
        End Try
        ' This clears only the local reference, and the sheet stays in the workbook.
        sheet = Nothing
    End Sub

    ''' <summary>
    ''' Maps codes 0 to 15 to three-letter currency codes. Any other value returns an empty string.
    ''' </summary>
    Public Function GetCurr(lnum As Integer) As String
        Dim lcurrno As String = ""
        Select Case lnum
            Case 0
                lcurrno = "RMB"
            Case 1
                lcurrno = "USD"
            Case 2
                lcurrno = "HKD"
            Case 3
                lcurrno = "EUR"
            Case 4
                lcurrno = "JPY"
            Case 5
                lcurrno = "GBP"
            Case 6
                lcurrno = "AUD"
            Case 7
                lcurrno = "SGD"
            Case 8
                lcurrno = "TWD"
            Case 9
                lcurrno = "CHF"
            Case 10
                lcurrno = "SEK"
            Case 11
                lcurrno = "DKK"
            Case 12
                lcurrno = "CAD"
            Case 13
                lcurrno = "ZAR"
            Case 14
                lcurrno = "NZD"
            Case 15
                lcurrno = "NOK"
        End Select
        GetCurr = lcurrno
    End Function

End Class
