Imports NPOI.HSSF.UserModel
''' <summary>
''' Shows a per-job profit report in a list control, adds a totals row, and exports the same query
''' to an Excel workbook on demand.
''' </summary>
Public Class FMSJOBProfitCenter
    Inherits AWWebSvrCtl.SysPageBase
    Dim strCaption As String
    ''' <summary>
    ''' Comma-separated column headings for the Excel export. They must stay in the same order as
    ''' the 27 columns the query selects, because the export pairs them with the query's columns.
    ''' </summary>
    Protected JsonString As String = ""
    ''' <summary>
    ''' Holds the report query so the export handler can reuse it. Page fields do not survive
    ''' between requests, so it is only filled when Page_Load builds it during the same postback.
    ''' </summary>
    Public sql As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Extra filter from the query string, passed through SB_CheckAttSQL. It is later appended
        ' to the end of the WHERE clause, so it must be empty or start with a connector such as
        ' AND.
        Dim strAttSQL As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim iQryIdx As Integer = G_objService.SB_MyVal(Request.QueryString("QueryIndex"))
        Dim strMySql As String


        ' A zero or negative index leaves the query control's own index unchanged.
        If iQryIdx > 0 Then CtlQuery1.QryIdx = iQryIdx

        '本岗位的客户信息限制
        strMySql = " select * from mtemployee where employeeNo='" & G_objService.LG_GetParaStr(101) & "'"
        CtlListViewMy1.DoNewUpdate = 936
        ' Each entry is a heading followed by a bracketed pair. There are 27 entries in the same
        ' order as the query's columns, and the string is assigned to CaptionString at the end of
        ' Page_Load.
        strCaption = "JOBNO[1800/0],票数[1000/1],海空运[1000/0],进出口[1000/0],委托客户[2500/0],业务部门[1000/0],操作分公司[3000/0],EUR应收[1800/1],EUR应付[1800/1],USD应收[1800/1],USD应付[1800/1],CNY应收[1800/1],CNY应付[1800/1],本位币应收[1800/1],本位币应付[1800/1],本位币利润[1800/1],件数(单)[1000/1],重量(单)[1800/1],体积(单)[1800/1],计费重量(单)[1800/1],TEU[1800/1],建JOB时间[1200/0],业务时间[1300/0],主单编号[1000/0],利润中心[1000/0],销售[2500/0],锁费时间[1200/0]"

        JsonString = "JOBNO,票数,海空运,进出口,委托客户,业务部门,操作分公司,EUR应收,EUR应付,USD应收,USD应付,CNY应收,CNY应付,本位币应收,本位币应付,本位币利润,件数(单),重量(单),体积(单),计费重量(单),TEU,建JOB时间,业务时间,主单编号,利润中心,销售,锁费时间"

        ' On the first load no query runs and the list stays idle. Data appears only after a
        ' postback, such as the query control submitting.
        If Not IsPostBack Then
            CtlListViewMy1.Running = False
        Else

            ' The query control's filter is appended after the query-string filter, so it also
            ' lands inside the WHERE clause and must start with a connector.
            If CtlQuery1.GetQrySQL.Length > 0 Then
                strAttSQL = strAttSQL & CtlQuery1.GetQrySQL
            End If
            Dim dt As New DataTable

            ' The constant 1 gives each grouped row a ticket count, which the totals row later
            ' sums. AIRSEATYPE 0 maps to sea, 3 to cross-process, and anything else to air.
            ' IMEXTYPE 0 is export, 3 to 5 are the single-service types, and anything else is
            ' import.
            sql = "SELECT DISTINCT(SVCHBILL.MASTERCODE),1,(case when SVCHBILL.AIRSEATYPE=0 then '海运' when  SVCHBILL.AIRSEATYPE=3 then '跨流程' else '空运' end ),(case when SVCHBILL.IMEXTYPE=0 then '出口' when  SVCHBILL.IMEXTYPE=3 then '单项报关' when  SVCHBILL.IMEXTYPE=4 then '单项仓储' when  SVCHBILL.IMEXTYPE=5 then '单项内贸' else'进口' end),isnull(CUSTOMEROBJECT.OBJECTNAMEC,''),isnull(OPSESSIONNO.SECTIONNAMEC,''),isnull(OPDEPNO.DEPARTMENTNAMEC,''),"
            ' Currency types 3, 1 and 0 are summed in pairs: CREDITDEBITTYPE 1 then 0. These fill
            ' the EUR, USD and CNY receivable/payable columns in caption order. Inner fee type 2
            ' and account types 3 and 4 are always excluded.
            sql += "SUM(Convert(decimal(18,2),ISNULL((CASE WHEN SVCACCOUNT.CURRENCYTYPE=3 AND INNERFEETYPE<>2 AND SVCACCOUNT.CREDITDEBITTYPE =1 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))),"
            sql += "sum(Convert(decimal(18,2),ISNULL((CASE WHEN SVCACCOUNT.CURRENCYTYPE=3 AND INNERFEETYPE<>2  AND SVCACCOUNT.CREDITDEBITTYPE =0 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))),"
            sql += "SUM(Convert(decimal(18,2),ISNULL((CASE WHEN SVCACCOUNT.CURRENCYTYPE=1  AND INNERFEETYPE<>2 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4 AND SVCACCOUNT.CREDITDEBITTYPE =1  THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))),"
            sql += "SUM(Convert(decimal(18,2),ISNULL((CASE WHEN SVCACCOUNT.CURRENCYTYPE=1 AND SVCACCOUNT.CREDITDEBITTYPE =0 AND INNERFEETYPE<>2 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))),"
            sql += "SUM(Convert(decimal(18,2),ISNULL((CASE WHEN SVCACCOUNT.CURRENCYTYPE=0  AND INNERFEETYPE<>2 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4 AND SVCACCOUNT.CREDITDEBITTYPE =1  THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))),"
            sql += "SUM(Convert(decimal(18,2),ISNULL((CASE WHEN SVCACCOUNT.CURRENCYTYPE=0 AND INNERFEETYPE<>2 AND SVCACCOUNT.CREDITDEBITTYPE =0  AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))),"
            ' Converts each fee to base currency by multiplying by its exchange rate, and treats a
            ' rate of zero or below as 1. For example, 100 at rate 7.1 gives 710, and 100 at rate
            ' 0 gives 100.
            sql += "SUM(Convert(decimal(18,2),ISNULL((CASE WHEN  INNERFEETYPE<>2  AND SVCACCOUNT.CREDITDEBITTYPE =1 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN (CASE  WHEN SVCACCOUNT.EXCHANGERATE >0 THEN SVCACCOUNT.EXCHANGERATE ELSE 1 END)*SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))),"
            sql += "SUM(Convert(decimal(18,2),ISNULL((CASE WHEN  INNERFEETYPE<>2  AND SVCACCOUNT.CREDITDEBITTYPE =0 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN (CASE  WHEN SVCACCOUNT.EXCHANGERATE >0 THEN SVCACCOUNT.EXCHANGERATE ELSE 1 END)*SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))),"
            ' Profit is base receivable minus base payable, with both sums taken before rounding
            ' to 2 decimals.
            sql += "Convert(decimal(18,2),(SUM(ISNULL((CASE WHEN  INNERFEETYPE<>2  AND SVCACCOUNT.CREDITDEBITTYPE =1 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN (CASE  WHEN SVCACCOUNT.EXCHANGERATE >0 THEN SVCACCOUNT.EXCHANGERATE ELSE 1 END)*SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))-SUM(ISNULL((CASE WHEN  INNERFEETYPE<>2  AND SVCACCOUNT.CREDITDEBITTYPE =0 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN (CASE  WHEN SVCACCOUNT.EXCHANGERATE >0 THEN SVCACCOUNT.EXCHANGERATE ELSE 1 END)*SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0)))),"
            ' HBillID is in the GROUP BY, so each group holds one bill. MAX therefore returns that
            ' bill's quantity, weight and volume once instead of repeating them for every fee row.
            sql += "Max(Convert(decimal(18,0),SVCHBILL.PREQTY)),Max(Convert(decimal(18,2),SVCHBILL.PREWT)),Max(Convert(decimal(18,3),SVCHBILL.PREVOL)),Max(Convert(decimal(18,2),SVCHBILL.PREFEEWEIGHTCOUNT)),DBO.FUN_FMSGETEQUALTOCOUNT(SVCHBILL.HBILLID),"
            ' Dates stored as 1900-01-01 are shown blank. Business time uses ETD for exports
            ' (IMEXTYPE 0) and ETA otherwise. The master number joins the carrier code and DR
            ' code.
            sql += "( case  when SvcHBill.MAKINGDATE >'1900-01-01 00:00:00.000' then CONVERT(varchar(100),SvcHBill.MAKINGDATE,120) else '' end),(CASE WHEN SVCHBILL.IMEXTYPE =0 THEN (case when SVCHBILL.ETDDATE ='1900-01-01 00:00:00.000' then '' else CONVERT(varchar(100),SVCHBILL.ETDDATE,120) end) ELSE (case when SVCHBILL.ETADate ='1900-01-01 00:00:00.000' then '' else CONVERT(varchar(100),SVCHBILL.ETADate,120) end) END ),ltrim(SvcOrderBill.AirCarrierCode)+LTRIM(SvcOrderBill.DRCode),Costcenter.ProfitCenterNameC,HBLSalesNo.EmployeeNameC,ISNULL(SvcAccount.LockFeeDate,'1900-01-01 00:00:00.000')  "
            ' The query starts from fee rows, so a bill with no account rows never appears in the
            ' report.
            sql += "FROM SVCACCOUNT LEFT JOIN SVCHBILL  ON SVCACCOUNT.HBILLID =SVCHBILL.HBILLID LEFT JOIN SVCORDERCUSTOMER ON SVCHBILL.ORDERCUSTOMERID =SVCORDERCUSTOMER.ORDERCUSTOMERID "
            sql += " LEFT JOIN MTOBJECT AS CUSTOMEROBJECT ON SVCORDERCUSTOMER.CUSTOMERNO = CUSTOMEROBJECT.OBJECTNO "
            sql += " LEFT JOIN MTSECTION AS OPSESSIONNO ON SVCHBILL.OPSESSIONNO = OPSESSIONNO.SECTIONNO  "
            sql += " LEFT JOIN MTSECTION AS SECTIONNO ON SVCHBILL.SECTIONNO = SECTIONNO.SECTIONNO  LEFT JOIN MTDEPARTMENT AS OPDEPNO ON SVCHBILL.OPDEPNO = OPDEPNO.DEPARTMENTNO  "
            sql += " LEFT JOIN SVCORDERSEA ON SVCHBILL.ORDERSEAID =SVCORDERSEA.ORDERSEAID  left join MTProfitCenter as Costcenter ON SvcAccount.Costcenter=Costcenter.ProfitCenterNo "
            sql += "left join svcorderbill on svchbill.orderbillID=svcorderbill.orderbillID LEFT join  OMSLSOrder on SvcHBill.OMSLSOrderID=OMSLSOrder.OMSLSOrderID left join MTEmployee as HBLSalesNo on SvcHBill.HBLSalesNo=HBLSalesNo.EmployeeNo"
            ' HBILLID>0 drops fee rows whose left join found no bill, because their HBILLID is
            ' null.
            sql += " WHERE SVCHBILL.HBILLID>0 AND SVCHBILL.DELETEFLAG<>1 and   SVCACCOUNT.INNERFEETYPE <>2 AND SVCACCOUNT.ACCOUNTTYPE<>4  " & strAttSQL

            ' LockFeeDate is a grouping key, so a bill whose fee rows carry different lock dates
            ' yields one row per date. The grouped columns that are not selected can also split a
            ' bill into several rows.
            sql += " GROUP BY SVCHBILL.MasterCode,SVCHBILL.AirSeaType,SVCHBILL.ImExType,CUSTOMEROBJECT.OBJECTNAMEC,OPSESSIONNO.SECTIONNAMEC,OPDEPNO.DEPARTMENTNAMEC,SVCHBILL.HBillID,SVCHBILL.MakingDate,SVCHBILL.ETDDate,SVCHBILL.ETADate,svcorderbill.AirCarrierCode,svcorderbill.DRCode,OMSLSOrder.CustomerCode,SVCHBILL.BLCode,OMSLSOrder.POSONo,SvcAccount.LockFeeDate,Costcenter.ProfitCenterNameC,HBLSalesNo.EmployeeNameC "

            dt = G_objService.DB_ExecSelectSQLTable(sql, False)

            ' An empty result gets no totals row and the list is stopped.
            If dt.Rows.Count > 0 Then

                ' The totals row is added to the same table, so it shows as the last row. Each
                ' column is summed through SB_MyVal, and the text columns are blanked.
                Dim nr As DataRow = dt.NewRow

                nr(0) = "合计："
                nr(1) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(1))), 2)
                nr(2) = ""
                nr(3) = ""
                nr(4) = ""
                nr(5) = ""
                nr(6) = ""
                nr(7) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(7))), 2)
                nr(8) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(8))), 2)
                nr(9) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(9))), 2)
                nr(10) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(10))), 2)
                nr(11) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(11))), 2)
                nr(12) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(12))), 2)
                nr(13) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(13))), 2)
                nr(14) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(14))), 2)
                nr(15) = dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(15)))
                nr(16) = dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(16)))
                nr(17) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(17))), 2)
                ' Volume is rounded to 3 decimals to match the decimal(18,3) the query returns for
                ' it.
                nr(18) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(18))), 3)
                nr(19) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(19))), 2)
                nr(20) = Math.Round(dt.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(20))), 2)
                nr(21) = ""
                nr(22) = ""
                nr(23) = ""

                dt.Rows.Add(nr)
                CtlListViewMy1.SetData(dt, True)

            Else
                CtlListViewMy1.Running = False
            End If
        End If

        ' Set on every request, so the headings appear even before any query has run.
        CtlListViewMy1.CaptionString = strCaption
    End Sub


    ''' <summary>
    ''' Runs after Page_Load in the same postback, so sql and JsonString already hold the current
    ''' query and headings. ImPortExcel fills the workbook, using the label as the sheet name.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick

        Dim filesObject As New HSSFWorkbook '创建excel表
        Dim objResHBill As New AWFMSMain.SvcCBPartBill
        objResHBill.SetService(G_objService)
        objResHBill.Obj_HBill.ImPortExcel(sql, filesObject, JsonString, "利润报表")
        Dim fileName As String = "利润报表.xls"

        If filesObject Is Nothing Then
            Response.Write("<script>alert('一览无数据，请检查!');</script>")
            Exit Sub
        End If
        Try
            Response.Clear()
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The Chinese file name is URL-encoded as UTF-8 so it survives inside the header.
            Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(fileName, System.Text.Encoding.UTF8))
            filesObject.Write(Response.OutputStream)
            '输出
        Catch ex As Exception
            ' Write errors are only logged. Response.End below still runs afterwards.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        '清空流
        filesObject = Nothing
        ' Ends the response so no page markup follows the workbook bytes in the download.
        Response.End()
    End Sub
End Class
