Imports System
Imports System.Text
Imports System.Web.HttpUtility
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.POIFS.FileSystem
Imports NPOI.HSSF.Extractor
''' <summary>
''' Builds an Excel 97 (.xls) workbook from one SQL filter and sends it to the browser as a file
''' download. Page_Load decodes two request values into a single filter string and hands that string
''' and one shared workbook to ImPortExcel first, then to ImPortACCExl, so the summary sheet comes
''' before the detail sheet. Each builder appends the filter directly after its own fixed WHERE
''' conditions, so the filter must be a fragment that continues a WHERE clause (for example starting
''' with " and "). In the summary query a GROUP BY follows the filter, so the filter cannot carry
''' its own GROUP BY or ORDER BY. GetCurr turns numeric currency codes into the text shown on the
''' detail sheet.
''' </summary>
Public Class TsManagementExl
    Inherits AWWebSvrCtl.SysPageBase
    Public lSql As String
    ''' <summary>
    ''' Holds the "StrSQL" request value after SB_CheckAttSQL; it is appended after the decoded
    ''' match filter.
    ''' </summary>
    Public lTSQL As String
    ''' <summary>
    ''' The whole export happens during Load: build the filter, fill both sheets in order, then
    ''' stream the workbook.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        Dim oHSSFWorkbook As New HSSFWorkbook
        lSql = G_objService.SB_Base64Decode(Request("MatchSQL"))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))
        Dim strFilter As String
        ' No separator is inserted between the two parts, so each part must begin with its own
        ' connector such as " and ".
        strFilter = G_objService.SB_CheckAttSQL(UrlDecode(lSql)) & lTSQL
        ' Sheets are indexed in creation order, so this call makes the summary sheet sheet 0 and
        ' the next call makes the detail sheet sheet 1.
        ImPortExcel(strFilter, oHSSFWorkbook)
        ImPortACCExl(strFilter, oHSSFWorkbook)

        Dim strFileName = "已关job应付出库管理费.xls"
        If oHSSFWorkbook Is Nothing Then
        Else
            Try
                Response.Clear()
                Response.ContentType = "application/x-excel"
                Response.ContentEncoding = Encoding.GetEncoding("GB2312")
                ' The file name is URL-encoded as UTF-8 so the Chinese name reaches the browser's
                ' Content-Disposition header intact.
                Response.AddHeader("Content-Disposition", "attachment;filename=" & UrlEncode(strFileName, System.Text.Encoding.UTF8))
                ' Serializes the complete workbook into the response as binary bytes;
                ' ContentEncoding only affects text writes, not these bytes.
                oHSSFWorkbook.Write(Response.OutputStream)
                Response.Flush()
                ' After the flush, suppressing content keeps the page's own rendered markup from
                ' being appended to the downloaded file.
                Response.SuppressContent = True
            Catch ex As Exception
                ' Failures while streaming are only logged here and not rethrown, so the client
                ' may receive a partial file. Exceptions from the two sheet builders are raised
                ' outside this Try and escape Page_Load.
                G_objService.Sys_WriteDebug("ex", ex.Message)
            End Try
            oHSSFWorkbook = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Builds the summary sheet: a title in row 0 merged over columns A:B, a header in row 1, one
    ''' row per profit center starting at row 2, and a total row directly under the last data row.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim sheet = oWork.CreateSheet("已关job应付出库管理费")
        Dim row = sheet.CreateRow(0)
        ' Row height is in twips (1/20 point): 30 * 64 = 1920 twips, which is 96 pt.
        row.Height = 30 * 64 '标题行的高
        Dim TitleStycle = oWork.CreateCellStyle()
        TitleStycle.Alignment = HorizontalAlignment.Center '横向居中
        TitleStycle.VerticalAlignment = VerticalAlignment.Center '纵向居中
        TitleStycle.WrapText = True
        Dim font = oWork.CreateFont()
        font.Boldweight = Short.MaxValue
        ' FontHeight is also in 1/20 point: 18 * 15 = 270, which is 13.5 pt.
        font.FontHeight = 18 * 15
        font.FontName = "Arial Black"
        TitleStycle.SetFont(font)
        ' Column width is in 1/256 of a character: 50 * 180 = 9000, which is about 35 characters.
        sheet.SetColumnWidth(0, 50 * 180) '设置列宽
        sheet.SetColumnWidth(1, 50 * 180)
        Dim oTable As DataTable
        ' Selects the earliest and latest MakingDate among bills that match the same base
        ' conditions and filter as the summary queries below.
        oTable = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MakingDate),MAX(SvcHBill.MakingDate) from SvcHBill left join SvcAccount on SvcHBill.HBillID=SvcAccount.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo=SvcAccount.Costcenter where SvcAccount.CreditDebitType=0 and SvcAccount.ConfirmFlag=1  and (svcaccount.TotalFeeAmount-svcaccount.OverFeeAmount)>0    and SvcAccount.AccountType<>3 and InnerFeeType<>2 and SvcHBill.MBLCloseFlag=1 " & strAttSQL, False)
        ' Merges row 0, columns 0 to 1, so the title spans both summary columns.
        sheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 1))
        Dim cell = row.CreateCell(0)
        cell.SetCellValue("海外代理应收应付未销")
        cell.CellStyle = TitleStycle
        ' Freezes the first two columns and the first two rows (title and header), so they stay
        ' visible while scrolling; the lower-right pane starts scrolled to column 2, row 2.
        sheet.CreateFreezePane(2, 2, 2, 2)
        Dim titleBordeStycle = oWork.CreateCellStyle()
        Dim font2 = oWork.CreateFont()
        titleBordeStycle.Alignment = HorizontalAlignment.Center '横向居中
        titleBordeStycle.VerticalAlignment = VerticalAlignment.Center '纵向居中
        titleBordeStycle.WrapText = True
        titleBordeStycle.BorderBottom = BorderStyle.Medium
        titleBordeStycle.BorderLeft = BorderStyle.Medium
        titleBordeStycle.BorderTop = BorderStyle.Medium
        titleBordeStycle.BorderRight = BorderStyle.Medium
        font2.Boldweight = Short.MaxValue
        ' 10 * 20 = 200, which is a 10 pt header font.
        font2.FontHeight = 10 * 20
        font2.FontName = "Arial"
        titleBordeStycle.SetFont(font2)
        row = Nothing
        row = sheet.CreateRow(1)
        row.Height = 20 * 60
        cell = Nothing
        cell = row.CreateCell(0)
        cell.SetCellValue("利润中心")
        cell.CellStyle = titleBordeStycle
        cell = Nothing
        cell = row.CreateCell(1)
        cell.SetCellValue("汇总")
        cell.CellStyle = titleBordeStycle
        Dim strSQLG As String
        ' Per-profit-center total. Only FeeTypeNo 281 contributes, converted by ExchangeRate when
        ' the rate is positive and by 1 otherwise. For example, an amount of 100 at rate 6.5 adds
        ' 650, and at rate 0 it adds 100. Centers that have only other fee types still appear,
        ' with 0.
        strSQLG = "select MTProfitCenter.ProfitCenterNameC, sum(case when SvcAccount.FeeTypeNo=281 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end) moneys from SvcHBill "
        strSQLG = strSQLG & " left join SvcAccount on SvcHBill.HBillID=SvcAccount.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo=SvcAccount.Costcenter  "
        strSQLG = strSQLG & " where SvcAccount.CreditDebitType=0 and SvcAccount.ConfirmFlag=1 and (svcaccount.TotalFeeAmount-svcaccount.OverFeeAmount)>0    and SvcAccount.AccountType<>3 and InnerFeeType<>2 and SvcHBill.MBLCloseFlag=1  "
        strSQLG = strSQLG & strAttSQL
        ' GROUP BY comes after the filter, so the filter must not end the WHERE clause with its
        ' own grouping or ordering. Grouping by name merges centers that share a name, and with no
        ' ORDER BY the row order is up to the database.
        strSQLG = strSQLG & " group by ProfitCenterNameC"
        Dim titleValueStycle = oWork.CreateCellStyle()
        Dim valueFont = oWork.CreateFont()
        titleValueStycle.Alignment = HorizontalAlignment.Center '横向居中
        titleValueStycle.VerticalAlignment = VerticalAlignment.Center '纵向居中
        titleValueStycle.WrapText = True
        valueFont.Boldweight = Short.MaxValue
        valueFont.FontHeight = 10 * 20
        valueFont.FontName = "Arial"
        titleValueStycle.SetFont(valueFont)

        Dim moneyValueStycle = oWork.CreateCellStyle()
        ' Built-in format "0.00" shows numeric cell values with two decimals.
        moneyValueStycle.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")

        Try
            Dim oTableG As DataTable
            oTableG = G_objService.DB_ExecSelectSQLTable(strSQLG, False)
            Dim i As Integer = 0
            Dim strSQLM As String = "select '', sum(case when SvcAccount.FeeTypeNo=281 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end) moneys from SvcHBill "
            strSQLM = strSQLM & " left join SvcAccount on SvcHBill.HBillID=SvcAccount.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo=SvcAccount.Costcenter  "
            strSQLM = strSQLM & " where SvcAccount.CreditDebitType=0 and SvcAccount.ConfirmFlag=1  and (svcaccount.TotalFeeAmount-svcaccount.OverFeeAmount)>0     and SvcAccount.AccountType<>3 and InnerFeeType<>2 and SvcHBill.MBLCloseFlag=1  "
            strSQLM = strSQLM & strAttSQL
            Dim oTableM As DataTable
            oTableM = G_objService.DB_ExecSelectSQLTable(strSQLM, False)
            Dim m As Integer = 0
            ' If the grouped query returns no rows the loop never runs, so no total row is written
            ' and the sheet keeps only its title and header.
            For i = 0 To oTableG.Rows.Count - 1
                row = sheet.CreateRow(i + 2)
                row.Height = 20 * 40
                cell = Nothing
                cell = row.CreateCell(0)
                cell.SetCellValue(oTableG.Rows(i)(0).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(1)
                cell.SetCellValue(G_objService.SB_MyVal(oTableG.Rows(i)(1).ToString))
                cell.CellStyle = moneyValueStycle

                ' The total row is added only on the last iteration, at i + 3. For example, with 3
                ' centers the data go to rows 2, 3 and 4 and the total goes to row 5.
                If i = oTableG.Rows.Count - 1 Then
                    row = sheet.CreateRow(i + 3)
                    row.Height = 20 * 40
                    cell = Nothing
                    cell = row.CreateCell(0)
                    cell.SetCellValue("合计")
                    cell.CellStyle = titleValueStycle

                    cell = Nothing
                    cell = row.CreateCell(1)
                    cell.SetCellValue(G_objService.SB_MyVal(oTableM.Rows(0)(1).ToString))
                    cell.CellStyle = moneyValueStycle
                End If
            Next

        Catch ex As Exception
            ' Logs the message and rethrows, so Page_Load stops before any bytes are streamed.
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        sheet = Nothing
    End Sub

    ''' <summary>
    ''' Builds the detail sheet: one row per matching account line across 24 columns (0 to 23), with
    ''' the header in row 1 and data from row 2.
    ''' </summary>
    Public Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim sheet = oWork.CreateSheet("费用详情表")
        Dim row = sheet.CreateRow(0)
        Dim style = oWork.CreateCellStyle()
        Dim font = oWork.CreateFont()
        ' This dotted-border style is applied only to the title cell.
        style.BorderTop = BorderStyle.Dotted
        style.BorderBottom = BorderStyle.Dotted
        style.BorderLeft = BorderStyle.Dotted
        style.BorderRight = BorderStyle.Dotted
        style.VerticalAlignment = VerticalAlignment.Center
        ' The title merge spans columns 0 to 6 only, not all 24 data columns.
        sheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 6))
        Dim cell = row.CreateCell(0)
        cell.SetCellValue("费用数据明细表")
        cell.CellStyle = style
        '设置列宽
        sheet.SetColumnWidth(0, 45 * 100)
        sheet.SetColumnWidth(1, 45 * 100)
        sheet.SetColumnWidth(2, 45 * 100)
        sheet.SetColumnWidth(3, 45 * 100)
        sheet.SetColumnWidth(4, 45 * 100)
        sheet.SetColumnWidth(5, 45 * 100)
        sheet.SetColumnWidth(6, 45 * 100)
        sheet.SetColumnWidth(7, 45 * 100)
        sheet.SetColumnWidth(8, 45 * 100)
        sheet.SetColumnWidth(9, 45 * 100)
        sheet.SetColumnWidth(10, 45 * 100)
        sheet.SetColumnWidth(11, 45 * 100)
        sheet.SetColumnWidth(12, 45 * 100)
        sheet.SetColumnWidth(13, 45 * 100)
        sheet.SetColumnWidth(14, 45 * 100)
        sheet.SetColumnWidth(15, 45 * 100)
        sheet.SetColumnWidth(16, 45 * 100)
        sheet.SetColumnWidth(17, 45 * 100)
        sheet.SetColumnWidth(18, 45 * 100)
        sheet.SetColumnWidth(19, 45 * 100)
        sheet.SetColumnWidth(20, 45 * 100)
        sheet.SetColumnWidth(21, 45 * 100)
        sheet.SetColumnWidth(22, 45 * 100)
        sheet.SetColumnWidth(23, 45 * 100)

        Dim titleStycle = oWork.CreateCellStyle()
        Dim font2 = oWork.CreateFont()
        titleStycle.Alignment = HorizontalAlignment.Center '横向居中
        titleStycle.VerticalAlignment = VerticalAlignment.Center '纵向居中
        titleStycle.WrapText = True
        titleStycle.BorderBottom = BorderStyle.Medium
        titleStycle.BorderLeft = BorderStyle.Medium
        titleStycle.BorderTop = BorderStyle.Medium
        titleStycle.BorderRight = BorderStyle.Medium
        font2.Boldweight = Short.MaxValue
        font2.FontHeight = 10 * 20
        font2.FontName = "Arial"
        titleStycle.SetFont(font2)
        row = Nothing
        row = sheet.CreateRow(1)
        row.Height = 20 * 60
        cell = Nothing
        cell = row.CreateCell(0)
        cell.SetCellValue("工作号")
        cell.CellStyle = titleStycle
        cell = Nothing
        cell = row.CreateCell(1)
        cell.SetCellValue("业务时间")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(2)
        cell.SetCellValue("月份")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(3)
        cell.SetCellValue("结算单位")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(4)
        cell.SetCellValue("币种")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(5)
        cell.SetCellValue("已核销金额")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(6)
        cell.SetCellValue("未核销金额")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(7)
        cell.SetCellValue("接单分公司")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(8)
        cell.SetCellValue("操作分公司")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(9)
        cell.SetCellValue("利润中心")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(10)
        cell.SetCellValue("业务部门")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(11)
        cell.SetCellValue("操作部门")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(12)
        cell.SetCellValue("税务发票号")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(13)
        cell.SetCellValue("对账日期")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(14)
        cell.SetCellValue("开票日期")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(15)
        cell.SetCellValue("核销日期")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(16)
        cell.SetCellValue("核销单编号")
        cell.CellStyle = titleStycle
        cell = Nothing
        cell = row.CreateCell(17)
        cell.SetCellValue("费用名称")
        cell.CellStyle = titleStycle
        cell = Nothing
        cell = row.CreateCell(18)
        cell.SetCellValue("应收")
        cell.CellStyle = titleStycle
        cell = Nothing
        cell = row.CreateCell(19)
        cell.SetCellValue("应付")
        cell.CellStyle = titleStycle
        cell = Nothing
        cell = row.CreateCell(20)
        cell.SetCellValue("本位币应收")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(21)
        cell.SetCellValue("本位币应付")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(22)
        cell.SetCellValue("锁定日期")
        cell.CellStyle = titleStycle

        cell = Nothing
        cell = row.CreateCell(23)
        cell.SetCellValue("备注")
        cell.CellStyle = titleStycle


        Dim titleValueStycle = oWork.CreateCellStyle()
        Dim valueFont = oWork.CreateFont()
        titleValueStycle.Alignment = HorizontalAlignment.Center '横向居中
        titleValueStycle.VerticalAlignment = VerticalAlignment.Center '纵向居中
        titleValueStycle.WrapText = True
        valueFont.Boldweight = Short.MaxValue
        valueFont.FontHeight = 10 * 20
        valueFont.FontName = "Arial"
        titleValueStycle.SetFont(valueFont)
        Dim strSQL As String
        ' The select order must match header columns 0 to 23, because the loop below copies query
        ' column n into cell n. The date is ETDDate when ImExType is 0, otherwise MakingDate when
        ' airseatype is 3, otherwise ETADate. Style 23 gives yyyy-mm-dd, and taking the left 7
        ' characters of style 21 gives yyyy-mm for the month column.
        strSQL = "select MasterCode,Convert(varchar(100),(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),23),left(convert(varchar,(case when svchbill.ImExType =0 then svchbill.ETDDate when svchbill.airseatype=3 then svchbill.MakingDate else svchbill. ETADate end),21),7),obj.ObjectNameC, SvcAccount.CurrencyType,  (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC,cosse.SectionNameC, MTSection.SectionNameC,ses.SectionNameC, SvcAccount.InvoiceCode, SvcAccount.FinOverDate, SvcAccount.PrintDate, SvcAccount.OverDate,dbo.Fun_FMSFinvoercode(SvcAccount.AccountID) , MTFeeType.FeeTypeNameC, "
        ' Columns 18 to 21 split TotalFeeAmount into receivable (CreditDebitType 1) and payable
        ' (0), both as raw amounts and converted by ExchangeRate (a rate of 0 or less counts as
        ' 1). The WHERE clause keeps only type 0, so the receivable columns come out 0 on every
        ' row.
        strSQL = strSQL & "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end),"
        ' The inner join to SvcOrderCustomer drops bills with no matching order customer. The left
        ' join to SvcOrderFee yields one output row per matching fee row, so an account with
        ' several fee rows appears several times.
        strSQL = strSQL & " SvcHBill.MBLClosedate,SvcOrderFee.OrderFeeNote from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        strSQL = strSQL & "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTSection cosse on cosse.SectionNo=svcaccount.Costcenter"
        ' Adds DeleteFlag not 1 and HBillID greater than 0 to the summary's base conditions, so
        ' this detail set can differ from the set the summary totals.
        strSQL = strSQL & " where  SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 and SvcAccount.CreditDebitType=0 and SvcAccount.ConfirmFlag=1 and (svcaccount.TotalFeeAmount-svcaccount.OverFeeAmount)>0    and SvcAccount.AccountType<>3 and InnerFeeType<>2 and SvcHBill.MBLCloseFlag=1 "
        strSQL = strSQL & strAttSQL

        Dim oTable As DataTable
        ' The query runs outside the Try below, so a query error propagates without the
        ' "SvcImportExcel" debug log.
        oTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        Dim moneyValueStycle = oWork.CreateCellStyle()
        moneyValueStycle.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Try
            ' Data rows start at i + 2, below the header; an empty result leaves only the title
            ' and header.
            For i As Integer = 0 To oTable.Rows.Count - 1
                row = sheet.CreateRow(i + 2)
                row.Height = 20 * 40
                cell = Nothing
                cell = row.CreateCell(0)
                cell.SetCellValue(oTable.Rows(i)(0).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(1)
                cell.SetCellValue(oTable.Rows(i)(1).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(2)
                cell.SetCellValue(oTable.Rows(i)(2).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(3)
                cell.SetCellValue(oTable.Rows(i)(3).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(4)
                ' CInt of the text value: a null CurrencyType becomes "", and CInt("") throws,
                ' which the Catch logs and rethrows. Codes outside 0 to 15 show as an empty cell
                ' through GetCurr.
                cell.SetCellValue(GetCurr(CInt(oTable.Rows(i)(4).ToString)))
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(5)
                ' Amounts are written as text from ToString, so Excel shows them as strings
                ' formatted by the server rather than as numbers.
                cell.SetCellValue(oTable.Rows(i)(5).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(6)
                cell.SetCellValue(oTable.Rows(i)(6).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(7)
                cell.SetCellValue(oTable.Rows(i)(7).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(8)
                cell.SetCellValue(oTable.Rows(i)(8).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(9)
                cell.SetCellValue(oTable.Rows(i)(9).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(10)
                cell.SetCellValue(oTable.Rows(i)(10).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(11)
                cell.SetCellValue(oTable.Rows(i)(11).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(12)
                cell.SetCellValue(oTable.Rows(i)(12).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(13)
                ' Date columns also go in as ToString text, so their format follows the server
                ' culture.
                cell.SetCellValue(oTable.Rows(i)(13).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(14)
                cell.SetCellValue(oTable.Rows(i)(14).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(15)
                cell.SetCellValue(oTable.Rows(i)(15).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(16)
                cell.SetCellValue(oTable.Rows(i)(16).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(17)
                cell.SetCellValue(oTable.Rows(i)(17).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(18)
                cell.SetCellValue(oTable.Rows(i)(18).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(19)
                cell.SetCellValue(oTable.Rows(i)(19).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(20)
                cell.SetCellValue(oTable.Rows(i)(20).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(21)
                cell.SetCellValue(oTable.Rows(i)(21).ToString)
                cell.CellStyle = titleValueStycle

                cell = Nothing
                cell = row.CreateCell(22)
                cell.SetCellValue(oTable.Rows(i)(22).ToString)
                cell.CellStyle = titleValueStycle
                cell = Nothing
                cell = row.CreateCell(23)
                cell.SetCellValue(oTable.Rows(i)(23).ToString)
                cell.CellStyle = titleValueStycle
            Next
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        sheet = Nothing
    End Sub
    ''' <summary>
    ''' Maps currency codes 0 to 15 to ISO currency codes, such as 1 to "USD" and 15 to "NOK". Any
    ''' other value returns "" because no Case matches.
    ''' </summary>
    Public Function GetCurr(ByVal lnum As Integer) As String
        Dim rtnBankAcct As String = ""
        Select Case lnum
            Case 0
                rtnBankAcct = "RMB"
            Case 1
                rtnBankAcct = "USD"
            Case 2
                rtnBankAcct = "HKD"
            Case 3
                rtnBankAcct = "EUR"
            Case 4
                rtnBankAcct = "JPY"
            Case 5
                rtnBankAcct = "GBP"
            Case 6
                rtnBankAcct = "AUD"
            Case 7
                rtnBankAcct = "SGD"
            Case 8
                rtnBankAcct = "TWD"
            Case 9
                rtnBankAcct = "CHF"
            Case 10
                rtnBankAcct = "SEK"
            Case 11
                rtnBankAcct = "DKK"
            Case 12
                rtnBankAcct = "CAD"
            Case 13
                rtnBankAcct = "ZAR"
            Case 14
                rtnBankAcct = "NZD"
            Case 15
                rtnBankAcct = "NOK"
        End Select
        Return rtnBankAcct
    End Function
End Class
