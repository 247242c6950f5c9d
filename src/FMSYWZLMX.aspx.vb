Imports System.Data.DataTableExtensions
Imports AWSysBase.AWService
Public Class FMSYWZLMX
    Inherits AWWebSvrCtl.SysPageBase
    Protected JsonString As String = ""
    Private strCaption As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The attached filter is reused in the aging subquery and in the outer WHERE, so appending
        ' the customer condition here restricts both to one customer.
        Dim strQuery As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim i As Integer = G_objService.SB_MyVal(Request.QueryString("QueryIndex"))
        Dim mainkey As String = G_objService.SB_MyTrim(Request.QueryString("MainKey"))

        ' Single quotes in MainKey are doubled so the value stays one SQL literal; for example,
        ' A'B becomes 'A''B'.
        strQuery = strQuery + " and SvcOrderCustomer.CustomerNo='" + Replace(mainkey, "'", "''") + "'"

        CtlListViewMy1.DoNewUpdate = 288

        ' There are seven headers matching the selected columns: department, job number, and five
        ' receivable aging buckets in days.
        strCaption = "业务部门[2000/0],JOBNO[2500/0],账龄<=30[1800/1],账龄>30and账龄<=60[2100/1],账龄>60and账龄<=90[2100/1],账龄>90and账龄<=120[2100/1],账龄>120[1000/1]"

        ' Data is queried only on postback; the first load leaves the list idle.
        If Not IsPostBack Then
            CtlListViewMy1.Running = False
        Else
            Dim strSQL As String
            Dim dtblGrid As New DataTable

            ' Subquery ZL gives one row per open receivable account (CreditDebitType 1, OverFlag
            ' 0, excluding InnerFeeType 2 and AccountType 4). It places TotalFeeAmount minus
            ' OverFeeAmount, with nulls as zero, into exactly one bucket chosen by RECEIVABLE. For
            ' example, 45 with a total of 1000 and 200 over gives A2=800 and zero in the other
            ' buckets. isnull turns bills without matching accounts into 0.
            strSQL = "select  MTSection.SectionNameC, SvcHBill.MasterCode, Convert(decimal(18,2),isnull(SUM(A1),0)) a, Convert(decimal(18,2),isnull(SUM(A2),0)),Convert(decimal(18,2),isnull(SUM(A3),0)),Convert(decimal(18,2),isnull(SUM(A4),0)),Convert(decimal(18,2),isnull(SUM(A5),0)) from SvcHBill " +
            "left join SvcOrderCustomer on  SvcHBill.OrderCustomerID =SvcOrderCustomer.OrderCustomerID   " +
            " left join (SELECT SVCHBILL.HBILLID,(case when SVCACCOUNT.RECEIVABLE<=30 then(isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end) A1," +
            "(case when SVCACCOUNT.RECEIVABLE<=60 and SVCACCOUNT.RECEIVABLE>30  then(isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end) A2," +
            "(case when SVCACCOUNT.RECEIVABLE<=90 and SVCACCOUNT.RECEIVABLE>60then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end) A3,  " +
            "  (case when SVCACCOUNT.RECEIVABLE<=120 and SVCACCOUNT.RECEIVABLE>90 then(isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end) A4,(case when SVCACCOUNT.RECEIVABLE>120 then(isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end) A5  " +
            "  from  SVCHBILL left join SVCACCOUNT on  SVCHBILL.HBILLID =SVCACCOUNT.HBILLID left join svcordercustomer on svcordercustomer.ordercustomerID =svchbill.ordercustomerID  where SVCACCOUNT.CREDITDEBITTYPE = 1 And SVCACCOUNT.OVERFLAG = 0  AND SVCACCOUNT.INNERFEETYPE <>2 AND SVCACCOUNT.ACCOUNTTYPE<>4 and SvcHBill.DeleteFlag <>1    " + strQuery + " "
            strSQL += " GROUP BY SVCHBILL.HBILLID,RECEIVABLE,SVCACCOUNT.TotalFeeAmount,SVCACCOUNT.OverFeeAmount,SVCACCOUNT.AccountID)ZL on zl.HBillID =SvcHBill.HBillID"

            ' MTSection supplies the department name through the bill's OPSessionNo.
            strSQL += "  left join MTObject on MTObject.ObjectNo =SvcOrderCustomer.CustomerNo " +
                    " left join MTSection on MTSection.SectionNo=SvcHBill.OPSessionNo "

            strSQL += "  where SvcHBill.HBillID>0 and SvcHBill.DeleteFlag <>1 " + strQuery + " "
            ' The query returns one row per MasterCode and department name, with the buckets
            ' summed.
            strSQL += " group by SvcHBill.MasterCode,MTSection.SectionNameC "

            Dim rsResult As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strSQL, False)

            dtblGrid = G_objService.DB_ExecSelectSQLTable(strSQL, False)

            ' With no matching jobs the list stays idle and no totals row is added. Otherwise the
            ' appended row labels column 0 and sums the five bucket columns.
            If dtblGrid.Rows.Count > 0 Then
                '增加合计一行 20170701
                Dim drNew As DataRow = dtblGrid.NewRow
                drNew(0) = "合计："
                drNew(1) = ""

                drNew(2) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(2)))
                drNew(3) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(3)))
                drNew(4) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(4)))
                drNew(5) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(5)))
                drNew(6) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(6)))
                dtblGrid.Rows.Add(drNew)
                '显示数据
                CtlListViewMy1.SetData(dtblGrid, True)
            Else
                CtlListViewMy1.Running = False
            End If


        End If
        ' The caption is applied on every request, including the first load.
        CtlListViewMy1.CaptionString = strCaption

    End Sub

End Class
