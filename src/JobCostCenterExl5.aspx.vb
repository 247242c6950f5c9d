Imports AWSysBase
Imports System
Imports System.Web
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports NPOI.HSSF.UserModel
Imports NPOI.HPSF
Imports NPOI.POIFS
Imports NPOI.Util
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Partial Class JobCostCenterExl5
    Inherits AWWebSvrCtl.SysPageBase

    Public lSql As String
    Public lTSQL As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Response.Write("<script>window.close();</script>")

        '创建Execl
        Dim oWork As New HSSFWorkbook()
        Dim strSQL As String

        lSql = G_objService.SB_CheckAttSQL(System.Web.HttpUtility.UrlDecode(Request("MatchSQL")))
        lTSQL = G_objService.SB_CheckAttSQL(Request("StrSQL"))

        strSQL = lSql + lTSQL

        G_objService.Sys_WriteDebug("aaa", lSql)

        '获取各个工作表
        ImPortExcel(strSQL, oWork)

        '获取各个工作表
        ImPortACCExl(strSQL, oWork)

        '获取各个工作表
        ImPortCurExl(strSQL, oWork)

        Dim filename As String = "海外应收款.xls"
        If oWork Is Nothing Then

            Exit Sub
        End If
        Try
            '导出

            Response.Clear()

            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            Response.AddHeader("Content-Disposition", "attachment;filename=" + HttpUtility.UrlEncode(filename, System.Text.Encoding.UTF8))
            oWork.Write(Response.OutputStream)
            Response.Flush()
            Response.SuppressContent = True
        Catch ex As Exception
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        oWork = Nothing
        Response.Write("<script>parent.G_DialogClose();</script>")
    End Sub

    '上个月应收账款
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim oDataTable As DataTable
        Dim strSQL As String
        Dim lr As Integer
        strSQL = " select distinct SvcAccount.CurrencyType from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where "
        strSQL += " SvcAccount.CreditDebitType=1  and SvcHBill.MakingDate>='2018-10-01'   "
        strSQL = strSQL + " and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2   "
        strSQL = strSQL + "and SvcAccount.lockfeedate > '2000-01-01'"
        strSQL = strSQL + "and SvcAccount.CurrencyType <> 0"
        strSQL = strSQL + "and SvcAccount.OverFlag <> 1"
        strSQL = strSQL + strAttSQL
        oDataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        If oDataTable.Rows.Count > 0 Then
            For r = 0 To oDataTable.Rows.Count - 1

                Dim oSheet As ISheet
                Dim oRow As IRow
                Dim titleStyle As ICellStyle
                Dim titleFont As IFont
                Dim cellStyle As ICellStyle

                oSheet = oWork.CreateSheet(GetCurr(G_objService.SB_MyVal(oDataTable.Rows(r)(0).ToString())))
                oRow = oSheet.CreateRow(0)
                oRow.Height = 960
                '标题行4700/20
                titleStyle = oWork.CreateCellStyle()
                titleStyle.Alignment = HorizontalAlignment.Center
                titleStyle.VerticalAlignment = VerticalAlignment.Center
                titleStyle.WrapText = True
                titleFont = oWork.CreateFont()
                titleFont.Boldweight = &H7FFF
                titleFont.FontHeight = 270
                titleFont.FontName = "Arial Black"
                titleStyle.SetFont(titleFont)

                Dim strSQLT As String

                strSQLT = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"
                strSQLT = strSQLT + "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
                strSQLT = strSQLT + "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcAccount.CreditDebitType=1 "
                strSQLT = strSQLT + "     and SvcAccount.InnerFeeType<>2 "
                strSQLT = strSQLT + "  and SvcAccount.AccountType=2    and SvcHBill.MakingDate>='2018-10-01' and SvcAccount.CurrencyType='" + oDataTable.Rows(r)(0).ToString() + "'" + strAttSQL
                strSQLT = strSQLT + "and SvcAccount.lockfeedate > '2000-01-01'" '账单锁费日
                strSQLT = strSQLT + "and SvcAccount.OverFlag <> 1" + strAttSQL


                Dim oDataTableT As DataTable
                oDataTableT = G_objService.DB_ExecSelectSQLTable(strSQLT, False)

                If oDataTableT.Rows.Count > 0 Then
                    Dim lc As Integer
                    For lc = 0 To oDataTableT.Rows.Count + 2
                        oSheet.SetColumnWidth(lc, 4500)
                    Next
                End If
                Dim minMaxTable As DataTable
                minMaxTable = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MakingDate),MAX(SvcHBill.MakingDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcAccount.OverFlag=0 and Svchbill.MBLCloseFlag=1 and SvcAccount.CreditDebitType=1   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2   and SvcHBill.MakingDate>='2018-10-01' and svcaccount.CurrencyType='" + oDataTable.Rows(r)(0).ToString() + "'" + strAttSQL, False)
                oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, oDataTableT.Rows.Count + 2))
                Dim title As ICell
                title = oRow.CreateCell(0)
                title.SetCellValue("海外应收款")
                title.CellStyle = titleStyle
                oSheet.CreateFreezePane(2, 2, 2, 2)

                Dim titleHeadStyle As ICellStyle
                Dim titleHeadFont As IFont
                titleHeadStyle = oWork.CreateCellStyle()
                titleHeadFont = oWork.CreateFont()
                titleHeadStyle.Alignment = HorizontalAlignment.Center
                titleHeadStyle.VerticalAlignment = VerticalAlignment.Center
                titleHeadStyle.WrapText = True
                titleHeadStyle.BorderBottom = BorderStyle.Medium
                titleHeadStyle.BorderLeft = BorderStyle.Medium
                titleHeadStyle.BorderTop = BorderStyle.Medium
                titleHeadStyle.BorderRight = BorderStyle.Medium
                titleHeadFont.Boldweight = &H7FFF
                titleHeadFont.FontHeight = 200
                titleHeadFont.FontName = "Arial"
                titleHeadStyle.SetFont(titleHeadFont)

                oRow = Nothing
                oRow = oSheet.CreateRow(1)
                oRow.Height = 1200
                title = Nothing
                title = oRow.CreateCell(0)
                title.SetCellValue("利润中心")
                title.CellStyle = titleHeadStyle
                title = Nothing
                title = oRow.CreateCell(1)
                title.SetCellValue("币种")
                title.CellStyle = titleHeadStyle
                Dim strShowDateSum As String
                strShowDateSum = ""
                If oDataTableT.Rows.Count > 0 Then
                    Dim lc As Integer
                    For lc = 0 To oDataTableT.Rows.Count - 1
                        Dim shData As String
                        shData = ""
                        If G_objService.SB_MyVal(oDataTableT.Rows(lc)(1)) < 10 Then
                            shData = G_objService.SB_MyVal(oDataTableT.Rows(lc)(0).ToString()) & "0" & G_objService.SB_MyVal(oDataTableT.Rows(lc)(1).ToString())
                        Else
                            shData = G_objService.SB_MyVal(oDataTableT.Rows(lc)(0).ToString()) & "" & G_objService.SB_MyVal(oDataTableT.Rows(lc)(1).ToString())
                        End If
                        strShowDateSum = strShowDateSum & "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(oDataTableT.Rows(lc)(0).ToString()) & " and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(oDataTableT.Rows(lc)(1).ToString()) & " then (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) else 0 end),"
                        title = Nothing
                        title = oRow.CreateCell(lc + 2)
                        title.SetCellValue(shData)
                        title.CellStyle = titleHeadStyle
                    Next
                End If
                title = Nothing
                title = oRow.CreateCell(oDataTableT.Rows.Count + 2)
                title.SetCellValue("合计")
                title.CellStyle = titleHeadStyle
                Dim strSQLDy As String

                strSQLDy = "select MTProfitCenter.ProfitCenterNameC,SvcAccount.CurrencyType," + strShowDateSum
                strSQLDy = strSQLDy + "sum(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
                strSQLDy = strSQLDy + "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcHBill.MakingDate>='2018-10-01' "
                strSQLDy = strSQLDy + " and SvcAccount.CreditDebitType=1    "
                strSQLDy = strSQLDy + "  and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2    and svcaccount.CurrencyType='" + oDataTable.Rows(r)(0).ToString() + "'"
                strSQLDy = strSQLDy + "and SvcAccount.lockfeedate > '2000-01-01'"
                strSQLDy = strSQLDy + "and SvcAccount.OverFlag <> 1"
                strSQLDy = strSQLDy + strAttSQL
                strSQLDy = strSQLDy + "  group by ProfitCenterNameC,SvcAccount.CurrencyType"

                Dim subHTStyle As ICellStyle
                Dim subHTFont As IFont
                subHTStyle = oWork.CreateCellStyle()
                subHTFont = oWork.CreateFont()
                subHTStyle.Alignment = HorizontalAlignment.Center
                subHTStyle.VerticalAlignment = VerticalAlignment.Center
                subHTStyle.WrapText = True
                subHTFont.Boldweight = &H7FFF
                subHTFont.FontHeight = 200
                subHTFont.FontName = "Arial"
                subHTStyle.SetFont(subHTFont)

                Dim subHTFormatNumFeeExl As ICellStyle
                subHTFormatNumFeeExl = oWork.CreateCellStyle()
                subHTFormatNumFeeExl.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
                Try
                    Dim oDataTable1 As DataTable
                    oDataTable1 = G_objService.DB_ExecSelectSQLTable(strSQLDy, False)
                    Dim rv As Integer
                    rv = 0
                    '新加的总计行
                    Dim strSQLLine As String
                    Dim oDataTableTotalLine As DataTable
                    strSQLLine = "select '',SvcAccount.CurrencyType," + strShowDateSum
                    strSQLLine = strSQLLine + "SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
                    strSQLLine = strSQLLine + " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcHBill.MakingDate>='2018-10-01' "
                    strSQLLine = strSQLLine + " and SvcAccount.CreditDebitType=1    and SvcAccount.InnerFeeType<>2 "
                    strSQLLine = strSQLLine + " and SvcAccount.AccountType=2    and svcaccount.CurrencyType='" + oDataTable.Rows(r)(0).ToString() + "'"
                    strSQLLine = strSQLLine + "and SvcAccount.lockfeedate > '2000-01-01'"
                    strSQLLine = strSQLLine + "and SvcAccount.OverFlag <> 1"
                    strSQLLine = strSQLLine + strAttSQL
                    strSQLLine = strSQLLine + " group by SvcAccount.CurrencyType"
                    oDataTableTotalLine = G_objService.DB_ExecSelectSQLTable(strSQLLine, False)

                    Dim iCountData As Integer = 0
                    If oDataTable1.Rows.Count > 0 Then
                        For rv = 0 To oDataTable1.Rows.Count - 1
                            oRow = oSheet.CreateRow(rv + 2)
                            oRow.Height = 800
                            title = Nothing
                            title = oRow.CreateCell(0)
                            title.SetCellValue(oDataTable1.Rows(rv)(0).ToString())
                            title.CellStyle = subHTStyle
                            title = Nothing
                            title = oRow.CreateCell(1)
                            title.SetCellValue(GetCurr(G_objService.SB_MyVal(oDataTable1.Rows(rv)(1).ToString())))
                            title.CellStyle = subHTStyle
                            If oDataTableT.Rows.Count > 0 Then
                                Dim lm As Integer
                                For lm = 0 To oDataTableT.Rows.Count - 1
                                    title = Nothing
                                    title = oRow.CreateCell(lm + 2)

                                    title.SetCellValue(G_objService.SB_MyVal(oDataTable1.Rows(rv)(lm + 2).ToString()))
                                    title.CellStyle = subHTFormatNumFeeExl
                                Next
                            End If
                            '合计
                            title = Nothing
                            title = oRow.CreateCell(oDataTableT.Rows.Count + 2)
                            title.SetCellValue(G_objService.SB_MyVal(oDataTable1.Rows(rv)(oDataTableT.Rows.Count + 2).ToString()))
                            title.CellStyle = subHTFormatNumFeeExl
                            '这里新增一行显示合计
                            If rv = oDataTable1.Rows.Count - 1 Then
                                oRow = oSheet.CreateRow(rv + 3)
                                oRow.Height = 800
                                title = Nothing
                                title = oRow.CreateCell(0)
                                title.SetCellValue("合计：")
                                title.CellStyle = subHTStyle
                                If oDataTableT.Rows.Count > 0 Then
                                    Dim lm As Integer
                                    For lm = 0 To oDataTableT.Rows.Count - 1
                                        title = Nothing
                                        title = oRow.CreateCell(lm + 2)

                                        title.SetCellValue(G_objService.SB_MyVal(oDataTableTotalLine.Rows(0)(lm + 2).ToString()))
                                        title.CellStyle = subHTFormatNumFeeExl
                                    Next
                                End If
                                '合计
                                title = Nothing
                                title = oRow.CreateCell(oDataTableT.Rows.Count + 2)
                                title.SetCellValue(G_objService.SB_MyVal(oDataTableTotalLine.Rows(0)(oDataTableT.Rows.Count + 2).ToString()))
                                title.CellStyle = subHTFormatNumFeeExl
                            End If
                        Next
                    End If
                Catch ex As Exception
                    G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
                    Throw ex
                End Try

                oSheet = Nothing
            Next
        End If
    End Sub

    Public Sub ImPortACCExl(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim oSheet As ISheet
        Dim oRow As IRow
        Dim title As ICell
        oSheet = oWork.CreateSheet("费用详情表")
        oRow = oSheet.CreateRow(0)
        '设置第一行单位名字
        Dim titletyyyStyle As ICellStyle
        Dim titletyyyFont As IFont
        titletyyyStyle = oWork.CreateCellStyle()
        titletyyyFont = oWork.CreateFont()
        titletyyyStyle.BorderTop = BorderStyle.Dotted
        titletyyyStyle.BorderBottom = BorderStyle.Dotted
        titletyyyStyle.BorderLeft = BorderStyle.Dotted
        titletyyyStyle.BorderRight = BorderStyle.Dotted
        titletyyyStyle.VerticalAlignment = VerticalAlignment.Center
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 6))
        title = oRow.CreateCell(0)
        title.SetCellValue("费用数据明细表")
        title.CellStyle = titletyyyStyle
        oSheet.SetColumnWidth(0, 4500)
        oSheet.SetColumnWidth(1, 4500)
        oSheet.SetColumnWidth(2, 4500)
        oSheet.SetColumnWidth(3, 4500)
        oSheet.SetColumnWidth(4, 4500)
        oSheet.SetColumnWidth(5, 4500)
        oSheet.SetColumnWidth(6, 4500)
        oSheet.SetColumnWidth(7, 4500)
        oSheet.SetColumnWidth(8, 4500)
        oSheet.SetColumnWidth(9, 4500)
        oSheet.SetColumnWidth(10, 4500)
        oSheet.SetColumnWidth(11, 4500)
        oSheet.SetColumnWidth(12, 4500)
        oSheet.SetColumnWidth(13, 4500)
        oSheet.SetColumnWidth(14, 4500)
        oSheet.SetColumnWidth(15, 4500)
        oSheet.SetColumnWidth(16, 4500)
        oSheet.SetColumnWidth(17, 4500)
        oSheet.SetColumnWidth(18, 4500)
        oSheet.SetColumnWidth(19, 4500)
        oSheet.SetColumnWidth(20, 4500)
        oSheet.SetColumnWidth(21, 4500)
        oSheet.SetColumnWidth(22, 4500)
        oSheet.SetColumnWidth(23, 4500)
        Dim titleStyle As ICellStyle
        Dim cellStyle As ICellStyle
        Dim titleFont As IFont
        titleStyle = oWork.CreateCellStyle()
        titleFont = oWork.CreateFont()
        titleStyle.Alignment = HorizontalAlignment.Center
        titleStyle.VerticalAlignment = VerticalAlignment.Center
        titleStyle.WrapText = True
        titleStyle.BorderBottom = BorderStyle.Medium
        titleStyle.BorderLeft = BorderStyle.Medium
        titleStyle.BorderTop = BorderStyle.Medium
        titleStyle.BorderRight = BorderStyle.Medium
        titleFont.Boldweight = &H7FFF
        titleFont.FontHeight = 200
        titleFont.FontName = "Arial"
        titleStyle.SetFont(titleFont)
        oRow = Nothing
        oRow = oSheet.CreateRow(1)
        oRow.Height = 1200
        title = Nothing
        title = oRow.CreateCell(0)
        title.SetCellValue("工作号")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(1)
        title.SetCellValue("制单时间")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(2)
        title.SetCellValue("制单月份")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(3)
        title.SetCellValue("结算单位")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(4)
        title.SetCellValue("币种")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(5)
        title.SetCellValue("已核销金额")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(6)
        title.SetCellValue("未核销金额")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(7)
        title.SetCellValue("接单分公司")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(8)
        title.SetCellValue("操作分公司")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(9)
        title.SetCellValue("利润中心")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(10)
        title.SetCellValue("业务部门")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(11)
        title.SetCellValue("操作部门")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(12)
        title.SetCellValue("税务发票号")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(13)
        title.SetCellValue("对账日期")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(14)
        title.SetCellValue("开票日期")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(15)
        title.SetCellValue("核销日期")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(16)
        title.SetCellValue("核销单编号")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(17)
        title.SetCellValue("费用名称")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(18)
        title.SetCellValue("应收")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(19)
        title.SetCellValue("应付")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(20)
        title.SetCellValue("本位币应收")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(21)
        title.SetCellValue("本位币应付")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(22)
        title.SetCellValue("锁费日期")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(23)
        title.SetCellValue("备注")
        title.CellStyle = titleStyle
        title = Nothing
        title = oRow.CreateCell(24)
        title.SetCellValue("账单类型")
        title.CellStyle = titleStyle


        Dim subHTStyle As ICellStyle
        Dim subHTFont As IFont
        subHTStyle = oWork.CreateCellStyle()
        subHTFont = oWork.CreateFont()
        subHTStyle.Alignment = HorizontalAlignment.Center
        subHTStyle.VerticalAlignment = VerticalAlignment.Center
        subHTStyle.WrapText = True
        subHTFont.Boldweight = &H7FFF
        subHTFont.FontHeight = 200
        subHTFont.FontName = "Arial"
        subHTStyle.SetFont(subHTFont)
        Dim oDataTable As DataTable
        Dim strSQL As String

        strSQL = "select MasterCode,convert(varchar,svchbill.MakingDate,23), left(convert(varchar, svchbill.MakingDate,21),7),"
        strSQL += "obj.ObjectNameC, SvcAccount.CurrencyType, (SvcAccount.OverFeeAmount), (SvcAccount.TotalFeeAmount - SvcAccount.OverFeeAmount), depno.DepartmentNameC, opdepno.DepartmentNameC, cosse.ProfitCenterNameC, MTSection.SectionNameC, ses.SectionNameC, SvcAccount.InvoiceCode,"
        strSQL += "( case  when SvcAccount.FinOverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.FinOverDate,120) else '' end) as 'finoverdate' , "
        strSQL += "( case  when SvcAccount.PrintDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.PrintDate,120) else '' end) as 'PrintDate' ,"
        strSQL += "( case  when SvcAccount.OverDate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcAccount.OverDate,120) else '' end) as 'OverDate',"
        strSQL += " dbo.Fun_FMSFinvoercode(SvcAccount.AccountID), MTFeeType.FeeTypeNameC, "
        strSQL += "(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount else 0 end),(case when SvcAccount.CreditDebitType=1 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),(case when SvcAccount.CreditDebitType=0 then SvcAccount.TotalFeeAmount*(case when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 0 end) else 0 end),"
        strSQL += "( case  when svcaccount.lockfeedate >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),svcaccount.lockfeedate,120) else '' end) as 'lockfeedates',"
        strSQL += " SvcOrderFee.OrderFeeNote,svcaccount.AccountType from  SvcHBill inner join SvcOrderCustomer on SvcOrderCustomer.OrderCustomerID =SvcHBill.OrderCustomerID inner join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID left join SvcOrderFee on SvcOrderFee.AccountID =SvcAccount.AccountID left join MTObject obj on obj.ObjectNo=svcaccount.FeeObjectNo "
        strSQL += "left join MTDepartment depno  on depno.DepartmentNo=SvcHBill.DepartmentNo left join MTDepartment opdepno on opdepno.DepartmentNo =SvcHBill.OPDepNo left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo left join MTFeeType on MTFeeType.FeeTypeNo =SvcAccount.FeeTypeNo  left join MTSection ses on ses.SectionNo =SvcHBill.SectionNo left join MTProfitCenter cosse on  cosse.ProfitCenterNo=svcaccount.Costcenter"
        strSQL += " where SvcHBill.MakingDate>='2018-10-01' and SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 and SvcAccount.CreditDebitType=1 "
        strSQL += "    and SvcAccount.InnerFeeType<>2 "
        strSQL += "  and SvcAccount.AccountType=2   "
        strSQL = strSQL + "and SvcAccount.lockfeedate > '2000-01-01'"
        strSQL = strSQL + "and SvcAccount.CurrencyType <> 0"
        strSQL = strSQL + "and SvcAccount.OverFlag <> 1"
        strSQL = strSQL + strAttSQL
        oDataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)
        Dim cellStyleNumExl As ICellStyle
        cellStyleNumExl = oWork.CreateCellStyle()
        cellStyleNumExl.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim r As Integer
        Try
            If oDataTable.Rows.Count > 0 Then
                For r = 0 To oDataTable.Rows.Count - 1
                    oRow = oSheet.CreateRow(r + 2)
                    oRow.Height = 800
                    title = Nothing
                    title = oRow.CreateCell(0)
                    title.SetCellValue(oDataTable.Rows(r)(0).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(1)
                    title.SetCellValue(oDataTable.Rows(r)(1).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(2)
                    title.SetCellValue(oDataTable.Rows(r)(2).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(3)
                    title.SetCellValue(oDataTable.Rows(r)(3).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(4)
                    title.SetCellValue(GetCurr(oDataTable.Rows(r)(4).ToString()))
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(5)
                    title.SetCellValue(oDataTable.Rows(r)(5).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(6)
                    title.SetCellValue(oDataTable.Rows(r)(6).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(7)
                    title.SetCellValue(oDataTable.Rows(r)(7).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(8)
                    title.SetCellValue(oDataTable.Rows(r)(8).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(9)
                    title.SetCellValue(oDataTable.Rows(r)(9).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(10)
                    title.SetCellValue(oDataTable.Rows(r)(10).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(11)
                    title.SetCellValue(oDataTable.Rows(r)(11).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(12)
                    title.SetCellValue(oDataTable.Rows(r)(12).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(13)
                    title.SetCellValue(oDataTable.Rows(r)(13).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(14)
                    title.SetCellValue(oDataTable.Rows(r)(14).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(15)
                    title.SetCellValue(oDataTable.Rows(r)(15).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(16)
                    title.SetCellValue(oDataTable.Rows(r)(16).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(17)
                    title.SetCellValue(oDataTable.Rows(r)(17).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(18)
                    title.SetCellValue(oDataTable.Rows(r)(18).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(19)
                    title.SetCellValue(oDataTable.Rows(r)(19).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(20)
                    title.SetCellValue(oDataTable.Rows(r)(20).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(21)
                    title.SetCellValue(oDataTable.Rows(r)(21).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(22)
                    title.SetCellValue(oDataTable.Rows(r)(22).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(23)
                    title.SetCellValue(oDataTable.Rows(r)(23).ToString())
                    title.CellStyle = subHTStyle
                    title = Nothing
                    title = oRow.CreateCell(24)
                    title.SetCellValue(GetAcc(oDataTable.Rows(r)(24).ToString()))
                    title.CellStyle = subHTStyle
                Next
            End If
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        oSheet = Nothing
    End Sub

    Public Sub ImPortCurExl(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim oSheet As ISheet
        Dim oRow As IRow
        Dim title As ICell
        oSheet = oWork.CreateSheet("本位币")
        oRow = oSheet.CreateRow(0)
        oRow.Height = 960
        '标题行4700/20
        Dim titleStyle As ICellStyle
        Dim cellStyle As ICellStyle
        Dim titleFont As IFont
        titleStyle = oWork.CreateCellStyle()
        titleStyle.Alignment = HorizontalAlignment.Center
        titleStyle.VerticalAlignment = VerticalAlignment.Center
        titleStyle.WrapText = True
        titleFont = oWork.CreateFont()
        titleFont.Boldweight = &H7FFF
        titleFont.FontHeight = 270
        titleFont.FontName = "Arial Black"
        titleStyle.SetFont(titleFont)
        Dim strSQLT As String

        strSQLT = "select distinct YEAR(SvcHBill.MakingDate),Month(SvcHBill.MakingDate)"
        strSQLT = strSQLT + "  from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.sectionNo =svchbill.OPSessionNo"
        strSQLT = strSQLT + "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcAccount.CreditDebitType=1 "
        strSQLT = strSQLT + "    and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2   "
        strSQLT = strSQLT + "  and SvcHBill.MakingDate>='2018-10-01' "
        strSQLT = strSQLT + "and SvcAccount.lockfeedate > '2000-01-01'" '账单锁费日
        strSQLT = strSQLT + "and SvcAccount.CurrencyType <> 0"
        strSQLT = strSQLT + "and SvcAccount.OverFlag <> 1" + strAttSQL

        Dim oDataTableT As DataTable
        oDataTableT = G_objService.DB_ExecSelectSQLTable(strSQLT, False)


        If oDataTableT.Rows.Count > 0 Then
            Dim lc As Integer
            For lc = 0 To oDataTableT.Rows.Count + 2
                oSheet.SetColumnWidth(lc, 4500)
            Next
        End If
        Dim minMaxTable As DataTable
        minMaxTable = G_objService.DB_ExecSelectSQLTable("select distinct MIN(SvcHBill.MakingDate),MAX(SvcHBill.MakingDate) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTProfitCenter on MTProfitCenter.ProfitCenterNo =SvcAccount.Costcenter left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where Svchbill.MBLCloseFlag=1 and SvcAccount.OverFlag=0 and  SvcAccount.CreditDebitType=1   and (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)<>0 and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2   and SvcHBill.MakingDate>='2018-10-01' " + strAttSQL, False)
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, oDataTableT.Rows.Count + 2))
        Dim title1 As ICell
        title1 = oRow.CreateCell(0)
        title1.SetCellValue("本位币")
        title1.CellStyle = titleStyle
        oSheet.CreateFreezePane(2, 2, 2, 2)
        Dim titleHeadStyle As ICellStyle
        Dim titleHeadFont As IFont
        titleHeadStyle = oWork.CreateCellStyle()
        titleHeadFont = oWork.CreateFont()
        titleHeadStyle.Alignment = HorizontalAlignment.Center
        titleHeadStyle.VerticalAlignment = VerticalAlignment.Center
        titleHeadStyle.WrapText = True
        titleHeadStyle.BorderBottom = BorderStyle.Medium
        titleHeadStyle.BorderLeft = BorderStyle.Medium
        titleHeadStyle.BorderTop = BorderStyle.Medium
        titleHeadStyle.BorderRight = BorderStyle.Medium
        titleHeadFont.Boldweight = &H7FFF
        titleHeadFont.FontHeight = 200
        titleHeadFont.FontName = "Arial"
        titleHeadStyle.SetFont(titleHeadFont)

        oRow = Nothing
        oRow = oSheet.CreateRow(1)
        oRow.Height = 1200
        title1 = Nothing
        title1 = oRow.CreateCell(0)
        title1.SetCellValue("利润中心")
        title1.CellStyle = titleHeadStyle
        Dim strShowDateSum As String
        strShowDateSum = ""
        If oDataTableT.Rows.Count > 0 Then
            Dim lc As Integer
            For lc = 0 To oDataTableT.Rows.Count - 1
                Dim shData As String
                shData = ""
                If G_objService.SB_MyVal(oDataTableT.Rows(lc)(1)) < 10 Then
                    shData = G_objService.SB_MyVal(oDataTableT.Rows(lc)(0).ToString()) & "0" & G_objService.SB_MyVal(oDataTableT.Rows(lc)(1).ToString())
                Else
                    shData = G_objService.SB_MyVal(oDataTableT.Rows(lc)(0).ToString()) & "" & G_objService.SB_MyVal(oDataTableT.Rows(lc)(1).ToString())
                End If
                strShowDateSum = strShowDateSum & "sum(case when YEAR(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(oDataTableT.Rows(lc)(0).ToString()) & " and Month(SvcHBill.MakingDate)=" & G_objService.SB_MyVal(oDataTableT.Rows(lc)(1).ToString()) & " then (SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE else 0 end),"
                title1 = Nothing
                title1 = oRow.CreateCell(lc + 1)
                title1.SetCellValue(shData)
                title1.CellStyle = titleHeadStyle
            Next
        End If
        title1 = Nothing
        title1 = oRow.CreateCell(oDataTableT.Rows.Count + 1)
        title1.SetCellValue("合计")
        title1.CellStyle = titleHeadStyle
        Dim strSQLDy As String
        strSQLDy = "select MTProfitCenter.ProfitCenterNameC," + strShowDateSum
        strSQLDy = strSQLDy + " SUM((SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE) from svchbill left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID  left join MTProfitCenter on  MTProfitCenter.ProfitCenterNo=svcaccount.Costcenter  "
        strSQLDy = strSQLDy + "  left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where SvcHBill.MakingDate>='2018-10-01'"
        strSQLDy = strSQLDy + "  and SvcAccount.CreditDebitType=1   "
        strSQLDy = strSQLDy + " and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2  "
        strSQLDy = strSQLDy + "and SvcAccount.lockfeedate > '2000-01-01'" '账单锁费日
        strSQLDy = strSQLDy + "and SvcAccount.CurrencyType <> 0"
        strSQLDy = strSQLDy + "and SvcAccount.OverFlag <> 1"
        strSQLDy = strSQLDy + strAttSQL
        strSQLDy = strSQLDy + "  group by ProfitCenterNameC"
        '报表
        Dim subHTStyle As ICellStyle
        Dim subHTFont As IFont
        subHTStyle = oWork.CreateCellStyle()
        subHTFont = oWork.CreateFont()
        subHTStyle.Alignment = HorizontalAlignment.Center
        subHTStyle.VerticalAlignment = VerticalAlignment.Center
        subHTStyle.WrapText = True
        subHTFont.Boldweight = &H7FFF
        subHTFont.FontHeight = 200
        subHTFont.FontName = "Arial"
        subHTStyle.SetFont(subHTFont)

        Dim cellStyleNumExl As ICellStyle
        cellStyleNumExl = oWork.CreateCellStyle()
        cellStyleNumExl.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        Try
            Dim oDataTable1 As DataTable
            oDataTable1 = G_objService.DB_ExecSelectSQLTable(strSQLDy, False)
            Dim r As Integer
            r = 0
            '加一行显示总合计
            Dim strSQLLine As String
            Dim oDataTableTotalLine As DataTable
            strSQLLine = "select ''," + strShowDateSum
            strSQLLine = strSQLLine + "SUM((SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)*EXCHANGERATE) from SvcHBill  left join SvcAccount on SvcAccount.HBillID=SvcHBill.HBillID left join MTSection on MTSection.SectionNo =svchbill.OPSessionNo  "
            strSQLLine = strSQLLine + " left join MTObject on SvcAccount.FeeObjectNo =MTObject.ObjectNo where  SvcHBill.MakingDate>='2018-10-01' "
            strSQLLine = strSQLLine + " and SvcAccount.CreditDebitType=1   and SvcAccount.InnerFeeType<>2 and SvcAccount.AccountType=2 "
            strSQLLine = strSQLLine + "and SvcAccount.lockfeedate > '2000-01-01'"
            strSQLLine = strSQLLine + "and SvcAccount.CurrencyType <> 0"
            strSQLLine = strSQLLine + "and SvcAccount.OverFlag <> 1"
            strSQLLine = strSQLLine + strAttSQL
            oDataTableTotalLine = G_objService.DB_ExecSelectSQLTable(strSQLLine, False)
            Dim iCountData As Integer = 0
            If oDataTable1.Rows.Count > 0 Then
                For r = 0 To oDataTable1.Rows.Count - 1
                    oRow = oSheet.CreateRow(r + 2)
                    oRow.Height = 800
                    title1 = Nothing
                    title1 = oRow.CreateCell(0)
                    title1.SetCellValue(oDataTable1.Rows(r)(0).ToString())
                    title1.CellStyle = subHTStyle
                    If oDataTableT.Rows.Count > 0 Then
                        Dim lm As Integer
                        For lm = 0 To oDataTableT.Rows.Count - 1
                            title1 = Nothing
                            title1 = oRow.CreateCell(lm + 1)
                            title1.SetCellValue(G_objService.SB_MyVal(oDataTable1.Rows(r)(lm + 1).ToString()))
                            title1.CellStyle = cellStyleNumExl
                        Next
                    End If
                    '合计
                    title1 = Nothing
                    title1 = oRow.CreateCell(oDataTableT.Rows.Count + 1)
                    title1.SetCellValue(G_objService.SB_MyVal(oDataTable1.Rows(r)(oDataTableT.Rows.Count + 1).ToString()))
                    title1.CellStyle = cellStyleNumExl
                    '这里新增一行显示合计
                    If r = oDataTable1.Rows.Count - 1 Then
                        oRow = oSheet.CreateRow(r + 3)
                        oRow.Height = 800
                        title1 = Nothing
                        title1 = oRow.CreateCell(0)
                        title1.SetCellValue("合计：")
                        title1.CellStyle = subHTStyle
                        If oDataTableT.Rows.Count > 0 Then
                            Dim lm As Integer
                            For lm = 0 To oDataTableT.Rows.Count - 1
                                title1 = Nothing
                                title1 = oRow.CreateCell(lm + 1)
                                title1.SetCellValue(G_objService.SB_MyVal(oDataTableTotalLine.Rows(0)(lm + 1).ToString()))
                                title1.CellStyle = cellStyleNumExl
                            Next
                        End If
                        '总合计
                        title1 = Nothing
                        title1 = oRow.CreateCell(oDataTableT.Rows.Count + 1)
                        title1.SetCellValue(G_objService.SB_MyVal(oDataTableTotalLine.Rows(0)(oDataTableT.Rows.Count + 1).ToString()))
                        title1.CellStyle = cellStyleNumExl
                    End If
                Next
            End If
        Catch ex As Exception
            G_objService.Sys_WriteDebug("SvcImportExcel", ex.Message)
            Throw ex
        End Try
        oSheet = Nothing
    End Sub

    Function GetCurr(ByVal lnum As Integer) As String
        Dim lstr As String
        lstr = ""

        Select Case lnum
            Case 0
                lstr = "RMB"
            Case 1
                lstr = "USD"
            Case 2
                lstr = "HKD"
            Case 3
                lstr = "EUR"
            Case 4
                lstr = "JPY"
            Case 5
                lstr = "GBP"
            Case 6
                lstr = "AUD"
            Case 7
                lstr = "SGD"
            Case 8
                lstr = "TWD"
            Case 9
                lstr = "CHF"
            Case 10
                lstr = "SEK"
            Case 11
                lstr = "DKK"
            Case 12
                lstr = "CAD"
            Case 13
                lstr = "ZAR"
            Case 14
                lstr = "NZD"
            Case 15
                lstr = "NOK"
        End Select

        GetCurr = lstr

    End Function
    Function GetAcc(ByVal lnum As Integer) As String
        Dim lstr As String
        lstr = ""

        Select Case lnum
            Case 0
                lstr = " 国内发票"
            Case 1
                lstr = "国内专票"
            Case 2
                lstr = "海外账单"
            Case 3
                lstr = "预收付款"
            Case 4
                lstr = "代收代付"
        End Select

        GetAcc = lstr

    End Function

End Class
