''' <summary>
''' Builds a monthly cost, revenue and profit report on page load. Page_Load reads an extra filter
''' and a query index from the query string. On the first request it runs nothing. On postback it
''' appends the query control's filter, runs one grouped SQL statement, adds a totals row and binds
''' the table to the list view. The caption string set at the end supplies one heading per SELECT
''' column, so the captions, the SELECT columns and the totals-row indices must stay in the same
''' order.
''' </summary>
Public Class TMSFeeProfit
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Comma-separated column headings, each followed by a bracketed spec; rebuilt on every load
    ''' and handed to the list view at the end of Page_Load.
    ''' </summary>
    Dim strCaption As String
    Protected JsonString As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' AttSQL passes through SB_CheckAttSQL and is later appended straight after "1=1 ", so it
        ' must be empty or start with a connective such as And.
        Dim strSQL As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim intQueryIndex As Integer = CInt(G_objService.SB_MyVal(Request.QueryString("QueryIndex")))
        ' A QueryIndex that SB_MyVal turns into zero or less leaves the query control's own index
        ' unchanged.
        If intQueryIndex > 0 Then
            Me.CtlQuery1.QryIdx = intQueryIndex
        End If

        CtlListViewMy1.DoNewUpdate = 936
        ' Twelve headings, matching the twelve SELECT columns one to one; the fee name appears
        ' twice because the query selects FeeTypeNameC for both the cost side and the revenue
        ' side.
        strCaption = "年-月份[1500/0]"
        strCaption &= ",运输公司[3500/0]"
        strCaption &= ",费用名称[1500/0]"
        strCaption &= ",成本含税金额[2500/0]"
        strCaption &= ",成本不含税金额[2500/0]"
        strCaption &= ",客户名称[3500/0]"
        strCaption &= ",费用名称[1500/0]"
        strCaption &= ",收入含税金额[2500/0]"
        strCaption &= ",收入不含税金额[2500/0]"
        strCaption &= ",利润含税金额[2500/0]"
        strCaption &= ",利润不含税金额[2500/0]"
        strCaption &= ",毛利率[1500/0]"
        ' The first request only shows the list and the query control; data is loaded only when
        ' the user posts back a query.
        If Page.IsPostBack = False Then
            CtlListViewMy1.Running = False
        Else
            If CtlQuery1.GetQrySQL.Length > 0 Then
                strSQL &= CtlQuery1.GetQrySQL
            End If

            Dim dtData As DataTable = Nothing


            Dim strTmp As String = ""
            strTmp &= vbCrLf & "Select "
            ' The month key is year and month joined by '-' with no zero padding, so it sorts as
            ' text: month 10 comes before month 2 within a year. The same expression is repeated
            ' in Group by and Order by and must match exactly.
            strTmp &= vbCrLf & "	CONVERT(varchar(50),year(CarActArrDate))+'-'+CONVERT(varchar(50), month(CarActArrDate))"
            strTmp &= vbCrLf & "	,TruckCarrierNo.ObjectNameC"
            strTmp &= vbCrLf & "	,MTFeeType.FeeTypeNameC"
            ' Rows with CreditDebitType 0 count as cost and rows with 1 count as revenue; rows
            ' with any other value add 0 to every sum.
            strTmp &= vbCrLf & "	,SUM(Case When SvcAccount.CreditDebitType = 0 Then SvcAccount.TotalFeeAmount Else 0 End ) As '成本金额'"
            strTmp &= vbCrLf & "	,SUM(Case When SvcAccount.CreditDebitType = 0 Then SvcAccount.TotalTaxAmount Else 0 End ) As '成本不含税金额'"
            strTmp &= vbCrLf & "	"
            strTmp &= vbCrLf & "	,CustomerNo.ObjectNameC"
            strTmp &= vbCrLf & "	,MTFeeType.FeeTypeNameC"
            strTmp &= vbCrLf & "	,SUM(Case When SvcAccount.CreditDebitType = 1 Then SvcAccount.TotalFeeAmount Else 0 End ) As '收入金额'"
            strTmp &= vbCrLf & "	,SUM(Case When SvcAccount.CreditDebitType = 1 Then SvcAccount.TotalTaxAmount Else 0 End ) As '收入不含税金额'"
            strTmp &= vbCrLf & "	"

            strTmp &= vbCrLf & "	,SUM(Case When SvcAccount.CreditDebitType = 1 Then SvcAccount.TotalFeeAmount Else 0 End ) - SUM(Case When SvcAccount.CreditDebitType = 0 Then SvcAccount.TotalFeeAmount Else 0 End ) As '利润含税金额'"
            strTmp &= vbCrLf & "	,SUM(Case When SvcAccount.CreditDebitType = 1 Then SvcAccount.TotalTaxAmount Else 0 End ) - SUM(Case When SvcAccount.CreditDebitType = 0 Then SvcAccount.TotalTaxAmount Else 0 End ) As '利润不含税金额/毛利'"
            ' Margin is (revenue - cost) / revenue on TotalTaxAmount, for example 100 revenue and
            ' 80 cost give 0.2000. A zero revenue sum yields 0 instead of a divide-by-zero error.
            strTmp &= vbCrLf & "	,convert(decimal(18,4),Case When "
            strTmp &= vbCrLf & "		SUM(Case When SvcAccount.CreditDebitType = 1 Then SvcAccount.TotalTaxAmount Else 0 End )=0 Then 0 "
            strTmp &= vbCrLf & "	Else "
            strTmp &= vbCrLf & "		(SUM(Case When SvcAccount.CreditDebitType = 1 Then SvcAccount.TotalTaxAmount Else 0 End ) - SUM(Case When SvcAccount.CreditDebitType = 0 Then SvcAccount.TotalTaxAmount Else 0 End )) / (SUM(Case When SvcAccount.CreditDebitType = 1 Then SvcAccount.TotalTaxAmount Else 0 End )) End) As '毛利率'"
            strTmp &= vbCrLf & "From"
            ' Every join is inner, so an account with no transport bill, carrier, fee type or
            ' customer record drops out of the report.
            strTmp &= vbCrLf & "	TrkCarBill Inner Join TrkTransBill On TrkCarBill.TrkCarBillID = TrkTransBill.TrkCarBillID"
            strTmp &= vbCrLf & "	Inner Join SvcOrderBill On TrkTransBill.OrderBillID = SvcOrderBill.OrderBillID"
            strTmp &= vbCrLf & "	And SvcOrderBill.OBLInnerType=182"
            strTmp &= vbCrLf & "	Inner Join SvcAccount On SvcOrderBill.OrderBillID = SvcAccount.OrderBillID"
            strTmp &= vbCrLf & "	Inner Join SvcOrderFee On SvcAccount.AccountID = SvcOrderFee.AccountID"
            strTmp &= vbCrLf & "	And SvcOrderFee.OrderBillID = SvcOrderBill.OrderBillID"
            strTmp &= vbCrLf & "	Inner Join MTObject As TruckCarrierNo On TrkCarBill.TruckCarrierNo = TruckCarrierNo.ObjectNo"
            strTmp &= vbCrLf & "	Inner Join MTFeeType On SvcAccount.FeeTypeNo = MTFeeType.FeeTypeNo"
            strTmp &= vbCrLf & "	Inner Join SvcOrderCustomer On SvcOrderBill.OrderCustomerID = SvcOrderCustomer.OrderCustomerID"
            strTmp &= vbCrLf & "	Inner Join MTObject As CustomerNo On SvcOrderCustomer.CustomerNo = CustomerNo.ObjectNo"
            strTmp &= vbCrLf & "Where"
            strTmp &= vbCrLf & "	 1=1 " & strSQL
            strTmp &= vbCrLf & "	 "
            strTmp &= vbCrLf & "Group by "
            strTmp &= vbCrLf & "	TruckCarrierNo.ObjectNameC"
            strTmp &= vbCrLf & "	,MTFeeType.FeeTypeNameC"
            strTmp &= vbCrLf & "	,CustomerNo.ObjectNameC"
            strTmp &= vbCrLf & "	,CONVERT(varchar(50),year(CarActArrDate))+'-'+CONVERT(varchar(50), month(CarActArrDate))"
            strTmp &= vbCrLf & "Order By "
            strTmp &= vbCrLf & "	CONVERT(varchar(50),year(CarActArrDate))+'-'+CONVERT(varchar(50), month(CarActArrDate)),TruckCarrierNo.ObjectNameC"
            strTmp &= vbCrLf & ""
            strTmp &= vbCrLf & ""
            dtData = G_objService.DB_ExecSelectSQLTable(strTmp, False)
            ' With no rows nothing is bound and the list is stopped, so an empty result shows no
            ' totals row.
            If dtData.Rows.Count > 0 Then
                Dim intIdx As Integer
                Dim decTotalAmt(6) As Decimal
                For intIdx = 0 To dtData.Rows.Count - 1
                    ' Sums the seven numeric columns 3, 4 and 7 to 11; column 11 is the margin, so
                    ' its total is the sum of the per-group margins.
                    decTotalAmt(0) += CDbl(dtData.Rows(intIdx)(3))
                    decTotalAmt(1) += CDbl(dtData.Rows(intIdx)(4))
                    decTotalAmt(2) += CDbl(dtData.Rows(intIdx)(7))
                    decTotalAmt(3) += CDbl(dtData.Rows(intIdx)(8))
                    decTotalAmt(4) += CDbl(dtData.Rows(intIdx)(9))
                    decTotalAmt(5) += CDbl(dtData.Rows(intIdx)(10))
                    decTotalAmt(6) += CDbl(dtData.Rows(intIdx)(11))
                Next
                Dim row As DataRow
                row = dtData.NewRow()
                ' In the totals row, text cells get a label or a blank and numeric cells get the
                ' sums, in the same positions as the summed columns.
                row(0) = "合计："
                row(1) = "："
                row(2) = ""
                row(3) = decTotalAmt(0)
                row(4) = decTotalAmt(1)
                row(5) = ""
                row(6) = ""
                row(7) = decTotalAmt(2)
                row(8) = decTotalAmt(3)
                row(9) = decTotalAmt(4)
                row(10) = decTotalAmt(5)
                row(11) = decTotalAmt(6)
                dtData.Rows.Add(row)
                Me.CtlListViewMy1.SetData(dtData, False)
            Else
                Me.CtlListViewMy1.Running = False
            End If
        End If


        ' Set on every request, including the first, so the headings appear before any query is
        ' run.
        CtlListViewMy1.CaptionString = strCaption
    End Sub


End Class
