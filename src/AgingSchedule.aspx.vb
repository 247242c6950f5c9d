''' <summary>
''' Builds an aging report of account amounts grouped by invoice object name. Each group is split
''' into five day-ranges counted from the invoice date, with each range's share of the group total.
''' The first request only sets up the grid with its run flag off. Each postback merges the
''' query-string filter with the query control's filter, runs one grouped SQL statement, appends a
''' totals row and binds the table to the list view. The caption string is rebuilt on every request
''' and lists twelve columns in the same order as the SELECT.
''' </summary>
Public Class AgingSchedule
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents CtlQuery1 As Global.AWWebSvrCtl.CustomControls.CtlQuery
    Protected WithEvents CtlListViewMy1 As Global.AWWebSvrCtl.CustomControls.CtlListViewMy

    Dim strCaption As String
    Protected JsonString As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim AttSQL As String
        Dim TempNo As Integer

        ' The query-string fragment passes through SB_CheckAttSQL before use, and on a postback
        ' the query control's fragment is appended to it. The combined text lands directly after
        ' the fixed WHERE conditions, so a non-empty fragment has to continue that clause, for
        ' example by starting with AND.
        AttSQL = G_objService.SB_CheckAttSQL(Request.QueryString.Item("AttSQL"))
        ' Only a positive QueryIndex selects a saved query on the query control; zero or a
        ' negative value leaves QryIdx as it is.
        TempNo = G_objService.SB_MyVal(Request.QueryString.Item("QueryIndex"))
        If TempNo > 0 Then
            CtlQuery1.QryIdx = TempNo
        End If
        CtlListViewMy1.DoNewUpdate = 936
        ' Caption entries line up by position with the SELECT columns: object name, then total,
        ' then an amount and a percentage for each of the five aging ranges.
        strCaption = "账龄对象[2500/0]"
        strCaption = strCaption + ",总金额[1500/0]"
        strCaption = strCaption + ",账龄<30[1800/0]"
        strCaption = strCaption + ",占比%[1000/0]"

        strCaption = strCaption + ",30<=账龄<60[1800/0]"
        strCaption = strCaption + ",占比%[1000/0]"

        strCaption = strCaption + ",60<=账龄<90[1800/0]"
        strCaption = strCaption + ",占比%[1000/0]"

        strCaption = strCaption + ",90<=账龄<120[1800/0]"
        strCaption = strCaption + ",占比%[1000/0]"

        strCaption = strCaption + ",账龄>=120[1800/0]"
        strCaption = strCaption + ",占比%[1000/0]"


        ' On the first request no query runs and the grid stays idle; data is produced only after
        ' the query form is posted back.
        If IsPostBack = False Then
            CtlListViewMy1.Running = False
        Else
            If CtlQuery1.GetQrySQL.Length > 0 Then
                AttSQL = AttSQL + CtlQuery1.GetQrySQL
            End If
            Dim TempTable As DataTable = New DataTable
            Dim TempSql As String = ""
            ' Every amount is TotalFeeAmount minus OverFeeAmount, summed per object name. Line
            ' breaks are stripped from the name both here and in GROUP BY, so names that differ
            ' only by an embedded CR LF fall into one group.
            TempSql += "    SELECT REPLACE(SvcInvoice.ObjectName, CHAR(13) + CHAR(10), '') ObjectName, (SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)), "
            ' Age is counted in whole days from InvoiceDate to the server's current date, so the
            ' same data can land in different buckets on different days. The five ranges do not
            ' overlap and together cover every age, so the bucket amounts add up to the total
            ' column apart from rounding.
            TempSql += vbCrLf + "	 Convert(decimal(18,2),ROUND(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<30 THEN (SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT) ELSE 0 END),2))," '小于30天金额
            ' Each percentage divides the rounded bucket amount by the group total, multiplies by
            ' 100, keeps two decimals and appends a percent sign, so it comes back as text. For
            ' example, 250 out of a total of 1000 gives 25.00%. The HAVING clause drops groups
            ' whose total is zero, which keeps this divisor nonzero.
            TempSql += vbCrLf + "   (CAST(CONVERT( DECIMAL(18,2),(ROUND(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<30 THEN (SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT) ELSE 0 END),2)/(SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)))*100)AS VARCHAR(10))+'%'),"   '小于30天占比

            TempSql += vbCrLf + "	Convert(decimal(18,2),ROUND(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=30 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<60 THEN (SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT) ELSE 0 END),2))," '大于等于30天，小于60天金额
            TempSql += vbCrLf + "	(CONVERT(varchar(50),(CONVERT( DECIMAL(18,2),(ROUND(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=30 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<60  THEN (SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT) ELSE 0 END),2)/(SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)))*100)))+'%')," '大于等于30天，小于60天占比

            TempSql += vbCrLf + "	Convert(decimal(18,2),ROUND(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=60 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<90 THEN (SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT) ELSE 0 END),2))," '大于等于60天，小于90天金额
            TempSql += vbCrLf + "	(CONVERT(varchar(50),(CONVERT( DECIMAL(18,2),(ROUND(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=60 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<90  THEN (SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT) ELSE 0 END),2)/(SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)))*100)))+'%')," '大于等于60天，小于90天占比

            TempSql += vbCrLf + "	Convert(decimal(18,2),ROUND(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=90 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<120 THEN (SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT) ELSE 0 END),2))," '大于等于90天，小于120天金额
            TempSql += vbCrLf + "	(CONVERT(varchar(50),(CONVERT( DECIMAL(18,2),(ROUND(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=90 AND DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())<120  THEN (SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT) ELSE 0 END),2)/(SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)))*100)))+'%')," '大于等于90天，小于120天占比

            TempSql += vbCrLf + "	Convert(decimal(18,2),ROUND(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=120 THEN (SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT) ELSE 0 END),2))," '大于等于120天金额
            TempSql += vbCrLf + "	(CONVERT(varchar(50),(CONVERT( DECIMAL(18,2),(ROUND(SUM(CASE WHEN DATEDIFF(DAY,SvcInvoice.InvoiceDate,GETDATE())>=120   THEN (SVCACCOUNT.TOTALFEEAMOUNT-SVCACCOUNT.OVERFEEAMOUNT) ELSE 0 END),2)/(SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)))*100) ))+'%')" '大于等于120天占比

            TempSql += vbCrLf + "   FROM "
            TempSql += vbCrLf + "	SVCACCOUNT"
            TempSql += vbCrLf + "	inner JOIN MTOBJECT AS CUSTOMEROBJECT ON SvcAccount.FeeObjectNo=CUSTOMEROBJECT.OBJECTNO"
            TempSql += vbCrLf + "	inner join SvcInvoice on SvcInvoice.InvoiceID =SvcAccount.InvoID "
            ' Before grouping, the query leaves out rows with a zero fee or a zero difference,
            ' rows whose invoice lacks FirstSHFlag 1, and invoices not dated after the date floor.
            TempSql += vbCrLf + "	WHERE  SvcAccount.TotalFeeAmount<>0 And   SVCACCOUNT.TOTALFEEAMOUNT-SvcAccount.OverFeeAmount<>0   and SvcInvoice.FirstSHFlag=1  AND SvcInvoice.InvoiceDate>'1900-01-01' " & AttSQL
            TempSql += vbCrLf + "   GROUP BY REPLACE(SvcInvoice.ObjectName, CHAR(13) + CHAR(10), '') having 	Convert(decimal(18,2),(SUM(SvcAccount.TotalFeeAmount-SvcAccount.OverFeeAmount)))<>0"

            TempTable = G_objService.DB_ExecSelectSQLTable(TempSql, False)

            ' An empty result switches the grid off rather than binding a table that would hold
            ' only a totals row.
            If TempTable.Rows.Count > 0 Then
                Dim Lp As Integer
                ' Six running totals cover the numeric columns 1, 2, 4, 6, 8 and 10. The odd
                ' columns from 3 onward hold percentage text and are skipped.
                Dim Total(5) As Decimal
                For Lp = 0 To TempTable.Rows.Count - 1
                    Total(0) += CDbl(TempTable.Rows.Item(Lp).Item(1))
                    Total(1) += CDbl(TempTable.Rows.Item(Lp).Item(2))
                    Total(2) += CDbl(TempTable.Rows.Item(Lp).Item(4))
                    Total(3) += CDbl(TempTable.Rows.Item(Lp).Item(6))
                    Total(4) += CDbl(TempTable.Rows.Item(Lp).Item(8))
                    Total(5) += CDbl(TempTable.Rows.Item(Lp).Item(10))
                Next
                Dim tempRow As DataRow

                tempRow = TempTable.NewRow
                ' The totals row reuses the query's column layout. Amounts go into the numeric
                ' positions, and the percentage positions get empty text because those columns are
                ' strings. The row is added last, so it follows the grouped rows.
                tempRow.Item(0) = "合计："
                tempRow.Item(1) = Total(0)
                tempRow.Item(2) = Total(1)
                tempRow.Item(3) = ""
                tempRow.Item(4) = Total(2)
                tempRow.Item(5) = ""
                tempRow.Item(6) = Total(3)
                tempRow.Item(7) = ""
                tempRow.Item(8) = Total(4)
                tempRow.Item(9) = ""
                tempRow.Item(10) = Total(5)
                tempRow.Item(11) = ""
                TempTable.Rows.Add(tempRow)
                CtlListViewMy1.SetData(TempTable, True)
            Else
                CtlListViewMy1.Running = False
            End If
        End If
        ' Set on every request, including the first, so the grid always has column titles.
        CtlListViewMy1.CaptionString = strCaption
    End Sub

End Class
