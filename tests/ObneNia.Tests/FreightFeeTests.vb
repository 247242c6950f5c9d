' Freight fees, invoices, vouchers and the books, driven through the running site.
Public Class FreightFeeTests
    ''' <summary>
    ''' Shared source of random suffixes for job numbers, invoice numbers, years and codes, so rows
    ''' left in the shared database by earlier runs or other tests do not collide with this run's
    ''' rows.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>A fee clerk of branch 101.</summary>
    Private Shared Function Clerk() As PageDriver
        ' The insert is skipped when the employee already exists, so every test can call this and
        ' reuse one clerk. Department 101 is the branch that later asserts expect on saved fees,
        ' and the employee number is the expected maker.
        PageDriver.Scalar("insert into MTEmployee (EmployeeNo, EmployeeNameC, Password, PreviligeID, ValidFlag, DepartmentNo) values ('feeclerk', '费用员', 'feeclerk', 1, 1, '101') on conflict do nothing")
        Return PageDriver.Login("feeclerk", "feeclerk")
    End Function

    ''' <summary>A job (house bill) of customer strCustomer; returns its HBillID.</summary>
    Private Shared Function NewJob(ByVal strJob As String, ByVal strCustomer As String) As Integer
        ' A customer row is created first because the house bill refers to it by OrderCustomerID.
        ' The customer number is what the fee pages later offer as the default fee object.
        Dim c As Integer = CInt(PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values (@p0) returning OrderCustomerID", strCustomer))
        ' Pieces 3 and weight 1500 are the figures that the profit report and the weight-priced
        ' fee group read back. DeleteFlag 0 keeps the job live until a test marks it deleted.
        Return CInt(PageDriver.Scalar("insert into SvcHBill (MasterCode, OrderCustomerID, DeleteFlag, AirSeaType, ImExType, MakingDate, PreQty, PreWT) values (@p0, @p1, 0, 0, 0, now(), 3, 1500) returning HBillID", strJob, c))
    End Function

    ''' <summary>
    ''' Reads the record id from the MainKey parameter of the page's current URL, which the save
    ''' redirect carries. If the URL has no MainKey, the empty group makes CInt throw, and the test
    ''' fails at that point.
    ''' </summary>
    Private Shared Function Key(ByVal d As PageDriver) As Integer
        Return CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
    End Function

    <Fact>
    Public Sub FMSFeeRecSavesAFeeOfAJobThatTheJobsListsAndProfitReportCount()
        ' The random job number lets the profit report row be found by its first cell among other
        ' tests' jobs.
        Dim strJob As String = "JOB" & Rnd.Next(1000000, 9999999).ToString()
        Dim h As Integer = NewJob(strJob, "C86")
        Dim d = Clerk()
        ' CreditDebitType 1 opens a receivable, so the fee object is expected to default to the
        ' job's customer.
        d.Open("FMSFeeRec.aspx?HBillID=" & h & "&CreditDebitType=1&AccountType=0")
        Assert.Equal("C86", d.Value("mtFeeObjectNo"))
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "F86", "nmUnitPrice", "100", "nmUnit", "2", "nmTotalFeeAmount", "200", "ctCurrencyType", "0", "mtCostcenter", "PC86"))
        ' The fee's account row and its order-fee row share this one id, as the next two queries
        ' show by looking up both tables with it.
        Dim k As Integer = Key(d)
        ' Concatenating the columns into one string lets a single assert check the amount, the
        ' job, the clerk's branch, the default object, the side and the maker together.
        Assert.Equal("200|" & h & "|101|C86|1|feeclerk", CStr(PageDriver.Scalar("select TotalFeeAmount::float8||'|'||HBillID||'|'||DepartmentNo||'|'||FeeObjectNo||'|'||CreditDebitType||'|'||MakingPersonNo from SvcAccount where AccountID=@p0", k)))
        Assert.Equal("200|" & h & "|F86", CStr(PageDriver.Scalar("select FeeAmount::float8||'|'||HBillID||'|'||FeeTypeNo from SvcOrderFee where OrderFeeID=@p0 and AccountID=@p0", k)))
        Assert.Equal("200", d.Value("nmTotalFeeAmount"))
        Assert.Equal("F86", d.Value("mtFeeTypeNo"))
        ' Only the changed fields are posted. The page is expected to keep the rest and update the
        ' same record rather than add one, so the amount becomes 300 and the job still has a
        ' single order fee.
        d.Post("BtnSave", PageDriver.Fields("nmUnit", "3", "nmTotalFeeAmount", "300"))
        Assert.Equal(300D, CDec(PageDriver.Scalar("select TotalFeeAmount from SvcAccount where AccountID=@p0", k)))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from SvcOrderFee where HBillID=@p0", h)))

        ' A payable of 10 in currency 1 at rate 7 is added, which is 70 in local money, so the
        ' profit figures below differ from the receivable alone.
        d.Open("FMSFeeRec.aspx?HBillID=" & h & "&CreditDebitType=0&AccountType=0")
        d.Post("BtnSave", PageDriver.Fields("mtFeeObjectNo", "S86", "mtFeeTypeNo", "F86", "nmTotalFeeAmount", "10", "ctCurrencyType", "1", "nmExchangeRate", "7", "mtCostcenter", "PC86"))
        Dim strList As String = d.Open("FMSFeeRecCopy.aspx?MainKey=" & h)
        ' Whitespace is collapsed so that the non-multiline pattern's dots can span the list's
        ' lines. The receivable section must link to fee k with its updated 300, and the payable
        ' section must then show the supplier S86.
        Assert.Matches("应收</h4>.*FMSFeeRec\.aspx\?MainKey=" & k & ".*<td>300</td>.*应付</h4>.*<td>S86</td>", Regex.Replace(strList, "\s+", " "))
        d.Open("FMSJOBProfitCenter.aspx")
        ' An empty button name posts the query form itself. The field is the job number filter.
        d.Post("", PageDriver.Fields("CtlQuery1$f860401", strJob))
        Dim strRow As String = Regex.Match(d.Html, "<tr><td>" & strJob & "</td>.*?</tr>").Value
        ' EUR, USD and CNY receivable and payable, then local receivable, payable and profit
        Assert.Contains("<td>0.00</td><td>0.00</td><td>0.00</td><td>10.00</td><td>300.00</td><td>0.00</td><td>300.00</td><td>70.00</td><td>230.00</td>", strRow)
        ' On this report, the save button returns the exported workbook instead of a page.
        d.Post("BtnSave")
        ' The workbook's leading binary bytes do not decode as text, so the HTML starts with the
        ' replacement character.
        Assert.StartsWith(ChrW(&HFFFD), d.Html) ' the workbook (an OLE file) comes first
    End Sub

    <Fact>
    Public Sub FMSFeeRecCopyListsTheFeesOfABranchWithALetteredCode()
        Dim h As Integer = NewJob("JOBL" & Rnd.Next(100000, 999999).ToString(), "C86")
        ' The branch code SH has letters rather than digits. The clerk of that branch must still
        ' see fees booked to it.
        PageDriver.Scalar("insert into MTEmployee (EmployeeNo, EmployeeNameC, Password, PreviligeID, ValidFlag, DepartmentNo) values ('feeclerksh', '费用员', 'feeclerksh', 1, 1, 'SH') on conflict do nothing")
        ' The fee is inserted directly with DepartmentNo SH, so only the copy page's branch
        ' filtering is under test.
        PageDriver.Scalar("insert into SvcAccount (HBillID, FeeTypeNo, FeeObjectNo, CreditDebitType, TotalFeeAmount, DepartmentNo) values (@p0, 'F86', 'C86', 1, 321, 'SH')", h)
        Dim d = PageDriver.Login("feeclerksh", "feeclerksh")
        ' The receivable section must list this branch's fee with its object C86 and amount 321.
        Assert.Matches("应收</h4>.*<td>C86</td>.*<td>321</td>", Regex.Replace(d.Open("FMSFeeRecCopy.aspx?MainKey=" & h), "\s+", " "))
    End Sub

    <Fact>
    Public Sub FMSJOBProfitCenterCountsTheJobsPiecesAndWeightOncePerJob()
        Dim strJob As String = "JOBQ" & Rnd.Next(1000000, 9999999).ToString()
        Dim h As Integer = NewJob(strJob, "C86")
        ' Two receivables of 100 and 200 hang on one job. If pieces or weight were summed once per
        ' fee row, the report would show 6 and 3000 instead of 3 and 1500.
        PageDriver.Scalar("insert into SvcAccount (HBillID, FeeTypeNo, FeeObjectNo, CreditDebitType, CurrencyType, ExchangeRate, TotalFeeAmount, InnerFeeType, AccountType) values (@p0, 'F86', 'C86', 1, 0, 1, 100, 0, 0), (@p0, 'F86', 'C86', 1, 0, 1, 200, 0, 0)", h)
        Dim d = Clerk()
        d.Open("FMSJOBProfitCenter.aspx")
        d.Post("", PageDriver.Fields("CtlQuery1$f860401", strJob))
        ' Amounts add across fees to 300, but the job's pieces 3 and weight 1500 appear once.
        Assert.Contains("<td>300.00</td><td>0.00</td><td>300.00</td><td>3</td><td>1500.00</td>", Regex.Match(d.Html, "<tr><td>" & strJob & "</td>.*?</tr>").Value)
        ' The totals row must also count the job's pieces and weight once. Here the weight is
        ' printed without decimals.
        Assert.Contains("<td>3</td><td>1500</td>", Regex.Match(d.Html, "<tr><td>合计：</td>.*?</tr>").Value)
    End Sub

    <Fact>
    Public Sub FMSFeeRecRefusesAFeeOnADeletedJobAndAChangeToALockedFee()
        Dim h As Integer = NewJob("JOBD" & Rnd.Next(100000, 999999).ToString(), "C86")
        Dim d = Clerk()
        d.Open("FMSFeeRec.aspx?HBillID=" & h & "&CreditDebitType=1")
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "F86", "nmTotalFeeAmount", "50"))
        Dim k As Integer = Key(d)
        ' Setting a lock date directly on the fee is what makes the next save be refused.
        PageDriver.Scalar("update SvcAccount set LockFeeDate = '2026-01-31' where AccountID=@p0", k)
        d.Post("BtnSave", PageDriver.Fields("nmTotalFeeAmount", "60"))
        ' The page answers with its locked-fee refusal.
        Assert.Contains("已锁费，无法修改", d.Html)
        ' Marking the job deleted after the page was opened makes a new fee on it be refused.
        PageDriver.Scalar("update SvcHBill set DeleteFlag = 1 where HBillID=@p0", h)
        d.Open("FMSFeeRec.aspx?HBillID=" & h & "&CreditDebitType=1")
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "F86", "nmTotalFeeAmount", "70"))
        Assert.Contains("该分单已被人删除", d.Html)
        ' A single value of 50 proves that neither the 60 on the locked fee nor the 70 on the
        ' deleted job was written, and that no second row was added.
        Assert.Equal("50", CStr(PageDriver.Scalar("select string_agg(TotalFeeAmount::float8::text, ',') from SvcAccount where HBillID=@p0", h)))
    End Sub

    <Fact>
    Public Sub FMSFeePreRecKeepsAnEstimatedCostNegativeAndShowsItPositive()
        Dim h As Integer = NewJob("JOBP" & Rnd.Next(100000, 999999).ToString(), "C86")
        Dim d = Clerk()
        ' AccountType 2 on a payable (CreditDebitType 0) is the estimated-cost kind the test
        ' expects to be stored negated.
        d.Open("FMSFeePreRec.aspx?HBillID=" & h & "&CreditDebitType=0&AccountType=2")
        d.Post("BtnSave", PageDriver.Fields("mtFeeObjectNo", "S86", "mtFeeTypeNo", "F86", "nmUnitPrice", "40", "nmUnit", "2", "nmTotalFeeAmount", "80", "txtOrderFeeNote", "预估"))
        Dim k As Integer = Key(d)
        ' The entered 80 and 40 are kept as -80 and -40. The joined order fee records the clerk as
        ' maker and keeps the note.
        Assert.Equal("-80|-40|0|2|feeclerk|预估", CStr(PageDriver.Scalar("select a.TotalFeeAmount::float8||'|'||a.UnitPrice::float8||'|'||a.CreditDebitType||'|'||a.AccountType||'|'||f.FeeMakingPersonNo||'|'||f.OrderFeeNote from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where a.AccountID=@p0 and a.HBillID=@p1", k, h)))
        ' The page shows the stored -80 as a positive 80 again.
        Assert.Equal("80", d.Value("nmTotalFeeAmount"))
        Assert.Equal("预估", d.Value("txtOrderFeeNote"))
        ' Entering 90 updates the same fee to -90, so the sign rule holds on update too.
        d.Post("BtnSave", PageDriver.Fields("nmTotalFeeAmount", "90"))
        Assert.Equal(-90D, CDec(PageDriver.Scalar("select TotalFeeAmount from SvcAccount where AccountID=@p0", k)))
        ' A login without arguments is another user than the fee's maker, and that user's change
        ' to the fee is refused.
        Dim a = PageDriver.Login()
        a.Open("FMSFeePreRec.aspx?HBillID=" & h & "&MainKey=" & k)
        a.Post("BtnSave", PageDriver.Fields("nmTotalFeeAmount", "100"))
        Assert.Contains("非制单人，无法修改", a.Html)
        PageDriver.Scalar("update SvcAccount set LockFeeDate = '2026-01-31' where AccountID=@p0", k)
        ' The maker is refused too once a lock date is set, and the amount stays at -90 from the
        ' last allowed save.
        d.Post("BtnSave", PageDriver.Fields("nmTotalFeeAmount", "110"))
        Assert.Contains("已锁费，无法修改", d.Html)
        Assert.Equal(-90D, CDec(PageDriver.Scalar("select TotalFeeAmount from SvcAccount where AccountID=@p0", k)))
    End Sub

    <Fact>
    Public Sub FMSFeeInnerRecBooksAnInnerFeeAndItsMirrorAtTheOtherProfitCenter()
        Dim n As String = Rnd.Next(100000, 999999).ToString()
        ' Only profit center PA is registered, under department DA86. Object OA belongs to PA and
        ' object OB belongs to PB.
        PageDriver.Scalar("insert into MTProfitCenter (ProfitCenterNo, ProfitCenterNameC, DepartmentNo) values (@p0, '内部中心', 'DA86')", "PA" & n)
        ' Object OB's profit center, PB, is the cost center entered below. This is how the mirror
        ' row finds its counterparty.
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ProfitCenterNo) values (@p0, '内部公司A', @p1), (@p2, '内部公司B', @p3)", "OA" & n, "PA" & n, "OB" & n, "PB" & n)
        Dim h As Integer = NewJob("JOBI" & n, "C86")
        Dim d = Clerk()
        d.Open("FMSFeeInnerRec.aspx?HBillID=" & h & "&CreditDebitType=1&AccountType=0")
        ' Entering object OA with cost center PB books an inner receivable of 80.
        d.Post("BtnSave", PageDriver.Fields("mtFeeObjectNo", "OA" & n, "mtFeeTypeNo", "F86", "nmAmount", "80", "ctCurrencyType", "0", "mtCostCenter", "PB" & n, "ctIsPrintFlag", "1"))
        Dim k As Integer = Key(d)
        ' The save leaves two rows on the job. The URL points at one, and the other one is found
        ' by excluding it.
        Dim k1 As Integer = CInt(PageDriver.Scalar("select AccountID from SvcAccount where HBillID=@p0 and AccountID<>@p1", h, k))
        ' The row as entered keeps object OA, the receivable side, cost center PB, inner fee type
        ' 1 and an unconfirmed flag of 0.
        Assert.Equal("OA" & n & "|1|PB" & n & "|1|80|0", CStr(PageDriver.Scalar("select FeeObjectNo||'|'||CreditDebitType||'|'||Costcenter||'|'||InnerFeeType||'|'||TotalFeeAmount::float8||'|'||coalesce(ConfirmFlag,0) from SvcAccount where AccountID=@p0", k1)))
        ' The mirror swaps the parties: OB, the object of the cost center PB, becomes its object;
        ' PA, the profit center of OA, becomes its cost center; it takes PA's department and the
        ' payable side, and it is already confirmed. Its order fee's Out5ID links back to the
        ' entered row.
        Assert.Equal("OB" & n & "|0|PA" & n & "|DA86|1|80|" & k1, CStr(PageDriver.Scalar("select a.FeeObjectNo||'|'||a.CreditDebitType||'|'||a.Costcenter||'|'||a.DepartmentNo||'|'||a.ConfirmFlag||'|'||a.TotalFeeAmount::float8||'|'||f.Out5ID from SvcAccount a join SvcOrderFee f on f.OrderFeeID=a.AccountID where a.AccountID=@p0", k)))
        ' After saving, the page shows the mirror row, whose object is OB.
        Assert.Equal("OB" & n, d.Value("mtFeeObjectNo"))
    End Sub

    <Fact>
    Public Sub FMSMgrFeeRecNumbersAManagementFeeOnlyWithTheHelpersItsSubjectAsksForAndCopiesIt()
        ' Subject 6602 is a parent, and its child 660286 requires a department for helper
        ' accounting (flag 1). Together they make the two refusals below.
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, FatherNo, ValidFlag, FinItemDepartmentFlag) values ('6602', '管理费用', '', 1, 0), ('660286', '办公费', '6602', 1, 1) on conflict do nothing")
        Dim d = Clerk()
        d.Open("CargoFMS/FMSMgrFeeRec.aspx?CreditDebitType=0")
        ' With no job in the URL, the page is expected to default the fee object to 0001.
        Assert.Equal("0001", d.Value("mtFeeObjectNo"))
        ' The random note marks this run's fees, so the count below ignores other runs.
        Dim f = PageDriver.Fields("mtFeeTypeNo", "F86", "nmUnitPrice", "25", "nmTotalFeeAmount", "25", "mtMgrcostFeeTypeNo", "660286", "txtOrderFeeNote", "MGR" & Rnd.Next(100000, 999999).ToString())
        d.Post("BtnSave", f)
        ' The first save names 660286 with no department and is refused with the department helper
        ' demand.
        Assert.Contains("需要辅助核算：部门", d.Html)
        f("mtMgrcostFeeTypeNo") = "6602"
        d.Post("BtnSave", f)
        ' The parent subject 6602 is refused because it is not a last-level subject.
        Assert.Contains("不是末级科目", d.Html)
        f("mtMgrcostFeeTypeNo") = "660286" : f("mtMgrcostFeeDepartmentNo") = "101"
        d.Post("BtnSave", f)
        Dim k As Integer = Key(d)
        ' The accepted fee gets a code of FY followed by eight digits. HBillID is -1 because the
        ' fee has no job, and the management flag, subject, department and amount are stored.
        Assert.Matches("^FY\d{4}\d{4}\|-1\|1\|660286\|101\|25$", CStr(PageDriver.Scalar("select a.AccountCode||'|'||a.HBillID||'|'||a.MgrcostFeeFlag||'|'||a.MgrcostFeeTypeNo||'|'||a.MgrcostFeeDepartmentNo||'|'||a.TotalFeeAmount::float8 from SvcAccount a where a.AccountID=@p0", k)))
        Assert.Equal(f("txtOrderFeeNote"), d.Value("txtOrderFeeNote"))
        ' After a save, BtnNew opens a copy of fee k, named by OldID in the URL.
        d.Post("BtnNew")
        Assert.Contains("OldID=" & k, d.Url)
        d.Post("BtnSave")
        ' Saving the copy makes a second fee with its own code, so two distinct codes carry this
        ' note and subject.
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(distinct a.AccountCode) from SvcAccount a join SvcOrderFee o on o.AccountID=a.AccountID where o.OrderFeeNote=@p0 and a.MgrcostFeeTypeNo='660286'", f("txtOrderFeeNote"))))
    End Sub

    <Fact>
    Public Sub FMSSXFeeRecChargesTheHandlingFeeOfTheChosenFeesOncePerJob()
        Dim h As Integer = NewJob("JOBS" & Rnd.Next(100000, 999999).ToString(), "C86")
        Dim aKeys As New List(Of String)
        For Each dAmount As Decimal In {100D, 200D}
            ' Each fee also needs an order-fee row sharing its id, because the handling-fee page
            ' works from the chosen order fees.
            Dim a As Integer = CInt(PageDriver.Scalar("insert into SvcAccount (HBillID, FeeTypeNo, FeeObjectNo, CreditDebitType, TotalFeeAmount, Costcenter) values (@p0, 'F86', 'C86', 1, @p1, 'PC86') returning AccountID", h, dAmount))
            PageDriver.Scalar("insert into SvcOrderFee (OrderFeeID, AccountID, HBillID) values (@p0, @p0, @p1)", a, h)
            aKeys.Add(CStr(a))
        Next
        Dim d = Clerk()
        ' The chosen fees are passed as a comma-separated list of their ids.
        d.Open("FMSSXFeeRec.aspx?HBillID=" & h & "&FeeIDs=" & String.Join(",", aKeys))
        ' The page sums the chosen fees: 100 plus 200 is 300.
        Assert.Contains("所选费用合计: 300", d.Html)
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "SX86", "nmFeeTax", "2", "ctCurrencyType", "0"))
        ' With a rate of 2, the handling fee is 2 percent of 300, which is 6. It takes its object
        ' and cost center from the chosen fees and stores the base of 300 as its unit price.
        Assert.Equal("C86|6|PC86|300", CStr(PageDriver.Scalar("select FeeObjectNo||'|'||TotalFeeAmount::float8||'|'||Costcenter||'|'||UnitPrice::float8 from SvcAccount where HBillID=@p0 and SXFeeFlag=1", h)))
        d.Open("FMSSXFeeRec.aspx?HBillID=" & h & "&FeeIDs=" & String.Join(",", aKeys))
        ' Reopening the page with the same fees shows that a handling fee already exists.
        Assert.Contains("已生成手续费", d.Html)
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "SX86", "nmFeeTax", "2"))
        ' A second save on the same job adds nothing, so exactly one flagged fee remains.
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from SvcAccount where HBillID=@p0 and SXFeeFlag=1", h)))
    End Sub

    <Fact>
    Public Sub FMSSXFeeRecChargesOneHandlingFeeForFeesWithAnEmptyAndANoughtTransferType()
        Dim h As Integer = NewJob("JOBT" & Rnd.Next(100000, 999999).ToString(), "C86")
        Dim aKeys As New List(Of String)
        For Each strType As String In {"null", "0"}
            ' The transfer type text is spliced into the SQL as the literal null or 0, giving one
            ' fee of each kind.
            Dim a As Integer = CInt(PageDriver.Scalar("insert into SvcAccount (HBillID, FeeTypeNo, FeeObjectNo, CreditDebitType, TotalFeeAmount, Costcenter, TranseferType) values (@p0, 'F86', 'C86', 1, 100, 'PC86', " & strType & ") returning AccountID", h))
            PageDriver.Scalar("insert into SvcOrderFee (OrderFeeID, AccountID, HBillID) values (@p0, @p0, @p1)", a, h)
            aKeys.Add(CStr(a))
        Next
        Dim d = Clerk()
        d.Open("FMSSXFeeRec.aspx?HBillID=" & h & "&FeeIDs=" & String.Join(",", aKeys))
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "SX86", "nmFeeTax", "2", "ctCurrencyType", "0"))
        ' Both fees are charged in one handling fee: 2 percent of 100 plus 100 gives a single 4,
        ' not two rows of 2.
        Assert.Equal("4", CStr(PageDriver.Scalar("select string_agg(TotalFeeAmount::float8::text, ',') from SvcAccount where HBillID=@p0 and SXFeeFlag=1", h)))
    End Sub

    <Fact>
    Public Sub FMSHBLFeeQuickGroupPricesAJobByAFeeGroupAndSavesTheFees()
        Dim n As String = Rnd.Next(100000, 999999).ToString()
        ' The group's class K1 is expected on every order fee the group creates.
        PageDriver.Scalar("insert into MTFeeGroup (FeeGroupNo, FeeGroupNameC, FeeGroupType, CustomerNo, ClassNo) values (@p0, '海运出口', 0, '', 'K1')", "G" & n)
        ' The first line prices 0.5 per unit of type 12 with no minimum. The second line prices 30
        ' with a minimum fee of 100.
        PageDriver.Scalar("insert into TsInputFee (FeeGroupNo, FeeTypeNo, CreditDebitType, AccountType, CurrencyType, UnitPrice, UnitType, MinFee, Note) values (@p0, 'F86', 1, 0, 0, 0.5, 12, 0, '按重量'), (@p0, 'DOC86', 1, 0, 0, 30, 0, 100, '文件费')", "G" & n)
        Dim h As Integer = NewJob("JOBG" & n, "C86")
        Dim d = Clerk()
        d.Open("FMSHBLFeeQuickGroup.aspx?HBillID=" & h & "&otype=1")
        ' In grid cells named row_column, otype 1 fills row 0's fee object with the job's
        ' customer.
        Assert.Equal("C86", d.Value("CtlGridEdit1$0_1"))
        ' Posting the group number with no button rebuilds the grid from the group's lines.
        d.Post("", PageDriver.Fields("mtFeeGroupNo", "G" & n))
        ' The job's weight of 1500 in column 4 times 0.5 gives 750 in column 5.
        Assert.Equal(750D, CDec(d.Value("CtlGridEdit1$0_5")))
        Assert.Equal(1500D, CDec(d.Value("CtlGridEdit1$0_4")))
        ' The document fee is expected at its minimum of 100.
        Assert.Equal(100D, CDec(d.Value("CtlGridEdit1$1_5")))
        ' The group has two lines, so the grid has no third row and its cell is absent.
        Assert.Null(d.Value("CtlGridEdit1$2_1"))
        ' Column 14 takes the cost center of each of the two rows before saving.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_14", "PC86", "CtlGridEdit1$1_14", "PC86"))
        Assert.Contains("Save Successfully", d.Html)
        ' Both fees are saved as receivables on the job for C86, each linked to an order fee of
        ' class K1, and are listed by fee type.
        Assert.Equal("DOC86:100:C86,F86:750:C86", CStr(PageDriver.Scalar("select string_agg(a.FeeTypeNo||':'||a.TotalFeeAmount::float8||':'||a.FeeObjectNo, ',' order by a.FeeTypeNo) from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID and f.ClassNo='K1' where a.HBillID=@p0 and a.CreditDebitType=1", h)))
    End Sub

    <Fact>
    Public Sub FMSInvoiceRecNumbersAnInvoiceRefusesATakenNumberAndTakesTheFeesEnteredOnIt()
        Dim strNo As String = "INV" & Rnd.Next(1000000, 9999999).ToString()
        Dim d = Clerk()
        d.Open("FMSInvoiceRec.aspx")
        ' The same fields are reused below to try the same invoice number a second time.
        Dim f = PageDriver.Fields("txtAccountCode", strNo, "mtAccountObjectNo", "C86", "txtObjectName", "客户86", "ctCreditDebitType", "1", "ctCurrencyType", "0", "nmTotalFeeAmount", "300", "dtInvoiceDate", "2026-12-01")
        d.Post("BtnSave", f)
        Assert.Contains("Save Successfully", d.Html)
        Dim k As Integer = CInt(PageDriver.Scalar("select InvoiceID from SvcInvoice where AccountCode=@p0", strNo))
        ' The system numbers the invoice FP followed by eight digits, and takes the department and
        ' maker from the clerk.
        Assert.Matches("^FP\d{8}\|C86\|300\|101\|feeclerk$", CStr(PageDriver.Scalar("select InvoiceCode||'|'||AccountObjectNo||'|'||TotalFeeAmount::float8||'|'||DepartmentNo||'|'||MakingPersonNo from SvcInvoice where InvoiceID=@p0", k)))
        d.Open("FMSInvoiceRec.aspx?MainKey=" & k)
        Assert.Equal("客户86", d.Value("txtObjectName"))
        Assert.Equal("300", d.Value("nmTotalFeeAmount"))
        ' The fees tab link is read from the decoded page, where the escaped ampersands in the
        ' href become plain ones. The match stops at the closing quote.
        Dim strTab As String = Regex.Match(WebUtility.HtmlDecode(d.Html), "FMSHBLFeeQuickGroup\.aspx\?InvoiceID=" & k & "[^""]*").Value
        d.Open("FMSInvoiceRec.aspx")
        d.Post("BtnSave", f)
        ' A second invoice with a number already in use is refused, and only one row keeps that
        ' number.
        Assert.Contains("发票号重复", d.Html)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from SvcInvoice where AccountCode=@p0", strNo)))
        d.Open(strTab)
        ' The tab is the grid page opened for this invoice, and one receivable line is entered on
        ' it.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_1", "C86", "CtlGridEdit1$0_2", "F86", "CtlGridEdit1$0_5", "300", "CtlGridEdit1$0_14", "PC86"))
        ' The saved fee is tied to the invoice twice: by InvoID on the account row and by
        ' InvoiceID on its order fee.
        Assert.Equal("300|C86", CStr(PageDriver.Scalar("select string_agg(a.TotalFeeAmount::float8||'|'||a.FeeObjectNo, ',') from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID and f.InvoiceID=@p0 where a.InvoID=@p0", k)))
    End Sub

    <Fact>
    Public Sub FMSInvoiceRecKeepsTheFeesTabOfAnInvoiceWhoseNewNumberIsTaken()
        Dim strNo As String = "INV" & Rnd.Next(1000000, 9999999).ToString()
        Dim d = Clerk()
        ' Two invoices are made. The second, with the B suffix, is then given the first one's
        ' number.
        For Each strCode As String In {strNo, strNo & "B"}
            d.Open("FMSInvoiceRec.aspx")
            d.Post("BtnSave", PageDriver.Fields("txtAccountCode", strCode, "mtAccountObjectNo", "C86", "ctCreditDebitType", "1", "ctCurrencyType", "0"))
        Next
        Dim k As Integer = CInt(PageDriver.Scalar("select InvoiceID from SvcInvoice where AccountCode=@p0", strNo & "B"))
        d.Open("FMSInvoiceRec.aspx?MainKey=" & k)
        ' Changing the second invoice's number to one that is already taken is refused.
        d.Post("BtnSave", PageDriver.Fields("txtAccountCode", strNo))
        Assert.Contains("发票号重复", d.Html)
        ' The refused page must still offer the fees tab of invoice k. The trailing ampersand
        ' ensures that the id is k itself and not a longer id starting with it.
        Assert.Contains("FMSHBLFeeQuickGroup.aspx?InvoiceID=" & k & "&", WebUtility.HtmlDecode(d.Html))
    End Sub

    ''' <summary>A receivable of party strObj that TMSAccOver writes off on a voucher made on FMSFinvoucherRec.</summary>
    Private Shared Function WrittenOffVoucher(ByVal d As PageDriver, ByVal strObj As String, ByVal strDate As String) As Integer
        ' An open receivable of 300 in currency 0 at rate 1 with nothing written off yet; it has
        ' no job.
        Dim a As Integer = CInt(PageDriver.Scalar("insert into SvcAccount (FeeTypeNo, FeeObjectNo, CreditDebitType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, InnerFeeType, Costcenter) values ('F86', @p0, 1, 0, 1, 300, 0, 0, 'PC86') returning AccountID", strObj))
        d.Open("FMSFinvoucherRec.aspx")
        ' The voucher is saved with the party as its object. Because strObj is random, it also
        ' finds the voucher on the next line.
        d.Post("BtnSave", PageDriver.Fields("mtVoucherObjNo", strObj, "ctVoucherType", "4", "ctVCdtDbtType", "1", "txtVInitFeeAmount", "300", "ctVInitCurrType", "0", "dtVoucherDate", strDate))
        Dim v As Integer = CInt(PageDriver.Scalar("select VoucherID from FinVoucher where VoucherObjNo=@p0", strObj))
        ' The write-off page is opened for this voucher and fee.
        d.Open("TMSAccOver.aspx?VoucherID=" & v & "&AccountIDs=" & a)
        ' The amount offered is the fee's open balance, 300 minus 0.
        Assert.Equal("300", d.Value("nmOverFeeAmount"))
        d.Post("BtnSave")
        ' The whole 300 is written off, so the fee is flagged as settled.
        Assert.Equal("300|1", CStr(PageDriver.Scalar("select OverFeeAmount::float8||'|'||OverFlag from SvcAccount where AccountID=@p0", a)))
        Return v
    End Function

    ''' <summary>The cells of the first row of the page's report that starts with strFirst.</summary>
    Private Shared Function ReportRow(ByVal d As PageDriver, ByVal strFirst As String) As String
        ' The pattern trims zero decimals from the cells: 300.00 becomes 300, and 12.50 would
        ' become 12.5, because the first branch drops an all-zero fraction and the second keeps
        ' the fraction up to its last non-zero digit.
        Return Regex.Replace(Regex.Match(d.Html, "<tr><td>" & strFirst & "</td>.*?</tr>").Value, "(\.0+)(?=</td>)|(\.\d*?[1-9])0+(?=</td>)", "$2")
    End Function

    <Fact>
    Public Sub FMSFinvoucherRecPostsTheFeesItWritesOffAndTheBooksShowThem()
        Dim y As Integer = Rnd.Next(1910, 1965)   ' a year of its own: the books sum every voucher of the month, FMSGuanZhang's too (1965 on)
        Dim strObj As String = "V" & y & Rnd.Next(1000, 9999).ToString()
        Dim d = Clerk()
        ' The voucher is dated in October of year y, the period that the reports below ask for.
        Dim v As Integer = WrittenOffVoucher(d, strObj, y & "-10-15")
        Dim strCode As String = CStr(PageDriver.Scalar("select VoucherCode from FinVoucher where VoucherID=@p0", v))
        ' The voucher gets a code of PZ followed by eight digits.
        Assert.Matches("^PZ\d{8}$", strCode)
        d.Open("FMSFinvoucherRec.aspx?MainKey=" & v)
        ' Saving the voucher again after the write-off posts its lines.
        d.Post("BtnSave")
        ' Writing off 300 debits bank subject 1002 and credits receivable subject 1122 with the
        ' party as object, so the two lines balance.
        Assert.Equal("1002:300:0:,1122:0:300:" & strObj, CStr(PageDriver.Scalar("select string_agg(FinFeeTypeNo||':'||VouDebitFee::float8||':'||VouCreditFee::float8||':'||coalesce(VouObjectNo,''), ',' order by FinFeeTypeNo) from FinVoucherFee where VoucherID=@p0", v)))
        d.Open("FMSFinvoucherRec.aspx?MainKey=" & v)
        ' Debit and credit totals are each 300, so the difference is 0, and the written-off amount
        ' is 300.
        Assert.Equal("300|300|0|300", d.Value("nmVPayMakeAmount") & "|" & d.Value("nmVPayMakeCreditAmount") & "|" & d.Value("nmDifference") & "|" & d.Value("nmVOverFeeAmount"))
        ' The query covers October to October of year y. The last field narrows the report to
        ' subject 1122.
        Dim q = PageDriver.Fields("CtlQuery1$f860501", CStr(y), "CtlQuery1$f860502", "10", "CtlQuery1$f860503", CStr(y), "CtlQuery1$f860504", "10", "CtlQuery1$f860505", "1122")
        d.Open("FMSBalanceSheetDetail.aspx")
        d.Post("", q)
        ' Subject 1122 has nothing brought forward and a credit of 300 in the month, which leaves
        ' -300 on a debit-side subject.
        Assert.Equal("<tr><td>1122</td><td>应收账款</td><td>借</td><td>RMB</td><td>0</td><td>0</td><td>0</td><td>0</td><td>300</td><td>300</td><td>-300</td><td>-300</td></tr>", ReportRow(d, "1122"))
        ' Without the subject filter, the full balance sheet lists every subject.
        q.Remove("CtlQuery1$f860505")
        d.Open("FMSBalanceSheet.aspx")
        d.Post("", q)
        Assert.Contains("<td>1002</td><td>银行存款</td><td>借</td><td>RMB</td><td>0</td><td>0</td><td>300</td><td>300</td><td>0</td><td>0</td><td>300</td><td>300</td>", ReportRow(d, "1002"))
        ' In the totals row, debits and credits are each 300, so the net is 0.
        Assert.Contains("<td>Total:</td><td></td><td></td><td></td><td></td><td>0</td><td></td><td>300</td><td></td><td>300</td><td></td><td>0</td>", ReportRow(d, "Total:"))
        d.Open("FMSFinvoucherRec.aspx?MainKey=" & v)
        ' Confirming the voucher sets its confirm flag and status and records the clerk as
        ' confirmer.
        d.Post("BtnOK")
        Assert.Equal("1|1|feeclerk", CStr(PageDriver.Scalar("select VConfirmFlag||'|'||VoucherStatus||'|'||VConfirmPersonNo from FinVoucher where VoucherID=@p0", v)))
        d.Open("FMSSubjectDetail.aspx")
        ' The query fields are reused, with the subject put back and one more field set.
        q("CtlQuery1$f860505") = "1122" : q("CtlQuery1$f860506") = "1"
        d.Post("", q)
        ' The four-decimal cells are trimmed first. The row links date, subject, voucher code,
        ' amounts, running balance, the other side's subject 1002, cost center and party.
        Assert.Matches("<td>" & y & "-10-15</td><td>1122</td><td>" & strCode & "</td><td>核销费用</td><td>1</td><td>RMB</td><td>0</td><td>0</td><td>300</td><td>300</td><td>借</td><td>-300</td><td>-300</td><td>1002</td><td>PC86</td><td>" & strObj & "</td>", d.Html.Replace(".0000<", "<"))
        d.Open("FMSOpenFinvoucher.aspx?Code=" & strCode)
        ' Opening a voucher by its code redirects to its record page.
        Assert.EndsWith("FMSFinvoucherRec.aspx?MainKey=" & v, d.Url)
        ' On the reopened voucher, the code field is read-only.
        Assert.Contains("readonly", Regex.Match(d.Html, "<input[^>]*name=""txtVoucherCode""[^>]*>").Value)
    End Sub

    <Fact>
    Public Sub FMSSubjectDetailAsksForThePeriodWhenOnlyTheSubjectIsGiven()
        Dim d = Clerk()
        d.Open("FMSSubjectDetail.aspx")
        ' The subject is given without any period fields.
        d.Post("", PageDriver.Fields("CtlQuery1$f860505", "1122"))
        ' The report refuses, asking for the starting and current periods.
        Assert.Contains("期初年月和本期年月为必选项", d.Html)
    End Sub

    <Fact>
    Public Sub FMSGuanZhangClosesAMonthInOrderCarriesItsBalancesClosesItAgainAndOpensIt()
        Dim y As Integer = Rnd.Next(1965, 2020)   ' never the year of FMSFinvoucherRec's voucher (before 1965)
        ' Both settings are saved here and put back in the Finally block, because the test changes
        ' shared ones. The setting at 10801 holds the last closed period as a year and month, and
        ' the setting at 10800 holds that period's end.
        Dim strOld As String = CStr(PageDriver.Scalar("select SetValue from SystemSet where SetIndex=10801"))
        Dim oOldDate As Object = PageDriver.Scalar("select SetValue from SystemSet where SetIndex=10800")
        Try
            ' With September marked as closed, October is the next month to close.
            PageDriver.Scalar("update SystemSet set SetValue=@p0 where SetIndex=10801", y & "09")
            Dim d = Clerk()
            ' September: a fee half written off, which the close page's check finds; October: the voucher it closes
            Dim a As Integer = CInt(PageDriver.Scalar("insert into SvcAccount (FeeObjectNo, CreditDebitType, TotalFeeAmount, OverFeeAmount, MakingDate) values ('C86', 1, 500, 0, @p0) returning AccountID", New Date(y, 10, 5)))
            ' A September voucher that writes off 200 of the fee.
            Dim v As Integer = CInt(PageDriver.Scalar("insert into FinVoucher (VoucherCode, VoucherDate) values ('GZ86', @p0) returning VoucherID", New Date(y, 9, 20)))
            PageDriver.Scalar("insert into FinVoucherFee (VoucherID, AccountID, FeeAmount) values (@p0, @p1, 200)", v, a)
            Dim v10 As Integer = CInt(PageDriver.Scalar("insert into FinVoucher (VoucherCode, VoucherDate) values ('GZ86', @p0) returning VoucherID", New Date(y, 10, 20)))
            ' An October voucher that moves 500 from 1122 to 1002 and balances: 500 debit against
            ' 500 credit.
            PageDriver.Scalar("insert into FinVoucherFee (VoucherID, FinFeeTypeNo, CurrencyType, FeeAmount, VouDebitFee, VouCreditFee) values (@p0, '1002', 0, 500, 500, 0), (@p0, '1122', 0, 500, 0, 500)", v10)
            d.Open("FMSGuanZhang.aspx?OpType=0")
            ' The page proposes the month after the last closed one.
            Assert.Equal(y & "10", d.Value("txtZhangqi"))
            ' Opening the close page recomputed the fee's written-off amount from the voucher
            ' line, 0 to 200. It is still not settled, because 200 is less than 500.
            Assert.Equal("200|0", CStr(PageDriver.Scalar("select OverFeeAmount::float8||'|'||OverFlag from SvcAccount where AccountID=@p0", a)))
            d.Post("BtnSave", PageDriver.Fields("txtZhangqi", y & "11"))
            ' Asking to close November is refused until October is closed.
            Assert.Contains("请先关账" & y & "10", d.Html)
            d.Open("FMSGuanZhang.aspx?OpType=0")
            d.Post("BtnSave")
            Assert.Contains("Save Successfully", d.Html)
            ' Closing October moves the period setting to October, stores the month's last second,
            ' and marks the October fee as closed.
            Assert.Equal(y & "10|" & y & "-10-31 23:59:59|1", CStr(PageDriver.Scalar("select (select SetValue from SystemSet where SetIndex=10801)||'|'||(select SetValue from SystemSet where SetIndex=10800)||'|'||FinCloseFlag from SvcAccount where AccountID=@p0", a)))
            ' Balances are carried into November as debit minus credit: 1002 gains 500 and 1122
            ' falls by 500.
            Assert.Equal("1002:500,1122:-500", CStr(PageDriver.Scalar("select string_agg(CloseFinItem||':'||CloseAmount::float8, ',' order by CloseFinItem) from FinMonthlyCloseDetail where CloseYear=@p0 and CloseMonth='11'", CStr(y))))
            d.Open("FinOtherVoucherRec.aspx")
            d.Post("BtnSave", PageDriver.Fields("dtVoucherDate", y & "-10-31"))
            ' A voucher dated in the closed month is refused.
            Assert.Contains("禁止登账", d.Html)
            ' A line is added directly to the closed October voucher so that the close can be
            ' rerun.
            PageDriver.Scalar("insert into FinVoucherFee (VoucherID, FinFeeTypeNo, CurrencyType, FeeAmount, VouDebitFee, VouCreditFee) values (@p0, '1002', 0, 100, 100, 0)", v10)
            d.Open("FMSGuanZhang.aspx?OpType=2")
            ' OpType 2 closes October again and recomputes the carried balance of 1002: 500 plus
            ' 100 is 600.
            d.Post("BtnSave")
            Assert.Equal(600D, CDec(PageDriver.Scalar("select CloseAmount from FinMonthlyCloseDetail where CloseYear=@p0 and CloseMonth='11' and CloseFinItem='1002'", CStr(y))))
            d.Open("FMSBalanceSheetDetail.aspx")
            d.Post("", PageDriver.Fields("CtlQuery1$f860501", CStr(y), "CtlQuery1$f860502", "11", "CtlQuery1$f860503", CStr(y), "CtlQuery1$f860504", "11", "CtlQuery1$f860505", "1002"))
            ' November opens with the carried 600, has no movements, and ends at 600.
            Assert.Equal("<tr><td>1002</td><td>银行存款</td><td>借</td><td>RMB</td><td>600</td><td>600</td><td>0</td><td>0</td><td>0</td><td>0</td><td>600</td><td>600</td></tr>", ReportRow(d, "1002"))
            ' OpType 1 reopens October.
            d.Open("FMSGuanZhang.aspx?OpType=1")
            d.Post("BtnSave")
            ' Reopening returns the period to September, clears the fee's close flag and removes
            ' November's carried rows.
            Assert.Equal(y & "09|0|0", CStr(PageDriver.Scalar("select (select SetValue from SystemSet where SetIndex=10801)||'|'||FinCloseFlag||'|'||(select count(*) from FinMonthlyCloseDetail where CloseYear=@p1 and CloseMonth='11') from SvcAccount where AccountID=@p0", a, CStr(y))))
        Finally
            PageDriver.Scalar("update SystemSet set SetValue=@p0 where SetIndex=10801", strOld)
            ' If the end setting did not exist before the test (Scalar gave Nothing), the row the
            ' close created is deleted rather than left in place.
            If oOldDate Is Nothing Then PageDriver.Scalar("delete from SystemSet where SetIndex=10800") Else PageDriver.Scalar("update SystemSet set SetValue=@p0 where SetIndex=10800", oOldDate)
        End Try
    End Sub

    <Fact>
    Public Sub FMSBalanceSheetDetailTakesAPeriodWhoseMonthHasItsLeadingZero()
        ' A year far from the other tests keeps their vouchers out of this report.
        Dim y As String = CStr(Rnd.Next(3000, 3900))   ' a year no voucher of the other tests is in
        ' The carried balance is stored with the month written as 07.
        PageDriver.Scalar("insert into FinMonthlyCloseDetail (CloseYear, CloseMonth, CloseFinItem, CloseInitAmount, CloseAmount) values (@p0, '07', '1002', 600, 600)", y)
        Dim d = Clerk()
        ' The period is given in the URL's AttSQL as year y with month 07, rather than in the
        ' query fields.
        d.Open("FMSBalanceSheetDetail.aspx?AttSQL=" & Uri.EscapeDataString(" And oldyear = " & y & " And oldmonth = 07 And newyear = " & y & " And newmonth = 07"))
        d.Post("", PageDriver.Fields("CtlQuery1$f860505", "1002"))
        ' The report must match the stored 07 month, bringing forward 600 and ending at 600.
        Assert.Equal("<tr><td>1002</td><td>银行存款</td><td>借</td><td>RMB</td><td>600</td><td>600</td><td>0</td><td>0</td><td>0</td><td>0</td><td>600</td><td>600</td></tr>", ReportRow(d, "1002"))
    End Sub

    <Fact>
    Public Sub FMSSvccusbillSavesACustomsGoodsLineAndOpensItAgain()
        Dim strPO As String = "PO" & Rnd.Next(1000000, 9999999).ToString()
        Dim d = Clerk()
        ' The new line is opened under order 77.
        d.Open("FMSSvccusbill.aspx?OMSLSOrderID=77")
        d.Post("BtnSave", PageDriver.Fields("txtPOSONo", strPO, "txtCargoName", "轮胎", "nmOrderQty", "10", "nmUnitPrice", "2.5", "nmAmount", "25"))
        Dim k As Integer = CInt(PageDriver.Scalar("select CusDetailID from SvcCusDetail where POSONo=@p0", strPO))
        Assert.Equal(77, CInt(PageDriver.Scalar("select OMSLSOrderID from SvcCusDetail where CusDetailID=@p0", k)))   ' the new line keeps its order
        ' After the save, the page refers to the new line's key. The quote after it marks the end
        ' of the id.
        Assert.Contains("MainKey=" & k & "'", d.Html)
        d.Open("FMSSvccusbill.aspx?MainKey=" & k)
        Assert.Equal("轮胎", d.Value("txtCargoName"))
        ' Only the second amount is changed. The stored Amount must stay 25 while TolAmount
        ' becomes 24.
        d.Post("BtnSave", PageDriver.Fields("nmTolAmount", "24"))
        Assert.Equal("25|24", CStr(PageDriver.Scalar("select Amount::float8||'|'||TolAmount::float8 from SvcCusDetail where CusDetailID=@p0", k)))
    End Sub
End Class
