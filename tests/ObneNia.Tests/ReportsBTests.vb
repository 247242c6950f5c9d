' The freight report and list pages (FMS* reports, Declare*, Svc* finance helpers).
Public Class ReportsBTests
    ''' <summary>
    ''' Shared by the class. Its six-digit k values keep each test's codes apart from rows of
    ''' earlier runs.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>A sea export job of a new customer and section: its job code; its fees receivable 1000 (20 days) and 100 USD at 7 (100 days) on an invoice of its own, payable 600 (45 days).</summary>
    Private Shared Function NewJob(ByRef hbill As Integer, Optional lockFlag As Integer = 1) As String
        ' k ties the codes together. For k = 123456 the job is RBJ123456, the customer C123456 and
        ' the section S123456, named 组123456. Tests rebuild these from job.Substring(3).
        Dim k = Rnd.Next(100000, 999999).ToString(), job = "RBJ" & k
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ValidFlag) values (@p0, @p1, 1)", "C" & k, "客户" & k)
        PageDriver.Scalar("insert into MTSection (SectionNo, SectionNameC, ValidFlag, DeleteFlag) values (@p0, @p1, 1, 0)", "S" & k, "组" & k)
        Dim cust = CInt(PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values (@p0) returning OrderCustomerID", "C" & k))
        Dim ls = CInt(PageDriver.Scalar("insert into OMSLSOrder (FCLFlag) values (0) returning OMSLSOrderID"))
        ' The section code also goes into OPSessionNo, and lockFlag goes into MBLCloseFlag. The
        ' new bill's key reaches the caller through ByRef hbill.
        hbill = CInt(PageDriver.Scalar("insert into SvcHBill (MasterCode, DeleteFlag, AirSeaType, ImExType, StatusHBillType, MBLCloseFlag, SectionNo, OPSessionNo, OrderCustomerID, OMSLSOrderID, PreQty, MakingDate) " &
            "values (@p0, 0, 0, 0, 10, @p1, @p2, @p2, @p3, @p4, 10, now()) returning HBillID", job, lockFlag, "S" & k, cust, ls))
        Dim inv = CInt(PageDriver.Scalar("insert into SvcInvoice default values returning InvoiceID"))
        ' The first two fees carry InvoID -1 and the third the new invoice, so InvoID > 0 singles
        ' out the invoiced fee. Receivables come to 1000 + 100 × 7 = 1700 in local currency.
        PageDriver.Scalar("insert into SvcAccount (HBillID, CreditDebitType, AccountType, InnerFeeType, OverFlag, ConfirmFlag, TotalFeeAmount, OverFeeAmount, ExchangeRate, InvoID, Receivable) values " &
            "(@p0, 1, 0, 0, 0, 1, 1000, 0, 1, -1, 20), (@p0, 0, 0, 0, 0, 1, 600, 0, 1, -1, 45), (@p0, 1, 0, 0, 0, 1, 100, 0, 7, @p1, 100)", hbill, inv)
        Return job
    End Function

    ''' <summary>The text of html with each cell's bounds as one "|".</summary>
    Private Shared Function Cells(ByVal html As String) As String
        ' Every tag becomes "|", then each "|" with the spaces and bars after it shrinks to one,
        ' so "<tr><td>a</td> <td>b</td></tr>" gives "|a|b|". An empty cell leaves no trace, so a
        ' pattern such as "|1|0|" only sees cells with text.
        Return Regex.Replace(Regex.Replace(html, "<[^>]+>", "|"), "\|[\s|]*", "|")
    End Function

    ''' <summary>Opens a report page and queries it for one job code: the text of its list.</summary>
    Private Shared Function Report(ByVal path As String, ByVal job As String) As String
        ' Each call logs in afresh, and field CtlQuery1$f13000029 carries the job code. The lazy
        ' Singleline match takes the first ListTable up to its first closing table tag. With no
        ' such table the match is empty and the result is "".
        Dim d = PageDriver.Login()
        d.Open(path)
        d.Post("", PageDriver.Fields("CtlQuery1$f13000029", job))
        Return Cells(Regex.Match(d.Html, "<table class=""ListTable"".*?</table>", RegexOptions.Singleline).Value)
    End Function

    <Theory>
    <InlineData("DeclareCustomList.aspx", "预报关单号")>
    <InlineData("DeclarePreCustomRec.aspx", "txtPreCustomsCode")>
    <InlineData("DeclarePreCustomDetailRec.aspx", "txtMaterialCode")>
    <InlineData("FMSCargoDetailList.aspx", "货名")>
    <InlineData("FMSFeeList.aspx", "已销金额")>
    <InlineData("FMSHBLPakingList.aspx", "封号")>
    <InlineData("FMSHBLStatusRec.aspx", "ctStatusHBillType")>
    <InlineData("FMSJournalRec.aspx", "销账金额")>
    <InlineData("FMSMBLPakingList.aspx", "箱号")>
    <InlineData("FMSOPFin.aspx", "CtlDate12")>
    <InlineData("FMSPrintList.aspx", "制单日期")>
    <InlineData("FMSTransportAIList.aspx", "提货地址")>
    <InlineData("FMSVoyageNewsList.aspx", "截港时间")>
    <InlineData("WearHouse.aspx", "nmVolumnCount")>
    <InlineData("LadingBillRec.aspx", "CtlText20")>
    <InlineData("OriginalTrust.aspx", "CtlText16")>
    <InlineData("SvcInvoiceMany.aspx", "form1")>
    <InlineData("FMSCWScustoms.aspx", "制单日期从")>
    <InlineData("FMSCWStatistics.aspx", "制单日期到")>
    <InlineData("FRMQuoteReportByRoute.aspx?FRMProjectID=0", "txtDeparture")>
    Public Sub PageOpens(ByVal path As String, ByVal text As String)
        Dim d = PageDriver.Login()
        ' Open returns the page's HTML. The expected text may be a label or a control name, and
        ' ListError must not appear.
        Assert.Contains(text, d.Open(path))
        Assert.DoesNotContain("ListError", d.Html)
    End Sub

    <Fact>
    Public Sub CustomerProfitIsReceivableLessPayableInLocalCurrency()
        Dim h As Integer, job = NewJob(h)
        ' Receivables are 1700 in local currency and the payable 600, and 1700 - 600 = 1100.
        Assert.Contains("|1700.00|600.00|1100.00|", Report("FMSCustomerprofit.aspx", job))
    End Sub

    <Fact>
    Public Sub DepartmentReportsCountTheJobs()
        Dim h As Integer, job = NewJob(h)
        ' The department report shows the section name 组 plus k with a count of 1. FMSYWZLMX takes
        ' the customer code C plus k as MainKey.
        Assert.Contains("|组" & job.Substring(3) & "|1|", Report("FMSBusinessdepartment.aspx", job))
        Assert.Contains("|" & job & "|", Report("FMSYWZLMX.aspx?MainKey=C" & (job.Substring(3)), job))
        Assert.Contains("|10|", Report("FMSBusinessprofit.aspx", job))
    End Sub

    <Fact>
    Public Sub FMSBusinessdepartmentCountsOnlyTheJobsAskedFor()
        Dim h As Integer, job = NewJob(h)
        ' A second bill, RBX, has the same section and customer but another code. The count must
        ' stay 1, because the query asks for the job code only.
        PageDriver.Scalar("insert into SvcHBill (MasterCode, DeleteFlag, SectionNo, OrderCustomerID) select 'RBX', 0, SectionNo, OrderCustomerID from SvcHBill where HBillID=@p0", h)
        Assert.Contains("|组" & job.Substring(3) & "|1|", Report("FMSBusinessdepartment.aspx", job))
    End Sub

    <Fact>
    Public Sub AgingPutsOpenPayablesInTheirBucket()
        Dim h As Integer, job = NewJob(h)
        ' the payable 600 of 45 days: all of it in 30-60 days
        Assert.Contains("|600.00|", Report("FMSCWReceivableCope.aspx", job))
        ' The same report also shows the 600 next to 100.000, the share it takes of that bucket.
        Assert.Contains("|600|100.000|", Report("FMSCWReceivableCope.aspx", job))
        ' receivables by customer: one job with a fee under 30 days and one over 90
        Assert.Matches("\|1\|[\d.]+\|1\|100\.000\|0\|0\.000\|0\|0\.000\|1\|100\.000\|", Report("FMSREcivable.aspx?type=1", job))
    End Sub

    <Fact>
    Public Sub AgingReportsCountEachOpenFeeOnce()
        ' a second receivable like the first: 1000 of 20 days
        Dim h As Integer, job = NewJob(h)
        PageDriver.Scalar("insert into SvcAccount (HBillID, CreditDebitType, AccountType, InnerFeeType, OverFlag, ConfirmFlag, TotalFeeAmount, OverFeeAmount, ExchangeRate, InvoID, Receivable) values (@p0, 1, 0, 0, 0, 1, 1000, 0, 1, -1, 20)", h)
        ' Two fees of 1000 plus the 100 fee give 1000 + 1000 + 100 = 2100 for the one job, with
        ' the USD fee at its own amount, so the added fee is counted once.
        Assert.Contains("|1|2100|1|100.000|", Report("FMSREcivable.aspx?type=1", job))
        ' 2000.00 appears in the first column for the two 20-day fees and 100.00 in the fourth for
        ' the 100-day fee.
        Assert.Contains("|" & job & "|2000.00|0.00|0.00|100.00|0.00|", Report("FMSYWZLMX.aspx?MainKey=C" & job.Substring(3), job))
    End Sub

    <Fact>
    Public Sub LockAndNodeSheetsCountByStatus()
        ' lockFlag 0 leaves MBLCloseFlag at 0 for this job.
        Dim h As Integer, job = NewJob(h, 0)
        Assert.Contains("|出口|1|0|1|", Report("FMSLockSheet.aspx", job))
        Assert.Contains("|出口|1|0|1|0|", Report("FMSNodeState.aspx", job))
        ' The amounts are 1700.00 receivable, 700.00 = 100 × 7 invoiced and 600.00 payable.
        Assert.Contains("|出口|1|1|1|0|1700.00|700.00|0.00|600.00|", Report("FMSTicketSelling.aspx", job))
    End Sub

    <Fact>
    Public Sub TicketSellingCountsEachInvoicedFeeOnce()
        ' a second invoiced receivable like the first: 100 USD at 7
        Dim h As Integer, job = NewJob(h)
        ' Copies the one fee with InvoID > 0 onto the same bill and invoice. The two fees carrying
        ' -1 are not copied.
        PageDriver.Scalar("insert into SvcAccount (HBillID, CreditDebitType, AccountType, InnerFeeType, OverFlag, ConfirmFlag, TotalFeeAmount, OverFeeAmount, ExchangeRate, InvoID, Receivable) " &
            "select HBillID, 1, 0, 0, 0, 1, 100, 0, 7, InvoID, 100 from SvcAccount where HBillID=@p0 and InvoID>0", h)
        ' Receivables are 1700 + 700 = 2400 and invoiced 700 × 2 = 1400, while the payable stays
        ' 600.
        Assert.Contains("|出口|1|1|1|0|2400.00|1400.00|0.00|600.00|", Report("FMSTicketSelling.aspx", job))
    End Sub

    <Fact>
    Public Sub ListsShowOnlyTheirBillsRows()
        Dim h As Integer, job = NewJob(h)
        ' The UN code and the truck bill code both embed the job code, so they cannot match
        ' another test's rows.
        PageDriver.Scalar("insert into SvcOrderDanger (HBillID, ProperShpNameC, UNCode) values (@p0, 'DG', @p1)", h, "UN" & job)
        PageDriver.Scalar("insert into SvcTruckBill (HBillID, TrkOpType, TruckBillCode) values (@p0, 0, @p1)", h, "T" & job)
        Dim d = PageDriver.Login()
        Assert.Contains("UN" & job, d.Open("FMSMBLDangerList.aspx?HBLID=" & h))
        ' The same list for an id 100000 higher must not show this bill's UN code.
        Assert.DoesNotContain("UN" & job, d.Open("FMSMBLDangerList.aspx?HBLID=" & (h + 100000)))
        ' The transport list keyed by the bill shows the job code as a cell of its own.
        Assert.Contains("|" & job & "|", Cells(d.Open("FMSTransportList.aspx?MainKey=" & h)))
        Assert.Contains("T" & job, d.Open("SvcFeeDetailListDo.aspx?HBillID=" & h))
    End Sub

    <Fact>
    Public Sub MonthCloseDetailListsTheLinesOfTheCloseAndFinanceItemsPickLeaves()
        Dim k = Rnd.Next(100000, 999999).ToString()
        ' A close line with its own item code, F plus k, whose generated key is passed as strid.
        Dim id = CInt(PageDriver.Scalar("insert into FinMonthlyCloseDetail (CloseYear, CloseMonth, CloseFinItem, CloseDepartment, CloseSession, CloseUser, CloseCostCenter, CloseObject, FinItemProjectType, CloseAmount) " &
            "values ('2026', '11', @p0, 'D', 'S', 'U', 'C', 'O', 'P', 321) returning MonthlyCloseDetailID", "F" & k))
        Dim d = PageDriver.Login()
        Assert.Contains("F" & k, d.Open("SvcFinDetail.aspx?strid=" & id))
        ' A parent item P plus k and a child whose code adds 01. The update links them through
        ' FatherNo.
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, ValidFlag) values (@p0, '父', 1), (@p1, '子', 1)", "P" & k, "P" & k & "01")
        PageDriver.Scalar("update MTFinItem set FatherNo=@p0 where FinItemNo=@p1", "P" & k, "P" & k & "01")
        Dim json = d.Open("SvcGetWangLai.aspx?Type=2&q=P" & k)
        Assert.Contains("P" & k & "01", json)
        ' The parent code is searched for inside quotes because the child's code begins with it,
        ' so a bare search would always match. Only the child may be offered.
        Assert.DoesNotContain("""P" & k & """", json)
    End Sub

    <Fact>
    Public Sub QuoteReportPutsEachCarriersRateInItsColumn()
        Dim k = Rnd.Next(100000, 999999).ToString()
        ' The quote stores the carrier's object code, Q plus k, in MTObjectID, and the report must
        ' show its name, 承运 plus k.
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ValidFlag) values (@p0, @p1, 1)", "Q" & k, "承运" & k)
        Dim p = CInt(PageDriver.Scalar("insert into FRMProject (ProjectNo, ProjectTitle) values (@p0, '项目') returning ProjectID", "PJ" & k))
        Dim r = CInt(PageDriver.Scalar("insert into FRMRoute (ProjectId, Departure, Destination) values (@p0, '上海', '成都') returning RouteID", p))
        PageDriver.Scalar("insert into FRMQuote (RouteID, MTObjectID, FreightRate) values (@p0, @p1, 1234)", r, "Q" & k)
        Dim d = PageDriver.Login()
        d.Open("FRMQuoteReportByRoute.aspx?FRMProjectID=" & p)
        ' Post returns the HTML, which Cells flattens.
        Dim t = Cells(d.Post())
        Assert.Contains("承运" & k, t)
        ' The rate must directly follow departure and destination. With no closing bar, the check
        ' also holds for 1234 with decimals.
        Assert.Contains("|上海|成都|1234", t)
    End Sub

    <Fact>
    Public Sub InvoiceChoiceOffersTheCustomersRules()
        Dim h As Integer, job = NewJob(h)
        Dim d = PageDriver.Login()
        ' The bill from NewJob is passed as MainKeys, and the page must show a rate of 1 and the
        ' 合并开票 choice.
        d.Open("SvcInvoChooice.aspx?MainKeys=" & h)
        Assert.Equal("1", d.Value("nmUSDExchangeRate"))
        Assert.Contains("合并开票", d.Html)
    End Sub
End Class
