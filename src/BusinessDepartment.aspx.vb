''' <summary>
''' Summarises order bills per business department. For each department it reports bill counts by
''' urgency, goods kind and vehicle kind, quantity, weight and volume totals split by goods kind,
''' fee sums, and signed versus unsigned counts. Like the aging page, it queries only on postback,
''' combining the query-string filter with the query control's filter, then sums every numeric
''' column into a totals row and binds the table to the list view. Fee figures come from a subquery
''' that first sums account rows per bill. The caption string lists twenty-three columns in SELECT
''' order.
''' </summary>
Public Class BusinessDepartment
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents CtlQuery1 As Global.AWWebSvrCtl.CustomControls.CtlQuery
    Protected WithEvents CtlListViewMy1 As Global.AWWebSvrCtl.CustomControls.CtlListViewMy

    Dim strCaption As String
    Protected JsonString As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim AttSQL As String
        Dim TempNo As Integer

        ' The checked query-string fragment and, on postback, the query control's fragment are
        ' appended after Where 1=1. That condition lets either fragment begin with AND whether or
        ' not the other is present.
        AttSQL = G_objService.SB_CheckAttSQL(Request.QueryString.Item("AttSQL"))
        ' A positive QueryIndex chooses the query control's saved query; otherwise QryIdx keeps
        ' its existing value.
        TempNo = G_objService.SB_MyVal(Request.QueryString.Item("QueryIndex"))
        If TempNo > 0 Then
            CtlQuery1.QryIdx = TempNo
        End If
        CtlListViewMy1.DoNewUpdate = 936
        ' Captions map by position to the SELECT list. The four vehicle-count captions follow the
        ' VANTYPE order used there, 0, 1, 4 and then 2, so reordering either side misaligns titles
        ' and figures.
        strCaption = "业务部门[1800/0]"
        strCaption = strCaption + ",票数[1500/0]"
        strCaption = strCaption + ",加急票数[1500/0]"
        strCaption = strCaption + ",危险品票数[1500/0]"
        strCaption = strCaption + ",件数[1800/0]"
        strCaption = strCaption + ",重量[1800/0]"
        strCaption = strCaption + ",体积[1800/0]"
        strCaption = strCaption + ",正常票数[1500/0]"
        strCaption = strCaption + ",零担票数[1500/0]"
        strCaption = strCaption + ",包车票数[1500/0]"
        strCaption = strCaption + ",保温车票数[1500/0]"
        strCaption = strCaption + ",普货件数[1800/0]"
        strCaption = strCaption + ",普货重量[1800/0]"
        strCaption = strCaption + ",普货体积[1800/0]"
        strCaption = strCaption + ",危险品件数[1800/0]"
        strCaption = strCaption + ",危险品重量[1800/0]"
        strCaption = strCaption + ",危险品体积[1800/0]"
        strCaption = strCaption + ",运费[2000/0]"
        strCaption = strCaption + ",加急费[2000/0]"
        strCaption = strCaption + ",其他费用[2000/0]"
        strCaption = strCaption + ",应收[2000/0]"
        strCaption = strCaption + ",已签收票数[1300/0]"
        strCaption = strCaption + ",未签收票数[1300/0]"

        ' The first load leaves the grid idle without touching the database.
        If IsPostBack = False Then
            CtlListViewMy1.Running = False
        Else
            If CtlQuery1.GetQrySQL.Length > 0 Then
                AttSQL = AttSQL + CtlQuery1.GetQrySQL
            End If
            Dim TempTable As DataTable = New DataTable
            Dim TempSql As String = ""
            TempSql += "SELECT "
            TempSql += "	SECTIONNO.SECTIONNAMEC,"
            TempSql += "	COUNT(SVCORDERBILL.ORDERBILLID),"
            ' Counts are built as SUM of CASE 1 ELSE 0, so several conditional counts come from
            ' one pass. By caption order, SINGLETYPE 2 feeds the urgent count and SUBPAYMODETYPE 2
            ' the dangerous-goods count. SUBPAYMODETYPE 1 feeds the general-goods quantity, weight
            ' and volume below.
            TempSql += "	SUM(CASE WHEN SINGLETYPE =2  THEN 1 ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN SUBPAYMODETYPE =2  THEN 1 ELSE 0 END),"
            TempSql += "	SUM(QUANTITYCOUNT),SUM(WEIGHTCOUNT),SUM(VOLUMNCOUNT),"
            TempSql += "	SUM(CASE WHEN VANTYPE =0  THEN 1 ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN VANTYPE =1  THEN 1 ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN VANTYPE =4  THEN 1 ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN VANTYPE =2  THEN 1 ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN SUBPAYMODETYPE =1  THEN QUANTITYCOUNT ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN SUBPAYMODETYPE =1  THEN WEIGHTCOUNT ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN SUBPAYMODETYPE =1  THEN VOLUMNCOUNT ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN SUBPAYMODETYPE =2  THEN QUANTITYCOUNT ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN SUBPAYMODETYPE =2  THEN WEIGHTCOUNT ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN SUBPAYMODETYPE =2  THEN VOLUMNCOUNT ELSE 0 END),"
            TempSql += "	SUM(YFEE),SUM(JFEE),SUM(OFEE),SUM(RECEIVABLE),"

            ' A row whose STATUSORDERBILLTYPE is 200 or more counts as signed, and every other
            ' row, including a null status, counts as unsigned. The two columns therefore always
            ' add up to the group's row count.
            TempSql += "	SUM(CASE WHEN STATUSORDERBILLTYPE>=200  THEN 1 ELSE 0 END),"
            TempSql += "	SUM(CASE WHEN STATUSORDERBILLTYPE>=200  THEN 0 ELSE 1 END) "
            TempSql += "FROM "
            TempSql += "	SVCORDERBILL"
            TempSql += "	INNER JOIN SVCORDERCUSTOMER ON SVCORDERBILL.ORDERCUSTOMERID=SVCORDERCUSTOMER.ORDERCUSTOMERID "
            ' The customer join also requires OBLINNERTYPE 182, so only bills with such a customer
            ' row are reported.
            TempSql += "	AND OBLINNERTYPE=182 "
            TempSql += "	INNER JOIN SVCORDERQUANTITY ON SVCORDERQUANTITY.ORDERQUANTITYID=SVCORDERBILL.ORDERQUANTITYID"
            TempSql += "	INNER JOIN SVCORDERSHIPPER ON SVCORDERBILL.ORDERSHIPPERID=SVCORDERSHIPPER.ORDERSHIPPERID"
            ' Department names come through a LEFT JOIN, so bills without a matching MTSECTION row
            ' are kept and grouped together under a null name.
            TempSql += "	LEFT JOIN MTSECTION AS SECTIONNO ON SVCORDERBILL.SECTIONNO=SECTIONNO.SECTIONNO"
            ' The fee subquery groups SVCACCOUNT by ORDERBILLID before the join. Joining account
            ' rows directly would repeat each bill once per account line and inflate the bill
            ' count and the quantity, weight and volume sums.
            TempSql += "	LEFT JOIN ("
            TempSql += "		SELECT "
            TempSql += "			ORDERBILLID,"
            TempSql += "			SUM (CASE WHEN MTFEETYPE.FEETYPENO = '386'  THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END) AS YFEE," '运费
            TempSql += "			SUM(CASE WHEN MTFEETYPE.FEETYPENO = '397'  THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END) AS JFEE," '加急费用
            ' OFEE takes every fee type other than 386 and 397, including rows with no matching
            ' fee type. For each bill, YFEE, JFEE and OFEE therefore add up to all its account
            ' amounts. RECEIVABLE filters on CREDITDEBITTYPE 1 instead and is independent of that
            ' split.
            TempSql += "			SUM(CASE WHEN MTFEETYPE.FEETYPENO = '397'  THEN 0  WHEN MTFEETYPE.FEETYPENO = '386'  THEN 0  ELSE SVCACCOUNT.TOTALFEEAMOUNT END) AS OFEE," '其他费用,除了运费加急费
            TempSql += "			SUM(CASE WHEN SVCACCOUNT.CREDITDEBITTYPE=1 THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END) AS RECEIVABLE " '应收
            TempSql += "		FROM "
            TempSql += "			SVCACCOUNT "
            TempSql += "			LEFT JOIN MTFEETYPE ON SVCACCOUNT.FEETYPENO=MTFEETYPE.FEETYPENO  "
            TempSql += "			GROUP BY ORDERBILLID) AS A ON A.ORDERBILLID=SVCORDERBILL.ORDERBILLID "
            TempSql += "Where 1=1 " & AttSQL
            TempSql += "GROUP BY SECTIONNO.SECTIONNAMEC"

            TempTable = G_objService.DB_ExecSelectSQLTable(TempSql, False)

            If TempTable.Rows.Count > 0 Then
                Dim Lp As Integer
                ' Twenty-two running totals, one per numeric column 1 to 22; column 0 is the
                ' department name. Every column after the name is numeric, so each total goes back
                ' into the same position in the totals row.
                Dim Total(21) As Decimal
                For Lp = 0 To TempTable.Rows.Count - 1
                    Total(0) += CDbl(TempTable.Rows.Item(Lp).Item(1))
                    Total(1) += CDbl(TempTable.Rows.Item(Lp).Item(2))
                    Total(2) += CDbl(TempTable.Rows.Item(Lp).Item(3))
                    Total(3) += CDbl(TempTable.Rows.Item(Lp).Item(4))
                    Total(4) += CDbl(TempTable.Rows.Item(Lp).Item(5))
                    Total(5) += CDbl(TempTable.Rows.Item(Lp).Item(6))
                    Total(6) += CDbl(TempTable.Rows.Item(Lp).Item(7))
                    Total(7) += CDbl(TempTable.Rows.Item(Lp).Item(8))
                    Total(8) += CDbl(TempTable.Rows.Item(Lp).Item(9))
                    Total(9) += CDbl(TempTable.Rows.Item(Lp).Item(10))
                    Total(10) += CDbl(TempTable.Rows.Item(Lp).Item(11))
                    Total(11) += CDbl(TempTable.Rows.Item(Lp).Item(12))
                    Total(12) += CDbl(TempTable.Rows.Item(Lp).Item(13))
                    Total(13) += CDbl(TempTable.Rows.Item(Lp).Item(14))
                    Total(14) += CDbl(TempTable.Rows.Item(Lp).Item(15))
                    Total(15) += CDbl(TempTable.Rows.Item(Lp).Item(16))
                    Total(16) += CDbl(TempTable.Rows.Item(Lp).Item(17))
                    Total(17) += CDbl(TempTable.Rows.Item(Lp).Item(18))
                    Total(18) += CDbl(TempTable.Rows.Item(Lp).Item(19))
                    Total(19) += CDbl(TempTable.Rows.Item(Lp).Item(20))
                    Total(20) += CDbl(TempTable.Rows.Item(Lp).Item(21))
                    Total(21) += CDbl(TempTable.Rows.Item(Lp).Item(22))
                Next
                Dim tempRow As DataRow

                tempRow = TempTable.NewRow
                ' The totals row is added after the grouped rows, so it shows last.
                tempRow.Item(0) = "合计"
                tempRow.Item(1) = Total(0)
                tempRow.Item(2) = Total(1)
                tempRow.Item(3) = Total(2)
                tempRow.Item(4) = Total(3)
                tempRow.Item(5) = Total(4)
                tempRow.Item(6) = Total(5)
                tempRow.Item(7) = Total(6)
                tempRow.Item(8) = Total(7)
                tempRow.Item(9) = Total(8)
                tempRow.Item(10) = Total(9)
                tempRow.Item(11) = Total(10)
                tempRow.Item(12) = Total(11)
                tempRow.Item(13) = Total(12)
                tempRow.Item(14) = Total(13)
                tempRow.Item(15) = Total(14)
                tempRow.Item(16) = Total(15)
                tempRow.Item(17) = Total(16)
                tempRow.Item(18) = Total(17)
                tempRow.Item(19) = Total(18)
                tempRow.Item(20) = Total(19)
                tempRow.Item(21) = Total(20)
                tempRow.Item(22) = Total(21)
                TempTable.Rows.Add(tempRow)
                CtlListViewMy1.SetData(TempTable, False)
            Else
                ' When there are no department rows, no totals row is built and the grid is
                ' switched off.
                CtlListViewMy1.Running = False
            End If
        End If
        ' Assigned on every request, so the titles appear even before the first query.
        CtlListViewMy1.CaptionString = strCaption
    End Sub

End Class
