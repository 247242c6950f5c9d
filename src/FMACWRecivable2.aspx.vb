Imports System.Web.UI.WebControls
Imports AWSysScriptExec.AWScriptService

Public Class FMACWRecivable2 : Inherits AWWebSvrCtl.SysPageBase

    Dim strCaption As String

    Protected JsonString As String = ""

    Public Createtype As Integer = 1

    ''' <summary>
    ''' Ctype 2 filters accounts on CREDITDEBITTYPE 0, and any other value filters on 1. No query
    ''' runs on the first request; each postback rebuilds the aged-amount grid from the query
    ''' string.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Load 汇总 进出口 海空运 应收帐龄 单据 Master MasterMD   ListView，输出json   datasource=listview输出 
        'LastPath 输出 '确定历史路径 SB_RecordMyLastPath ，但是不输出
        '不用输入内容页面，列表页面
        Dim strOPSessionNo As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        '权限
        Dim intQueryIndex As Integer = G_objService.SB_MyVal(Request.QueryString("QueryIndex"))

        Createtype = G_objService.SB_MyVal(Request("Ctype"))

        '客户编号 
        '过滤条件

        Dim strOPSessionNoFind As String = G_objService.SB_MyTrim(Request.QueryString("OPSessionNo"))

        ' strOPSessionNo starts from the permission condition returned by SB_CheckAttSQL, then
        ' gains bill-session and customer filters with single quotes doubled. The same text is
        ' appended to both the inner and outer WHERE clauses, so both levels apply identical
        ' filters.
        strOPSessionNo &= " and SvcHBill.OPSessionNo='" & Replace(strOPSessionNoFind, "'", "''") & "'"

        Dim strMainKey As String = G_objService.SB_MyTrim(Request.QueryString("MainKey"))
        strOPSessionNo &= " and SvcOrderCustomer.CustomerNo='" & Replace(strMainKey, "'", "''") & "'"


        ' The flags 1, 16 and 128 add up to 145.
        CtlListViewMy1.DoNewUpdate = 1 + 16 + 128

        ' The eight caption entries match the eight SELECT columns below, in order: job number,
        ' transport type, import/export type, then five age buckets.
        strCaption = "JOBNO[2500/0],海空运[1000/0],进出口[1000/0],账龄<=30[1800/1],账龄>30and账龄<=60[2100/1],账龄>60and账龄<=90[2100/1],账龄>90and账龄<=120[2100/1],账龄>120[1000/1]"

        ' On the first load the list control is switched off and the method returns before any SQL
        ' is built.
        If Not IsPostBack Then
            CtlListViewMy1.Running = False                      '初始化为不执行状态
            Exit Sub
        End If

        Dim dt As New DataTable

        ' For example, Ctype=2 gives a filter of '0', while Ctype=1 or 5 gives '1'.
        If Createtype = 2 Then
            Createtype = 0
        Else
            Createtype = 1
        End If

        Dim strSQL As String = "select SvcHBill.MasterCode,(case when SVCHBILL.AIRSEATYPE=0 then '海运' when  SVCHBILL.AIRSEATYPE=3 then '跨流程' else '空运' end ),(case when SVCHBILL.IMEXTYPE=0 then '出口' when  SVCHBILL.IMEXTYPE=3 then '单项报关' when  SVCHBILL.IMEXTYPE=4 then '单项仓储' when  SVCHBILL.IMEXTYPE=5 then '单项内贸' else'进口' end), Convert(decimal(18,2),isnull(SUM(A1),0)) a, Convert(decimal(18,2),isnull(SUM(A2),0)),Convert(decimal(18,2),isnull(SUM(A3),0)),Convert(decimal(18,2),isnull(SUM(A4),0)),Convert(decimal(18,2),isnull(SUM(A5),0)) from SvcHBill left join SvcOrderCustomer on  SvcHBill.OrderCustomerID =SvcOrderCustomer.OrderCustomerID   "
        ' The derived table ZL sums, per HBillID, the outstanding amount (TotalFeeAmount minus
        ' OverFeeAmount) times ExchangeRate. Each sum falls into a bucket keyed on RECEIVABLE:
        ' ≤30, 31–60, 61–90, 91–120 and >120. For example, RECEIVABLE 45, total 100, over 40 and
        ' rate 2 add 120 to A2.
        strSQL &= " inner join (SELECT SVCHBILL.HBILLID, sum((case when SVCACCOUNT.RECEIVABLE<=30 then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A1,sum((case when SVCACCOUNT.RECEIVABLE<=60 and SVCACCOUNT.RECEIVABLE>30  then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A2,"

        strSQL &= "sum((case when SVCACCOUNT.RECEIVABLE<=90 and SVCACCOUNT.RECEIVABLE>60then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A3,sum((case when SVCACCOUNT.RECEIVABLE<=120 and SVCACCOUNT.RECEIVABLE>90 then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A4, sum((case when SVCACCOUNT.RECEIVABLE>120 then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A5 ,sum((isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0))*svcaccount.ExchangeRate) A6 "

        strSQL &= "  from  SVCHBILL left join SVCACCOUNT on  SVCHBILL.HBILLID =SVCACCOUNT.HBILLID left join svcordercustomer on svcordercustomer.ordercustomerID =svchbill.ordercustomerID "

        strSQL &= " where SVCACCOUNT.CREDITDEBITTYPE = '" & Createtype & "'"

        ' Only confirmed, undeleted accounts with a positive outstanding balance count, and some
        ' overflag, inner-fee and account types are excluded.
        strSQL &= " And SVCACCOUNT.OVERFLAG <>2  AND SVCACCOUNT.INNERFEETYPE <>2 AND SVCACCOUNT.ACCOUNTTYPE<>4 and SvcHBill.DeleteFlag <>1   and SvcAccount.ConfirmFlag=1  and (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0))>0    " & strOPSessionNo & " "

        ' Because ZL is inner-joined with HAVING total > 0, bills without a positive converted
        ' balance drop out of the result.
        strSQL &= " GROUP BY SVCHBILL.HBILLID having sum((isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0))*svcaccount.ExchangeRate)>0)ZL on zl.HBillID =SvcHBill.HBillID"
        strSQL &= "  left join MTObject on MTObject.ObjectNo =SvcOrderCustomer.CustomerNo "

        strSQL &= "  where SvcHBill.HBillID>0 and SvcHBill.DeleteFlag <>1 " & strOPSessionNo & " "

        ' Rows are combined per master code and type pair, so several house bills under one master
        ' code sum into one row.
        strSQL &= " group by SvcHBill.MasterCode,SvcHBill.AirSeaType,SVCHBILL.IMEXTYPE "


        Dim rs As ADODB.Recordset

        rs = G_objService.DB_ExecSelectSQL(strSQL, False)

        dt = G_objService.DB_ExecSelectSQLTable(strSQL, False)

        ' The totals row is computed before it is added, so the sums of columns 3–7 cover only
        ' data rows. For example, A1 values of 10 and 5 give 15.
        If dt.Rows.Count > 0 Then

            Dim r As DataRow = dt.NewRow()
            r(0) = "合计："
            r(1) = ""
            r(2) = ""
            r(3) = Aggregate o In dt.AsEnumerable Into Sum(G_objService.SB_MyVal(o(3)))
            r(4) = Aggregate o In dt.AsEnumerable Into Sum(G_objService.SB_MyVal(o(4)))
            r(5) = Aggregate o In dt.AsEnumerable Into Sum(G_objService.SB_MyVal(o(5)))
            r(6) = Aggregate o In dt.AsEnumerable Into Sum(G_objService.SB_MyVal(o(6)))
            r(7) = Aggregate o In dt.AsEnumerable Into Sum(G_objService.SB_MyVal(o(7)))
            dt.Rows.Add(r)


            CtlListViewMy1.SetData(dt, True)
        Else

            ' If no row matches, the list stays inactive instead of showing an empty grid.
            CtlListViewMy1.Running = False

        End If

        ' The caption is set on every postback, whether or not data was bound.
        CtlListViewMy1.CaptionString = strCaption
    End Sub

End Class
