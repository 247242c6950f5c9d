Option Explicit On
Imports AWWebSvrCtl
Public Class StandingBookReport
    Inherits AWWebSvrCtl.SysPageBase


    Dim strCaption As String

    Protected JsonString As String = ""


    ''' <summary>
    ''' On a first request the list is left idle; only a postback runs the report, which pairs each
    ''' month's income account rows with matching cost rows and then appends a total row.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Sqlstring As String
        ' The filter from AttSQL, plus any query-control SQL added on postback, is placed after
        ' the WHERE conditions of both subqueries below, so it has to be a fragment that can
        ' follow them.
        Sqlstring = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        ' Only a positive index replaces the query control's QryIdx, so zero keeps its current
        ' index.
        Dim QueryIndex As Integer = CInt(G_objService.SB_MyVal(Request.QueryString("QueryIndex")))
        If QueryIndex > 0 Then CtlQuery1.QryIdx = QueryIndex
        CtlListViewMy1.DoNewUpdate = 936
        ' The thirteen captions follow the thirteen selected columns in order, from the month
        ' through the receipt and payment status.
        strCaption = "月份[1000/0],客户[2500/0],供应商[2500/0],费用名称[1000/1],含税收入金额[1500/1],含税成本金额[1500/1],含税利润金额[1500/1],不含税收入金额[1500/1],不含税成本金额[1500/1],不含税利润金额[1500/1],毛利百分比[1500/1],收款情况[1000/1],付款情况[1000/1]"

        If Not IsPostBack Then
            CtlListViewMy1.Running = False

        Else
            If (CtlQuery1.GetQrySQL.Length > 0) Then
                Sqlstring = Sqlstring + CtlQuery1.GetQrySQL()
            End If
            Dim sqlquery As String = ""
            ' Side a has one row per income account (CreditDebitType=1). Side b is cost
            ' (CreditDebitType=0), grouped by month, order and fee type, so each a row joins at
            ' most one b row.
            sqlquery = sqlquery & " select a.rq,isnull(obj1.ObjectNameC,'') KH,isnull(obj2.ObjectNameC,'')GYS,"
            sqlquery = sqlquery & "MTFeeType.FeeTypeNameC YFMC,"
            sqlquery = sqlquery & " isnull(SUM(a.TotalFeeAmount),0)HSSR,isnull(SUM(b.TotalFeeAmount),0)HSCB,"
            sqlquery = sqlquery & " isnull(SUM(a.TotalFeeAmount),0)-isnull(SUM(b.TotalFeeAmount),0)HSLR,"
            sqlquery = sqlquery & " isnull(SUM(a.TotalFeeAmount-a.TaxAmount),0)BHSSR,isnull(SUM(b.TotalFeeAmount-b.TaxAmount),0) BHSCB,"
            sqlquery = sqlquery & " isnull(SUM(a.TotalFeeAmount-a.TaxAmount),0)-isnull(SUM(b.TotalFeeAmount-b.TaxAmount),0) BHSRL,"
            ' The margin is (income - cost) / income * 100, cast to two decimals. For example,
            ' income 200 and cost 150 give 25.00. Zero or negative income gives 0, which avoids
            ' dividing by zero.
            sqlquery = sqlquery & " Convert(decimal(18,2),(CASE when isnull(SUM(a.TotalFeeAmount),0) >0 then(isnull(SUM(a.TotalFeeAmount),0)-isnull(SUM(b.TotalFeeAmount),0))/isnull(SUM(a.TotalFeeAmount),0)else 0 end)*100)MLBFB,"
            ' The checks run in order. It is 已收 when the settled sum equals a positive total. It
            ' is blank when the total is 0. It is 部分收 when anything is settled, and otherwise 未收.
            ' The next line does the same for payments.
            sqlquery = sqlquery & " (case when isnull(SUM(a.TotalFeeAmount),0)=isnull(SUM(a.OverFeeAmount),0) and isnull(SUM(a.TotalFeeAmount),0)>0 then '已收' when isnull(SUM(a.TotalFeeAmount),0)=0 then ''  when isnull(SUM(a.OverFeeAmount),0)<>0 then '部分收' else '未收' end),"
            sqlquery = sqlquery & " (case when isnull(SUM(b.TotalFeeAmount),0)=isnull(SUM(b.OverFeeAmount),0)and isnull(SUM(b.TotalFeeAmount),0)>0 then '已付' when isnull(SUM(b.TotalFeeAmount),0)=0 then '' when isnull(SUM(b.OverFeeAmount),0)<>0 then '部分付' else '未付' end) "
            ' Style 21 renders 'yyyy-mm-dd hh:mi:ss.mmm', and the first seven characters keep
            ' 'yyyy-mm'. The join and the outer grouping work by month.
            sqlquery = sqlquery & " from (select   left(convert(varchar,svcaccount.MakingDate,21),7) RQ,OrderBillID,FeeTypeNo,SvcAccount.FeeObjectNo,SvcAccount.TotalFeeAmount,"
            sqlquery = sqlquery & " SvcAccount.TaxAmount,OverFeeAmount from  SvcAccount   where InnerType=100 and SvcAccount.CreditDebitType=1 " & Sqlstring & ")a"
            sqlquery = sqlquery & " left join (select   left(convert(varchar,svcaccount.MakingDate,21),7) RQ,OrderBillID,FeeTypeNo,max(SvcAccount.FeeObjectNo) FeeObjectNo,sum(SvcAccount.TotalFeeAmount) TotalFeeAmount,"
            sqlquery = sqlquery & "sum(SvcAccount.TaxAmount) TaxAmount,sum(OverFeeAmount) OverFeeAmount from  SvcAccount   where InnerType=100 and SvcAccount.CreditDebitType=0 " & Sqlstring & " group by left(convert(varchar,svcaccount.MakingDate,21),7),OrderBillID,FeeTypeNo)b"
            sqlquery = sqlquery & " on a.OrderBillID=b.OrderBillID and a.FeeTypeNo =b.FeeTypeNo and a.RQ =b.RQ left join MTObject obj1 on obj1.ObjectNo=a.FeeObjectNo left join MTObject obj2 on obj2.ObjectNo=b.FeeObjectNo left join MTFeeType on MTFeeType.FeeTypeNo=a.FeeTypeNo"
            sqlquery = sqlquery & " group  by a.rq,obj1.ObjectNameC,obj2.ObjectNameC,MTFeeType.FeeTypeNameC"
            Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(sqlquery, False)
            ' A total row is built only when there are results. An empty result switches the list
            ' off instead.
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.NewRow
                dr.Item(0) = "Total:"
                dr.Item(1) = ""
                dr.Item(2) = ""
                dr.Item(3) = ""
                ' Columns 4 to 9 are summed before the new row is added, so the total never counts
                ' itself.
                dr.Item(4) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(4)))
                dr.Item(5) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(5)))
                dr.Item(6) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(6)))
                dr.Item(7) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(7)))
                dr.Item(8) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(8)))
                dr.Item(9) = dt.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r.Item(9)))
                ' The overall margin comes from the summed income and cost, not from averaging row
                ' percentages. For example, 1000 and 800 give "20.00".
                If CDbl(dr.Item(4)) > 0 Then
                    dr.Item(10) = Format((dr.Item(4) - dr.Item(5)) / dr.Item(4) * 100, "0.00")
                Else
                    dr.Item(10) = 0
                End If
                ' The status columns have no meaning for the total row, so they stay blank.
                dr.Item(11) = ""
                dr.Item(11) = ""
                dr.Item(12) = ""
                dt.Rows.Add(dr)
                CtlListViewMy1.SetData(dt, True)
            Else
                CtlListViewMy1.Running = False
            End If
        End If
        ' The captions are assigned on every request, including the first load when no data is
        ' shown.
        CtlListViewMy1.CaptionString = strCaption
    End Sub
End Class
