Imports System.Data.DataTableExtensions
Imports AWSysBase.AWService
Public Class FMSTicketSelling
    Inherits AWWebSvrCtl.SysPageBase

    Protected JsonString As String = ""
    Private strCaption As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The attached SQL filter from the query string is spliced into the main WHERE clause and
        ' into all three subqueries. It must therefore be empty or a fragment of extra conditions
        ' that begins with a connector such as and.
        Dim strQuery As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim i As Integer = G_objService.SB_MyVal(Request.QueryString("QueryIndex"))
        ' Only a positive QueryIndex selects a query on CtlQuery1; otherwise the control keeps its
        ' own index.
        If i > 0 Then
            CtlQuery1.QryIdx = i
        End If
        CtlListViewMy1.DoNewUpdate = 936

        ' There are twelve headers, one per selected column in the same order: mode,
        ' import/export, bill count, then invoiced, unsettled and settled counts, then the same
        ' three amounts for receivables and then for payables.
        strCaption = "海空运[1000/0],进出口[1000/0],总票数[1500/1],已开票[1200/1],未销[1200/1],已销[1200/1],已开票应收[1400/1],未销应收[1400/1],已销应收[1400/1],已开票应付[1400/1],未销应付[1400/1],已销应付[1400/1]"

        ' On first load nothing is queried and the list stays idle; the report is built only on
        ' postback.
        If Not IsPostBack Then
            CtlListViewMy1.Running = False
        Else
            Dim strSQL As String

            If CtlQuery1.GetQrySQL.Length > 0 Then
                strQuery += CtlQuery1.GetQrySQL
            End If
            Dim dtblGrid As New DataTable
            ' Subquery a yields one row per bill. For each confirmed invoiced account, b sets
            ' cut=1 while TotalFeeAmount minus the summed OverFee is still positive. The bill gets
            ' cut=1 when every such account is still open and cut1=1 otherwise. For example, three
            ' invoiced accounts with two open give SUM(cut)=2 and SUM(a)=3, so cut=0 and cut1=1.
            ' YKP is 1 when the bill has any account with InvoID above zero.
            strSQL = "select (case when SVCHBILL.AIRSEATYPE=0 then '海运' when  SVCHBILL.AIRSEATYPE=3 then '跨流程' else '空运' end )," +
            "(case when SVCHBILL.IMEXTYPE=0 then '出口' when  SVCHBILL.IMEXTYPE=3 then '单项报关' when  SVCHBILL.IMEXTYPE=4 then '单项仓储' when  SVCHBILL.IMEXTYPE=5 then '单项内贸' else'进口' end)," +
            "COUNT(ImExType),sum(YKP),SUM(cut),SUM(cut1)" +
            "  ,Convert(decimal(18,2),sum(dbo.Fun_FMSGetHBLMoney(SvcHBill.HBillID,1,1)))," +
            "Convert(decimal(18,2),sum(wx)),Convert(decimal(18,2),sum(yx)),Convert(decimal(18,2),sum(dbo.Fun_FMSGetHBLMoney(SvcHBill.HBillID,0,1))),Convert(decimal(18,2),sum(wx1)),Convert(decimal(18,2),sum(yx1)) from SvcHBill left join (select SvcHBill.HBillID," +
            "(case when SUM(cut)=SUM(a) then 1 else 0 end)cut,(case when SUM(cut)<>SUM(a) then 1 else 0 end)cut1,(case when isnull(sum(case when svcaccount.InvoID >0 then 1 else 0 end),0) >0 then 1 else 0 end)YKP from svchbill left join svcaccount on " +
            "svcaccount.HBillID =svchbill.HBillID left join (select SvcAccount.accountid,1 a,(case when (SvcAccount.TotalFeeAmount-SUM(isNull(SysAccOverLog.OverFee,0)))>0 then  1 else 0 end) cut from svchbill " +
            "  left join SvcAccount on  SvcHBill.HBillID =SvcAccount.HBillID left join SysAccOverLog on SysAccOverLog.AccountID =SvcAccount.AccountID " +
            " where SvcAccount.InvoID>0 and SvcAccount.ConfirmFlag=1 group by SvcAccount.accountid,SvcAccount.TotalFeeAmount)b on b.AccountID=SvcAccount.AccountID where " +
            " SvcAccount.InvoID>0 and SvcAccount.ConfirmFlag=1 " + strQuery + ""
            ' Subqueries x and x1 are joined per bill. For each confirmed invoiced account, wx is
            ' the remaining balance times ExchangeRate (1 when the rate is not positive), and yx
            ' is the summed OverFee times that rate once nothing remains. For example, total 100,
            ' OverFee 30 and rate 7 give wx=490 and yx=0, while OverFee 100 gives wx=0 and yx=700.
            ' x uses CreditDebitType 1 for the receivable columns and x1 uses type 0 for the
            ' payable columns.
            strSQL += "   group by  SvcHBill.HBillID)a on a.HBillID =SvcHBill.HBillID "
            '----关联收入的海运金额
            strSQL += " left join (select SvcHBill.hbillid, SUM(wx)wx,SUM(yx)yx from svchbill right join (select SVCHBILL.hbilliD,(case when (SvcAccount.TotalFeeAmount-SUM(ISNULL(sysaccoverlog.overfee,0)))>0 then (SvcAccount.TotalFeeAmount-SUM(ISNULL(sysaccoverlog.overfee,0)))*(case  when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end)  else 0 end) wx," +
            " (case when (SvcAccount.TotalFeeAmount-SUM(ISNULL(sysaccoverlog.overfee,0)))<=0 then SUM(ISNULL(sysaccoverlog.overfee,0))*(case  when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end)yx from SvcHBill left join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID" +
            "  LEFt join SysAccOverLog on SysAccOverLog.AccountID =SvcAccount.accountid where SvcAccount.ConfirmFlag=1 and InvoID>0  and SvcAccount.CreditDebitType=1 group by SVCHBILL.hbilliD,SvcAccount.TotalFeeAmount,SvcAccount.ExchangeRate,SvcAccount.AccountID)a on A.HBillID =SvcHBill.HBillID " + strQuery + " group by SvcHBill.HBillID)x on x.HBillID =SvcHBill.HBillID"
            '-----关联费用金额
            strSQL += " left join (select SvcHBill.hbillid, SUM(wx)wx1,SUM(yx)yx1 from svchbill right join (select SVCHBILL.hbilliD,(case when (SvcAccount.TotalFeeAmount-SUM(ISNULL(sysaccoverlog.overfee,0)))>0 then (SvcAccount.TotalFeeAmount-SUM(ISNULL(sysaccoverlog.overfee,0)))*(case  when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end)  else 0 end) wx," +
            " (case when (SvcAccount.TotalFeeAmount-SUM(ISNULL(sysaccoverlog.overfee,0)))<=0 then SUM(ISNULL(sysaccoverlog.overfee,0))*(case  when SvcAccount.ExchangeRate>0 then SvcAccount.ExchangeRate else 1 end) else 0 end)yx from SvcHBill left join SvcAccount on SvcAccount.HBillID =SvcHBill.HBillID" +
            " LEFt join SysAccOverLog on SysAccOverLog.AccountID =SvcAccount.accountid where SvcAccount.ConfirmFlag=1 and InvoID>0  and SvcAccount.CreditDebitType=0 group by SVCHBILL.hbilliD,SvcAccount.TotalFeeAmount,SvcAccount.ExchangeRate,SvcAccount.AccountID)a on A.HBillID =SvcHBill.HBillID " + strQuery + " group by SvcHBill.HBillID)x1 on x1.HBillID =SvcHBill.HBillID"

            ' Only non-deleted bills with AirSeaType other than -1 are counted, grouped into one
            ' row per mode and type pair. The case expressions label any unlisted AirSeaType as
            ' air and any unlisted ImExType as import.
            strSQL += " where SvcHBill.HBillID>0   and AirSeaType<>-1 and SvcHBill.DeleteFlag=0 " + strQuery
            strSQL += "  group by SvcHBill.AirSeaType,SvcHBill.ImExType order by AirSeaType,ImExType"
            dtblGrid = G_objService.DB_ExecSelectSQLTable(strSQL, False)
            ' Each of these seven pairs must appear in the report. A pair missing from the result
            ' is matched by trimming and dash-joining columns 0 and 1, then appended at the end
            ' with zeros in columns 2 to 4 and later columns left unset.
            Dim strTypeList As String = "海运-出口/海运-进口/空运-进口/空运-出口/跨流程-单项报关/跨流程-单项仓储/跨流程-单项内贸"
            strTypeList.Split("/").ToList.ForEach(Sub(r)
                                                      If (dtblGrid.AsEnumerable.Select(Function(a) G_objService.SB_MyTrim(a(0)) + "-" + G_objService.SB_MyTrim(a(1))).ToArray.Contains(r)) = False Then

                                                          dtblGrid.Rows.Add(r.Split("-")(0), r.Split("-")(1), 0, 0, 0)
                                                      End If
                                                  End Sub)


            ' The totals row is built before it is added, so each sum covers only the data rows.
            ' Columns 2 to 11 are summed through SB_MyVal.
            If dtblGrid.Rows.Count > 0 Then
                '增加合计一行 20170701
                Dim drNew As DataRow = dtblGrid.NewRow
                drNew(0) = "Total:"
                drNew(1) = ""
                drNew(2) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(2)))
                drNew(3) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(3)))
                drNew(4) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(4)))
                drNew(5) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(5)))
                drNew(6) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(6)))
                drNew(7) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(7)))
                drNew(8) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(8)))
                drNew(9) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(9)))
                drNew(10) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(10)))
                drNew(11) = dtblGrid.AsEnumerable.Sum(Function(r) G_objService.SB_MyVal(r(11)))

                '显示数据
                dtblGrid.Rows.Add(drNew)
                CtlListViewMy1.SetData(dtblGrid, True)
            Else
                CtlListViewMy1.Running = False
            End If


        End If
        ' The caption is set on every request, including the first load when no data is shown.
        CtlListViewMy1.CaptionString = strCaption

    End Sub

End Class
