Imports ADODB
Imports AWWebSvrCtl.AWDataControl
Imports AWWebSvrCtl.CustomControls
Imports System.Web.UI

''' <summary>
''' Builds a per-customer receivables aging report and shows it in a list view. On postback,
''' Page_Load builds one SQL statement from a fixed aging query, the credit/debit type from the
''' request, and extra filter text from the query string and the query control. It runs that
''' statement, appends a totals row and hands the table to CtlListViewMy1. On first load no query
''' runs and the list is left not running.
''' </summary>
Public Class FMSREcivable
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' One caption entry per result column, in the same order as the SELECT list, each followed by
    ''' bracketed numbers passed through to the list view.
    ''' </summary>
    Dim strCaption As String

    Protected JsonString As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This filter text is pasted as is into both WHERE clauses of the query below, so it has
        ' to begin with a connector such as AND.
        Dim strAttSQL As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim QueryIndex As Integer
        Dim QueryType As Integer


        QueryIndex = G_objService.SB_MyVal(Request.QueryString("QueryIndex"))
        If QueryIndex > 0 Then
            CtlQuery1.QryIdx = QueryIndex
        End If
        QueryType = Request("type")
        CtlListViewMy1.DoNewUpdate = 940
        strCaption = "OBJectNO[1/0],委托客户[2500/0],票数[1000/1],总金额[1800/1],账龄<=30[1800/1],%[1000/1],账龄>30and账龄<=60[2100/1],%[1000/1],账龄>60and账龄<=90[2100/1],%[1000/1],账龄>90and账龄<=120[2100/1],%[1000/1],账龄>120[1000/1],%[1000/1]"

        If Not IsPostBack Then
            CtlListViewMy1.Running = False
        Else

            ' Conditions from the query control go onto the same filter text, so they also reach
            ' both WHERE clauses.
            If CtlQuery1.GetQrySQL().Length > 0 Then
                strAttSQL += CtlQuery1.GetQrySQL()
            End If

            Dim rs As Recordset
            Dim strSQL As String
            Dim dt As New System.Data.DataTable
            ' The query has three levels. The innermost puts each account row in exactly one aging
            ' bucket by RECEIVABLE (<=30, >30 to 60, >60 to 90, >90 to 120, >120) and takes
            ' TotalFeeAmount minus OverFeeAmount as its amount. The middle level groups by bill
            ' and customer, summing amounts and setting a bucket flag to 1 when any account of
            ' that bill falls in it. The outer level groups by customer, counts bills, sums the
            ' flags and gives each bucket's share of the bill count as a percentage. A bill with
            ' accounts in two buckets counts in both.
            strSQL = "select CustomerNo,MTObject.ObjectNameC,COUNT(HBillID),sum(a),sum(a1) ,Convert(decimal(18,3),ROUND((CAST(isnull(sum(a1),0) AS FLOAT)/COUNT(HBillID))*100,3)) a1,sum(a2) ,Convert(decimal(18,3),ROUND((CAST(isnull(sum(a2),0) AS FLOAT)/COUNT(HBillID))*100,3)) a2, " _
                & " sum(a3) ,Convert(decimal(18,3),ROUND((CAST(isnull(sum(a3),0) AS FLOAT)/COUNT(HBillID))*100,3)) a3,sum(a4) ,Convert(decimal(18,3),ROUND((CAST(isnull(sum(a4),0) AS FLOAT)/COUNT(HBillID))*100,3)) a4,sum(a5) ,Convert(decimal(18,3),ROUND((CAST(isnull(sum(a5),0) AS FLOAT)/COUNT(HBillID))*100,3)) a5"
            strSQL = strSQL _
                        & " from (select SvcOrderCustomer.CustomerNo, SvcHBill.hbillID,ISNULL(sum(a6),0) a,(case when SUM(a1)>0 then 1 else 0 end)a1,(case when SUM(a2)>0 then 1 else 0 end)a2,(case when SUM(a3)>0 then 1 else 0 end)a3,(case when SUM(a4)>0 then 1 else 0 end)a4,(case when SUM(a5)>0 then 1 else 0 end)a5" _
                        & " from SvcHBill left join SvcOrderCustomer on  SvcHBill.OrderCustomerID =SvcOrderCustomer.OrderCustomerID    " _
                        & " inner join (SELECT SVCHBILL.HBILLID,(case when SVCACCOUNT.RECEIVABLE<=30 then 1 else 0 end) A1,(case when SVCACCOUNT.RECEIVABLE<=60 and SVCACCOUNT.RECEIVABLE>30  then 1 else 0 end) A2," _
                        & "(case when SVCACCOUNT.RECEIVABLE<=90 and SVCACCOUNT.RECEIVABLE>60then 1 else 0 end) A3,(case when SVCACCOUNT.RECEIVABLE<=120 and SVCACCOUNT.RECEIVABLE>90 then 1 else 0 end) A4,(case when SVCACCOUNT.RECEIVABLE>120 then 1 else 0 end) A5,(isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) A6,SVCACCOUNT.AccountID FROM SVCHBILL left join SVCACCOUNT on  SVCHBILL.HBILLID =SVCACCOUNT.HBILLID  " _
                        & " where SVCACCOUNT.CREDITDEBITTYPE = " & QueryType & " And SVCACCOUNT.OVERFLAG <> 1 AND SVCACCOUNT.INNERFEETYPE <>2 AND SVCACCOUNT.ACCOUNTTYPE<>4 and SvcHBill.DeleteFlag <>1  " _
                        & " " & strAttSQL & " " & " GROUP BY SVCHBILL.HBILLID,RECEIVABLE,SVCACCOUNT.OverFeeAmount,SVCACCOUNT.TotalFeeAmount,SVCACCOUNT.AccountID)ZL on zl.HBillID =SvcHBill.HBillID " _
                        & " left join SvcAccount on SvcAccount.AccountID =zl.AccountID left join MTObject on MTObject.ObjectNo =SvcOrderCustomer.CustomerNo   " _
                        & " " _
                        & " where SvcHBill.HBillID>0 and SvcHBill.DeleteFlag <>1  and MTObject.ValidFlag=1  " _
                        & strAttSQL & " " & " group by SvcHBill.hbillID,SvcOrderCustomer.CustomerNo) a left join MTObject on MTObject.ObjectNo =a.CustomerNo where ObjectNameC is not null group by CustomerNo,ObjectNameC"

            rs = G_objService.DB_ExecSelectSQL(strSQL, False)
            dt = G_objService.DB_ExecSelectSQLTable(strSQL, False)

            ' With no rows, no totals row is built and the list is left not running.
            If dt.Rows.Count > 0 Then
                Dim i As Integer
                Dim HJ(6) As Decimal
                Dim dr As System.Data.DataRow
                ' HJ(0) sums bill counts (column 2) and HJ(1) sums amounts (column 3). HJ(2) to
                ' HJ(6) sum the bucket counts from columns 4, 6, 8, 10 and 12, skipping the
                ' percentage columns between them.
                For i = 0 To dt.Rows.Count - 1
                    HJ(0) = Convert.ToDouble(HJ(0)) + Convert.ToDouble(dt.Rows(i)(2))
                    HJ(1) = Convert.ToDouble(HJ(1)) + Convert.ToDouble(dt.Rows(i)(3))
                    HJ(2) = Convert.ToDouble(HJ(2)) + Convert.ToDouble(dt.Rows(i)(4))
                    HJ(3) = Convert.ToDouble(HJ(3)) + Convert.ToDouble(dt.Rows(i)(6))
                    HJ(4) = Convert.ToDouble(HJ(4)) + Convert.ToDouble(dt.Rows(i)(8))
                    HJ(5) = Convert.ToDouble(HJ(5)) + Convert.ToDouble(dt.Rows(i)(10))
                    HJ(6) = Convert.ToDouble(HJ(6)) + Convert.ToDouble(dt.Rows(i)(12))
                Next
                dr = dt.NewRow
                dr(0) = ""
                dr(1) = "合计："
                dr(2) = HJ(0)
                dr(3) = HJ(1)
                dr(4) = HJ(2)
                ' Totals percentages come from the summed counts, not from averaging the row
                ' percentages: 40 bills with 10 in the first bucket gives "25.00".
                dr(5) = Format(HJ(2) / HJ(0) * 100, "0.00")
                dr(6) = HJ(3)
                dr(7) = Format(HJ(3) / HJ(0) * 100, "0.00")
                dr(8) = HJ(4)
                dr(9) = Format(HJ(4) / HJ(0) * 100, "0.00")
                dr(10) = HJ(5)
                dr(11) = Format(HJ(5) / HJ(0) * 100, "0.00")
                dr(12) = HJ(6)
                dr(13) = Format(HJ(6) / HJ(0) * 100, "0.00")

                ' The totals row ends up as the last row of the table given to the list view.
                dt.Rows.Add(dr)

                CtlListViewMy1.SetData(dt, True)
            Else

                CtlListViewMy1.Running = False
            End If
        End If
        ' This is set outside the postback branch so the headings also show on first load.
        CtlListViewMy1.CaptionString = strCaption
    End Sub

End Class
