Imports System.Web.UI.Page
Imports System.Data.SqlClient
Imports AWCWTOMS.CWReceivable
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail

Partial Public Class FMSCWRecivableCope
    Inherits AWWebSvrCtl.SysPageBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Column layout for the grid, one entry per column of the result table in the same order (15
    ''' in all), each a title followed by bracketed numbers.
    ''' </summary>
    Dim strCaption As String
    Protected JsonString As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim lngCurrLine As Long
        Dim i As Integer
        Dim objAdoRecordset As ADODB.Recordset

        '----- 获取查询SQL语句
        Dim strAttSQL As String = AWSvcMain.G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        ' A positive QueryIndex selects the query definition used by CtlQuery1; zero or below
        ' leaves the control unchanged.
        Dim intQueryIndex As Integer = AWSvcMain.G_objService.SB_MyVal(Request.QueryString("QueryIndex"))
        If intQueryIndex > 0 Then
            Me.CtlQuery1.QryIdx = intQueryIndex
        End If

        '----- 设置ListView控件。
        Me.CtlListViewMy1.DoNewUpdate = 936

        Me.strCaption = "业务编号[0/0],业务部门[2500/0],票数[1000/1],总金额[1800/1]," &
                "账期内金额[1500/1],账龄<=30[1800/1],%[1000/1],账龄>30and账龄<=60[2100/1],%[1000/1],账龄>60and账龄<=90[2100/1],%[1000/1]," &
                "账龄>90and账龄<=120[2100/1],%[1000/1],账龄>120[1000/1],%[1000/1]"
        If Not Page.IsPostBack Then
            '-----     设置为浏览状态（必须在首次Load时设置，否则以后的事件中设置DATA为空后，表格变空白！）
            Me.CtlListViewMy1.Running = False
        Else

            '----- 准备数据
            '取查询SQL
            If Me.CtlQuery1.GetQrySQL().Length > 0 Then
                ' The query control's condition is appended to the filter from the query string.
                ' The combined text is later pasted into two WHERE clauses, so it has to begin
                ' with a connector such as AND.
                strAttSQL = strAttSQL & Me.CtlQuery1.GetQrySQL()
            End If

            Dim DT As New DataTable
            Dim StrSql As String
            ' Outer select, one row per section: 0 number, 1 name, 2 bill count, 3 total
            ' outstanding (A6), 4 amount within contract term (A7). Then come A1 to A5, each
            ' followed by its share of A6 in percent, rounded to 3 places, or 0 when A6 is not
            ' positive.
            StrSql = "select MtSection.SectionNO, MTSection.SectionNameC,COUNT(SectionNameC),Convert(decimal(18,2),ISNULL(sum(a6),0)),Convert(decimal(18,2),ISNULL(sum(a7),0)),isnull(SUM(A1),0),Convert(decimal(18,3),(case when ISNULL(sum(a6),0)>0 then " _
                & " ROUND((CAST(isnull(SUM(A1),0) AS FLOAT)/ISNULL(sum(a6),0))*100,3) else 0 end)),"
            StrSql = StrSql + "isnull(SUM(A2),0),Convert(decimal(18,3),(case when ISNULL(sum(a6),0)>0 then " _
                & " ROUND((CAST(isnull(SUM(A2),0) AS FLOAT)/ISNULL(sum(a6),0))*100,3) else 0 end)),isnull(SUM(A3),0),Convert(decimal(18,3),(case when ISNULL(sum(a6),0)>0 then " _
                & " ROUND((CAST(isnull(SUM(A3),0) AS FLOAT)/ISNULL(sum(a6),0))*100,3) else 0 end)),isnull(SUM(A4),0),Convert(decimal(18,3),(case when ISNULL(sum(a6),0)>0 then " _
                & " ROUND((CAST(isnull(SUM(A4),0) AS FLOAT)/ISNULL(sum(a6),0))*100,3) else 0 end)),"
            StrSql = StrSql + " isnull(SUM(A5),0),Convert(decimal(18,3),(case when ISNULL(sum(a6),0)>0 then " _
                & " ROUND((CAST(isnull(SUM(A5),0) AS FLOAT)/ISNULL(sum(a6),0))*100,3) else 0 end)) from SvcHBill left join SvcOrderCustomer on  SvcHBill.OrderCustomerID =SvcOrderCustomer.OrderCustomerID    "

            ' Subquery ZL gives one row per bill and contract date. Each account's outstanding
            ' amount is (TotalFeeAmount minus OverFeeAmount) times ExchangeRate, and it goes into
            ' one age bucket by RECEIVABLE. For example, RECEIVABLE 45 with amounts 100 and 40 at
            ' rate 2 puts 120 in A2. A7 sums accounts whose contract date is 1 to RECEIVABLE days
            ' after today.
            StrSql = StrSql + " inner join (SELECT SVCHBILL.HBILLID, " _
                         & "sum((case when SVCACCOUNT.RECEIVABLE<=30 then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A1," _
                         & "sum((case when SVCACCOUNT.RECEIVABLE<=60 and SVCACCOUNT.RECEIVABLE>30  then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A2," _
                         & "sum((case when SVCACCOUNT.RECEIVABLE<=90 and SVCACCOUNT.RECEIVABLE>60then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A3," _
                         & "sum((case when SVCACCOUNT.RECEIVABLE<=120 and SVCACCOUNT.RECEIVABLE>90 then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A4," _
                         & " sum((case when SVCACCOUNT.RECEIVABLE>120 then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A5 ," _
                         & "sum((isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0))*svcaccount.ExchangeRate) A6,sum((case when DATEDIFF(D,GETDATE(),ContractDate) <=Receivable and  DATEDIFF(D,GETDATE(),ContractDate)>0 then (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0)) else 0 end)*svcaccount.ExchangeRate) A7 " _
                         & "FROM SVCHBILL left join SVCACCOUNT on  SVCHBILL.HBILLID =SVCACCOUNT.HBILLID left join SvcOrderCustomer on SvcHBill.OrderCustomerID =SvcOrderCustomer.OrderCustomerID left join MTObject on MTObject.ObjectNo =SvcOrderCustomer.CustomerNo " _
                         & " where SVCACCOUNT.CREDITDEBITTYPE = 0 "
            ' Only confirmed debit entries with a positive outstanding amount enter the buckets;
            ' the listed fee, account and over-flag types and deleted bills are left out.
            StrSql = StrSql + "  AND SVCACCOUNT.INNERFEETYPE <>2 AND SVCACCOUNT.ACCOUNTTYPE<>4  and SvcAccount.OverFlag<>2 and SvcHBill.DeleteFlag <>1   and SvcAccount.ConfirmFlag=1   and (isnull(svcaccount.TotalFeeAmount,0)-isnull(svcaccount.OverFeeAmount,0))>0  " & strAttSQL & " "

            ' The inner join drops bills with no qualifying account, so the bill count only
            ' includes bills that still have something outstanding.
            StrSql = StrSql + " GROUP BY SVCHBILL.HBILLID,MTObject.ContractDate)ZL on zl.HBillID =SvcHBill.HBillID"
            StrSql = StrSql + "  left join MTSection on MTSection.SectionNo =SvcHBill.OPSessionNo  "
            ' Bills with no valid, undeleted section are removed here, since the left join leaves
            ' their section columns null.
            StrSql = StrSql + "  where SvcHBill.HBillID>0 and MTSection.DeleteFlag <>1 and MTSection.ValidFlag=1 and SvcHBill.DeleteFlag <>1  " & strAttSQL & " "
            StrSql = StrSql + " group by SectionNameC,MTSection.SectionNo "


            Dim Rs As ADODB.Recordset
            Rs = AWSvcMain.G_objService.DB_ExecSelectSQL(StrSql, False)
            DT = AWSvcMain.G_objService.DB_ExecSelectSQLTable(StrSql, False)
            ' With no matching rows the grid stays in browse state and no total row is built.
            If DT.Rows.Count = 0 Then
                '-----     设置为浏览状态
                Me.CtlListViewMy1.Running = False
            Else
                Dim i1 As Integer
                ' Running totals: 0 bill count, 1 total (column 3), 2 in-term amount, and 3 to 7
                ' the five age buckets from columns 5, 7, 9, 11 and 13. Percent columns are
                ' skipped here and recomputed below.
                Dim Hj(7) As Decimal
                For i1 = 0 To DT.Rows.Count - 1
                    Hj(0) = Hj(0) + CDbl(DT.Rows(i1)(2))
                    Hj(1) = Hj(1) + CDbl(DT.Rows(i1)(3))
                    Hj(2) = Hj(2) + CDbl(DT.Rows(i1)(4))
                    Hj(3) = Hj(3) + CDbl(DT.Rows(i1)(5))
                    Hj(4) = Hj(4) + CDbl(DT.Rows(i1)(7))
                    Hj(5) = Hj(5) + CDbl(DT.Rows(i1)(9))
                    Hj(6) = Hj(6) + CDbl(DT.Rows(i1)(11))
                    Hj(7) = Hj(7) + CDbl(DT.Rows(i1)(13))
                Next
                Dim dr As DataRow
                dr = DT.NewRow
                dr(0) = "合计："
                dr(1) = "："
                dr(2) = Hj(0)
                dr(3) = Hj(1)
                dr(4) = Hj(2)
                dr(5) = Hj(3)
                ' The total row's percentages come from the summed amounts, not from adding
                ' section percentages. A bucket of 250 out of a total of 1000 gives "25.00", with
                ' two places against three in the section rows.
                dr(6) = Format(Hj(3) / Hj(1) * 100, "0.00")
                dr(7) = Hj(4)
                dr(8) = Format(Hj(4) / Hj(1) * 100, "0.00")
                dr(9) = Hj(5)
                dr(10) = Format(Hj(5) / Hj(1) * 100, "0.00")
                dr(11) = Hj(6)
                dr(12) = Format(Hj(6) / Hj(1) * 100, "0.00")
                dr(13) = Hj(7)
                dr(14) = Format(Hj(7) / Hj(1) * 100, "0.00")
                ' The total row is appended last, so it shows after all section rows.
                DT.Rows.Add(dr)
                Me.CtlListViewMy1.SetData(DT, True)
            End If
        End If

        ' The caption is set on every load, whether or not data was loaded.
        Me.CtlListViewMy1.CaptionString = strCaption

    End Sub

End Class
