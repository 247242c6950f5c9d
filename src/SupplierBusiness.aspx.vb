Option Explicit On
Imports AWWebSvrCtl
Public Class SupplierBusiness
    Inherits AWWebSvrCtl.SysPageBase


    Dim strCaption As String

    Protected JsonString As String = ""


    ''' <summary>
    ''' On postback this builds one row per carrier from truck bills, their transport bills and
    ''' order bills. It adds a 合计 row that sums every numeric column.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Sqlstring As String
        ' The query-string filter and index are handled exactly as on the standing-book report
        ' page.
        Sqlstring = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim QueryIndex As Integer = CInt(G_objService.SB_MyVal(Request.QueryString("QueryIndex")))
        If QueryIndex > 0 Then CtlQuery1.QryIdx = QueryIndex
        CtlListViewMy1.DoNewUpdate = 936

        ' The fifteen captions match the fifteen selected columns by position, starting with the
        ' carrier name.
        strCaption = "运输公司[1800/0]"
        strCaption += ",票数[1300/0]"
        strCaption += ",件数[1300/0]"
        strCaption += ",重量[1300/0]"
        strCaption += ",体积[1300/0]"
        strCaption += ",成本[1300/0]"
        strCaption += ",已签收票数[1300/0]"
        strCaption += ",未签收票数[1300/0]"
        strCaption += ",异常票数[1300/0]"
        strCaption += ",危险品票数[1300/0]"
        strCaption += ",普货票数[1300/0]"
        strCaption += ",整车票数[1300/0]"
        strCaption += ",零担票数[1300/0]"
        strCaption += ",包车票数[1300/0]"
        strCaption += ",保温车票数[1300/0]"


        If Not IsPostBack Then
            CtlListViewMy1.Running = False

        Else
            ' The query control's SQL is appended to the filter and lands after "Where 1=1".
            ' Because of that constant-true condition, every fragment can start with AND.
            If (CtlQuery1.GetQrySQL.Length > 0) Then
                Sqlstring = Sqlstring + CtlQuery1.GetQrySQL()
            End If
            Dim dt As New DataTable

            ' COUNT(ORDERBILLID) counts one ticket per joined order row. The inner joins guarantee
            ' that ORDERBILLID is present.
            Dim sqlstr As String = "SELECT TRKCARRIER.OBJECTNAMEC,COUNT(SVCORDERBILL.ORDERBILLID),SUM(QUANTITYCOUNT),SUM(WEIGHTCOUNT),SUM(VOLUMNCOUNT),"
            ' A negative or missing per-order cost adds 0. Each row adds 1 to exactly one of the
            ' signed (status 200 or above) and unsigned columns, so those two add up to the ticket
            ' count. A missing status counts as unsigned.
            sqlstr &= " SUM(CASE WHEN COPEWITH>=0 THEN COPEWITH ELSE 0 END),SUM(CASE WHEN STATUSORDERBILLTYPE>=200  THEN 1 ELSE 0 END),SUM(CASE WHEN STATUSORDERBILLTYPE>=200  THEN 0 ELSE 1 END),"
            ' The anomaly column adds the number of accident records, so an order with 3 accidents
            ' adds 3. Pay mode 2 and 1 fill the 危险品 and 普货 columns.
            sqlstr &= " SUM(CASE WHEN YC.SUMYC>0 THEN YC.SUMYC ELSE 0 END ),SUM(CASE WHEN SUBPAYMODETYPE =2  THEN 1 ELSE 0 END),SUM(CASE WHEN SUBPAYMODETYPE =1  THEN 1 ELSE 0 END),"
            ' Van types 0, 1, 4 and 2 map positionally to 整车, 零担, 包车 and 保温车, so 4 comes before 2.
            sqlstr &= " SUM(CASE WHEN VANTYPE =0  THEN 1 ELSE 0 END),SUM(CASE WHEN VANTYPE =1  THEN 1 ELSE 0 END),SUM(CASE WHEN VANTYPE =4  THEN 1 ELSE 0 END),SUM(CASE WHEN VANTYPE =2  THEN 1 ELSE 0 END) FROM TRKCARBILL"
            sqlstr &= " LEFT JOIN MTOBJECT AS TRKCARRIER ON TRKCARRIER.OBJECTNO =TRKCARBILL.TRUCKCARRIERNO"
            sqlstr &= " INNER JOIN TRKTRANSBILL ON TRKTRANSBILL.TRKCARBILLID=TRKCARBILL.TRKCARBILLID"
            sqlstr &= " INNER JOIN SVCORDERBILL ON SVCORDERBILL.ORDERBILLID=TRKTRANSBILL.ORDERBILLID"
            sqlstr &= " INNER JOIN SVCORDERPORT ON SVCORDERBILL.ORDERPORTID=SVCORDERPORT.ORDERPORTID"
            sqlstr &= " INNER JOIN SVCORDERQUANTITY ON SVCORDERQUANTITY.ORDERQUANTITYID=SVCORDERBILL.ORDERQUANTITYID"
            ' Accidents are counted per order before joining, so each order meets at most one YC
            ' row.
            sqlstr &= " LEFT JOIN (SELECT ORDERBILLID,COUNT(ORDERBILLID) AS SUMYC  FROM TRKACCIDENT   GROUP BY ORDERBILLID) AS YC ON YC.ORDERBILLID=SVCORDERBILL.ORDERBILLID "
            ' COPEWITH is the sum of an order's debit-type (0) fees. The fee-type join supplies no
            ' selected column.
            sqlstr &= " LEFT JOIN (SELECT ORDERBILLID,SUM(CASE WHEN SVCACCOUNT.CREDITDEBITTYPE=0 THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END) AS COPEWITH FROM SVCACCOUNT "
            sqlstr &= " LEFT JOIN MTFEETYPE ON SVCACCOUNT.FEETYPENO=MTFEETYPE.FEETYPENO GROUP BY ORDERBILLID) AS A ON A.ORDERBILLID=SVCORDERBILL.ORDERBILLID  "
            sqlstr &= "Where 1=1 " & Sqlstring
            ' The grouping is by carrier name, so carriers with the same name, or rows with no
            ' carrier, merge into one row.
            sqlstr &= "   GROUP BY OBJECTNAMEC"
            dt = G_objService.DB_ExecSelectSQLTable(sqlstr, False)
            If dt.Rows.Count > 0 Then
                Dim i As Integer
                ' Fourteen slots hold the sums of result columns 1 to 14. Slot k collects column
                ' k+1.
                Dim sumResult(13) As Decimal

                For i = 0 To dt.Rows.Count - 1
                    sumResult(0) = sumResult(0) + CDbl(dt.Rows(i)(1))
                    sumResult(1) = sumResult(1) + CDbl(dt.Rows(i)(2))
                    sumResult(2) = sumResult(2) + CDbl(dt.Rows(i)(3))
                    sumResult(3) = sumResult(3) + CDbl(dt.Rows(i)(4))
                    sumResult(4) = sumResult(4) + CDbl(dt.Rows(i)(5))
                    sumResult(5) = sumResult(5) + CDbl(dt.Rows(i)(6))
                    sumResult(6) = sumResult(6) + CDbl(dt.Rows(i)(7))
                    sumResult(7) = sumResult(7) + CDbl(dt.Rows(i)(8))
                    sumResult(8) = sumResult(8) + CDbl(dt.Rows(i)(9))
                    sumResult(9) = sumResult(9) + CDbl(dt.Rows(i)(10))
                    sumResult(10) = sumResult(10) + CDbl(dt.Rows(i)(11))
                    sumResult(11) = sumResult(11) + CDbl(dt.Rows(i)(12))
                    sumResult(12) = sumResult(12) + CDbl(dt.Rows(i)(13))
                    sumResult(13) = sumResult(13) + CDbl(dt.Rows(i)(14))

                Next
                Dim dr As DataRow
                dr = dt.NewRow
                ' The 合计 row goes into the carrier column. Its values are the running sums, and it
                ' is added after the loop so it is not part of them.
                dr.Item(0) = "合计"
                dr.Item(1) = sumResult(0)
                dr.Item(2) = sumResult(1)
                dr.Item(3) = sumResult(2)
                dr.Item(4) = sumResult(3)
                dr.Item(5) = sumResult(4)
                dr.Item(6) = sumResult(5)
                dr.Item(7) = sumResult(6)
                dr.Item(8) = sumResult(7)
                dr.Item(9) = sumResult(8)
                dr.Item(10) = sumResult(9)
                dr.Item(11) = sumResult(10)
                dr.Item(12) = sumResult(11)
                dr.Item(13) = sumResult(12)
                dr.Item(14) = sumResult(13)
                dt.Rows.Add(dr)

                CtlListViewMy1.SetData(dt, False)
            Else
                CtlListViewMy1.Running = False
            End If
        End If
        ' The captions are set on every request, whether or not data was loaded.
        CtlListViewMy1.CaptionString = strCaption
    End Sub

End Class
