Imports System.Web.UI
Imports AWWebSvrCtl.CustomControls
''' <summary>
''' Builds a per-customer, per-department profit and volume report, but only on postback. It merges
''' a filter fragment from the query string with the query control's own filter and runs one
''' aggregate SQL statement. It then appends a totals row and hands the table to the list view. On
''' the first request no SQL runs, and the list view is only captioned and told not to run. The
''' caption string must list columns in the same order as the SELECT list, because both are matched
''' by position.
''' </summary>
Public Class FMSCustomerprofit
    Inherits AWWebSvrCtl.SysPageBase
    Dim strCaption As String
    Protected JsonString As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The checked AttSQL value is concatenated verbatim into the four subqueries and the outer
        ' WHERE below. It must therefore be empty or a fragment beginning with AND that refers
        ' only to SVCHBILL, SVCORDERCUSTOMER or OMSLSOrder, the tables visible in every place it
        ' lands.
        Dim strAttSQL As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim intQueryIndex As Integer = CInt(G_objService.SB_MyVal(Request.QueryString("QueryIndex")))

        ' Only a positive index overrides the query control's own selection.
        If intQueryIndex > 0 Then
            CtlQuery1.QryIdx = intQueryIndex
        End If

        CtlListViewMy1.DoNewUpdate = 936
        ' Nineteen entries, each a caption followed by a bracketed pair; the i-th entry labels the
        ' i-th SELECT column, so adding or reordering a column in the SQL needs the same change
        ' here.
        strCaption = "委托客户[2500/0],接单分公司[2500/0],JOB票数[1000/1],危险品票数[1000/1],本位币应收[1800/1],本位币应付[1800/1],利润[1800/1],20整[1000/1],40整[1000/1],20拼[1000/1],40拼[1000/1]," + _
        "件数整[1300/1],件数拼[1300/1],重量整[1300/1],重量拼[1300/1],体积整[1300/1],体积拼[1300/1],TEU[1000/1],空白[500/1]"

        If Page.IsPostBack = True Then
            ' The query control's conditions are appended after the URL fragment, so they too
            ' reach all five places where strAttSQL is spliced.
            If CtlQuery1.GetQrySQL().Length > 0 Then
                strAttSQL = strAttSQL + CtlQuery1.GetQrySQL()
            End If

            Dim DTMain As New DataTable
            Dim strSQLString As String

            ' aa counts bills whose CargoType is 1 or 3. The GP columns come from pre-grouped
            ' subqueries and appear in GROUP BY rather than inside SUM, so each group shows its
            ' subquery count once instead of once per bill.
            strSQLString = "SELECT CUSTOMEROBJECT.OBJECTNAMEC,MTDepartment.departmentNamec,COUNT(SVCORDERCUSTOMER.CUSTOMERNO),sum(case when SvcOrderQuantity.CargoType=1 or SvcOrderQuantity.CargoType=3 then 1 else 0 end ) aa,sum(isNUll(a.come,0)),sum(isNUll(a.go,0)),sum(isNUll(a.money,0)),ISNULL(GP2.G2,0),ISNULL(GP4.G4,0),ISNULL(GP2s.G2s,0),ISNULL(GP4s.G4s,0),"
            ' A null FCLFlag is treated as 0, and each measure is split in pairs: FCLFlag 0 goes
            ' to the first column of the pair, 1 to the second (d/d1 here, e/e1 and f/f1 below).
            strSQLString = strSQLString & "Convert(int,SUM((case when isnull(OMSLSOrder.FCLFlag,0) =0 then ISNULL(SVCHBILL.PREQTY,0) else 0 end))) d,Convert(int,SUM((case when isnull(OMSLSOrder.FCLFlag,0) =1 then ISNULL(SVCHBILL.PREQTY,0) else 0 end))) d1,"
            strSQLString = strSQLString & "Convert(decimal(18,2),SUM( (case when isnull(OMSLSOrder.FCLFlag,0) =0 then ISNULL(SVCHBILL.PREWT,0) else 0 end))) e,Convert(decimal(18,2),SUM( (case when isnull(OMSLSOrder.FCLFlag,0) =1 then ISNULL(SVCHBILL.PREWT,0) else 0 end))) e1,"
            strSQLString = strSQLString & "Convert(decimal(18,3),SUM((case when isnull(OMSLSOrder.FCLFlag,0) =0 then ISNULL(SVCHBILL.PREVOL,0) else 0 end))) f ,Convert(decimal(18,3),SUM((case when isnull(OMSLSOrder.FCLFlag,0) =1 then ISNULL(SVCHBILL.PREVOL,0) else 0 end))) f1"
            ' The trailing empty literal supplies the nineteenth, blank column that the last
            ' caption labels.
            strSQLString = strSQLString & ",SUM(SVCORDERSEA.CONTAINERCOUNT),'' FROM SVCHBILL "
            strSQLString = strSQLString & " LEFT JOIN SVCORDERSEA ON SVCHBILL.ORDERSEAID =SVCORDERSEA.ORDERSEAID"
            strSQLString = strSQLString & " LEFT JOIN SVCORDERQUANTITY ON SVCHBILL.ORDERSUBQTYID=SVCORDERQUANTITY.ORDERQUANTITYID   "
            strSQLString = strSQLString & " LEFT JOIN SVCORDERCUSTOMER ON SVCHBILL.ORDERCUSTOMERID =SVCORDERCUSTOMER.ORDERCUSTOMERID LEFT JOIN  MTOBJECT AS CUSTOMEROBJECT ON SVCORDERCUSTOMER.CUSTOMERNO = CUSTOMEROBJECT.OBJECTNO "
            ' GP2 counts container rows per customer and department for FCLFlag 0 and EQUALTOCOUNT
            ' 1; the next three subqueries differ only in FCLFlag (0 or 1) and EQUALTOCOUNT (1 or
            ' 2). The join treats two NULL departments as equal, so bills without a department
            ' still pick up their count.
            strSQLString = strSQLString & " LEFT JOIN (SELECT COUNT(SVCCONBILL.CONTAINERTYPENO) G2,SVCORDERCUSTOMER.CUSTOMERNO,SVCHBILL.DEPARTMENTNO FROM SVCCONBILL,MTCONTAINERTYPE,SVCHBILL,SVCORDERCUSTOMER,OMSLSOrder WHERE  SVCHBILL.ORDERCUSTOMERID =SVCORDERCUSTOMER.ORDERCUSTOMERID AND  SVCCONBILL.CONTAINERTYPENO =MTCONTAINERTYPE.CONTAINERTYPENO AND SVCCONBILL.HBILLID =SVCHBILL.HBILLID and OMSLSOrder.OMSLSOrderID=SvcHBill.OMSLSOrderID and OMSLSOrder.FCLFlag=0 AND SVCHBILL.DELETEFLAG =0  AND SVCHBILL.HBILLID>0 AND MTCONTAINERTYPE.EQUALTOCOUNT=1 " & strAttSQL & " GROUP BY SVCORDERCUSTOMER.CUSTOMERNO,SVCHBILL.DEPARTMENTNO)GP2 ON GP2.CUSTOMERNO =SVCORDERCUSTOMER.CUSTOMERNO AND (GP2.DEPARTMENTNO =SVCHBILL.DEPARTMENTNO OR (GP2.DEPARTMENTNO IS NULL AND SVCHBILL.DEPARTMENTNO IS NULL))"
            strSQLString = strSQLString & "  LEFT JOIN (SELECT COUNT(SVCCONBILL.CONTAINERTYPENO) G4,SVCORDERCUSTOMER.CUSTOMERNO,SVCHBILL.DEPARTMENTNO FROM SVCCONBILL,MTCONTAINERTYPE,SVCHBILL,SVCORDERCUSTOMER,OMSLSOrder WHERE  SVCHBILL.ORDERCUSTOMERID =SVCORDERCUSTOMER.ORDERCUSTOMERID AND  SVCCONBILL.CONTAINERTYPENO =MTCONTAINERTYPE.CONTAINERTYPENO AND SVCCONBILL.HBILLID =SVCHBILL.HBILLID and OMSLSOrder.OMSLSOrderID=SvcHBill.OMSLSOrderID and OMSLSOrder.FCLFlag=0 AND SVCHBILL.DELETEFLAG =0  AND SVCHBILL.HBILLID>0 AND MTCONTAINERTYPE.EQUALTOCOUNT=2 " & strAttSQL & " GROUP BY SVCORDERCUSTOMER.CUSTOMERNO,SVCHBILL.DEPARTMENTNO)GP4 ON GP4.CUSTOMERNO =SVCORDERCUSTOMER.CUSTOMERNO AND (GP4.DEPARTMENTNO =SVCHBILL.DEPARTMENTNO OR (GP4.DEPARTMENTNO IS NULL AND SVCHBILL.DEPARTMENTNO IS NULL))"
            strSQLString = strSQLString & "   LEFT JOIN (SELECT COUNT(SVCCONBILL.CONTAINERTYPENO) G2s,SVCORDERCUSTOMER.CUSTOMERNO,SVCHBILL.DEPARTMENTNO FROM SVCCONBILL,MTCONTAINERTYPE,SVCHBILL,SVCORDERCUSTOMER,OMSLSOrder WHERE  SVCHBILL.ORDERCUSTOMERID =SVCORDERCUSTOMER.ORDERCUSTOMERID AND  SVCCONBILL.CONTAINERTYPENO =MTCONTAINERTYPE.CONTAINERTYPENO AND SVCCONBILL.HBILLID =SVCHBILL.HBILLID and OMSLSOrder.OMSLSOrderID=SvcHBill.OMSLSOrderID and OMSLSOrder.FCLFlag=1 AND SVCHBILL.DELETEFLAG =0  AND SVCHBILL.HBILLID>0 AND MTCONTAINERTYPE.EQUALTOCOUNT=1 " & strAttSQL & " GROUP BY SVCORDERCUSTOMER.CUSTOMERNO,SVCHBILL.DEPARTMENTNO)GP2s ON GP2s.CUSTOMERNO =SVCORDERCUSTOMER.CUSTOMERNO AND (GP2s.DEPARTMENTNO =SVCHBILL.DEPARTMENTNO OR (GP2s.DEPARTMENTNO IS NULL AND SVCHBILL.DEPARTMENTNO IS NULL))"
            strSQLString = strSQLString & " LEFT JOIN (SELECT COUNT(SVCCONBILL.CONTAINERTYPENO) G4s,SVCORDERCUSTOMER.CUSTOMERNO,SVCHBILL.DEPARTMENTNO FROM SVCCONBILL,MTCONTAINERTYPE,SVCHBILL,SVCORDERCUSTOMER,OMSLSOrder WHERE  SVCHBILL.ORDERCUSTOMERID =SVCORDERCUSTOMER.ORDERCUSTOMERID AND  SVCCONBILL.CONTAINERTYPENO =MTCONTAINERTYPE.CONTAINERTYPENO AND SVCCONBILL.HBILLID =SVCHBILL.HBILLID and OMSLSOrder.OMSLSOrderID=SvcHBill.OMSLSOrderID and OMSLSOrder.FCLFlag=1 AND SVCHBILL.DELETEFLAG =0  AND SVCHBILL.HBILLID>0 AND MTCONTAINERTYPE.EQUALTOCOUNT=2 " & strAttSQL & " GROUP BY SVCORDERCUSTOMER.CUSTOMERNO,SVCHBILL.DEPARTMENTNO)GP4s ON GP4s.CUSTOMERNO =SVCORDERCUSTOMER.CUSTOMERNO AND (GP4s.DEPARTMENTNO =SVCHBILL.DEPARTMENTNO OR (GP4s.DEPARTMENTNO IS NULL AND SVCHBILL.DEPARTMENTNO IS NULL))"

            ' OMSLSOrder is joined here for the FCLFlag tests in the SELECT list; the GP
            ' subqueries join it on their own.
            strSQLString = strSQLString & "  left join MTDepartment on MTDepartment.departmentNo=svchbill.departmentNo"
            strSQLString = strSQLString & "  left join OMSLSOrder on OMSLSOrder.OMSLSOrderID=SvcHBill.OMSLSOrderID "
            ' Subquery a totals fees per bill before joining, converting each fee as amount times
            ' exchange rate, with a null or non-positive rate treated as 1: 100 at rate 0 gives
            ' 100, 100 at 7.1 gives 710. come sums CREDITDEBITTYPE 1 and go sums CREDITDEBITTYPE
            ' 0, both skipping INNERFEETYPE 2 and ACCOUNTTYPE 3 or 4.
            strSQLString = strSQLString & "  left join (select  Convert(decimal(18,2),SUM(ISNULL((CASE WHEN  INNERFEETYPE<>2  AND SVCACCOUNT.CREDITDEBITTYPE =1 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN (CASE  WHEN SVCACCOUNT.EXCHANGERATE >0 THEN SVCACCOUNT.EXCHANGERATE ELSE 1 END)*SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))) come,"
            strSQLString = strSQLString & "Convert(decimal(18,2),SUM(ISNULL((CASE WHEN  INNERFEETYPE<>2  AND SVCACCOUNT.CREDITDEBITTYPE =0 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN (CASE  WHEN SVCACCOUNT.EXCHANGERATE >0 THEN SVCACCOUNT.EXCHANGERATE ELSE 1 END)*SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))) go,"
            ' money is come minus go, e.g. 710 - 500 = 210; the outer query wraps all three in
            ' ISNULL, so bills without fee rows add 0.
            strSQLString = strSQLString & " Convert(decimal(18,2),(SUM(ISNULL((CASE WHEN  INNERFEETYPE<>2  AND SVCACCOUNT.CREDITDEBITTYPE =1 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN (CASE  WHEN SVCACCOUNT.EXCHANGERATE >0 THEN SVCACCOUNT.EXCHANGERATE ELSE 1 END)*SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0))-SUM(ISNULL((CASE WHEN  INNERFEETYPE<>2  AND SVCACCOUNT.CREDITDEBITTYPE =0 AND ACCOUNTTYPE<>3 AND ACCOUNTTYPE<>4  THEN (CASE  WHEN SVCACCOUNT.EXCHANGERATE >0 THEN SVCACCOUNT.EXCHANGERATE ELSE 1 END)*SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),0)))) money,SvcHBill.HBillID from SvcAccount ,SvcHBill where SvcAccount.HBillID =SvcHBill.HBillID "
            strSQLString = strSQLString & " and SvcHBill.DeleteFlag<>1 and SvcHBill.HBillID>0 group by SvcHBill.HBillID) a on a.HBillID =SvcHBill.HBillID "
            strSQLString = strSQLString & "  WHERE  SVCHBILL.DELETEFLAG<>1 "
            ' Requiring CUSTOMEROBJECT.ValidFlag=1 also drops bills whose customer has no MTOBJECT
            ' row, since a NULL flag fails the test.
            strSQLString = strSQLString & " and CUSTOMEROBJECT.ValidFlag=1 AND SVCHBILL.HBILLID>0   " & strAttSQL
            ' Grouping by customer number as well as name keeps two customers with the same name
            ' on separate rows.
            strSQLString = strSQLString & " GROUP BY SVCORDERCUSTOMER.CUSTOMERNO,CUSTOMEROBJECT.OBJECTNAMEC,GP2.G2,GP4.G4,MTDepartment.DepartmentNameC,GP2s.G2s,GP4s.G4s"

            DTMain = G_objService.DB_ExecSelectSQLTable(strSQLString, False)
            ' The totals row is built only when the query returns rows; otherwise the table is
            ' never passed and the list view is stopped.
            If DTMain.Rows.Count > 0 Then
                Dim drTOTAL As DataRow
                drTOTAL = DTMain.NewRow
                ' Columns 2 through 17 are summed, from the bill count to the container count;
                ' column 1 is set empty and column 18, the blank column, is left unset.
                drTOTAL(0) = "Total:"
                drTOTAL(1) = ""
                drTOTAL(2) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(2)))
                drTOTAL(3) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(3)))
                drTOTAL(4) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(4)))
                drTOTAL(5) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(5)))
                drTOTAL(6) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(6)))
                drTOTAL(7) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(7)))
                drTOTAL(8) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(8)))
                drTOTAL(9) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(9)))
                drTOTAL(10) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(10)))
                drTOTAL(11) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(11)))
                drTOTAL(12) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(12)))
                drTOTAL(13) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(13)))
                drTOTAL(14) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(14)))
                drTOTAL(15) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(15)))
                drTOTAL(16) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(16)))
                drTOTAL(17) = DTMain.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(17)))
                ' Added after all sums are computed, so the totals row is last and its own values
                ' never feed into the sums.
                DTMain.Rows.Add(drTOTAL)
                CtlListViewMy1.SetData(DTMain, True)
            Else
                Me.CtlListViewMy1.Running = False
            End If
        Else
            Me.CtlListViewMy1.Running = False '不自动刷新数据
        End If
        ' Assigned on every request, so the captions appear whether or not data was loaded.
        CtlListViewMy1.CaptionString = strCaption
    End Sub
End Class
