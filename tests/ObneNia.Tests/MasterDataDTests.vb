Imports NPOI.HSSF.UserModel

' Master data D: fee groups, their fee rules, fee match rules and the management-fee export, driven through the running site.
Public Class MasterDataDTests
    ''' <summary>
    ''' Shared by all tests in this class; each new key takes a seven-digit number after a letter,
    ''' so keys keep the same length and reruns against the same database rarely collide. The
    ''' assembly attribute in PageDriver runs tests one at a time, so the single Random is not used
    ''' concurrently.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>
    ''' Inserts an MTObject row whose number and name are both the new key and returns that key.
    ''' Scalar on an insert with no returning clause gives Nothing, which is ignored here.
    ''' </summary>
    Private Shared Function NewObject(ByVal objTypeIdx As Integer) As String
        Dim o As String = "O" & Rnd.Next(1000000, 9999999)
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ObjTypeIdx) values (@p0, @p0, @p1)", o, objTypeIdx)
        Return o
    End Function

    ''' <summary>
    ''' Same pattern for MTFeeGroup. An empty customerNo is stored as an empty string, not NULL,
    ''' because Scalar maps only Nothing to DBNull.
    ''' </summary>
    Private Shared Function NewGroup(ByVal customerNo As String) As String
        Dim g As String = "G" & Rnd.Next(1000000, 9999999)
        PageDriver.Scalar("insert into MTFeeGroup (FeeGroupNo, FeeGroupNameC, CustomerNo) values (@p0, @p0, @p1)", g, customerNo)
        Return g
    End Function

    <Fact>
    Public Sub MTFeeGroupTMSPricesAnAgentAsPayableAndSavesTheGroup()
        Dim d = PageDriver.Login()
        ' The page is later opened with the CRMBase number crm, not with o. The first assertion
        ' then shows that the page resolves CRMBase.ObjectNo into its customer field.
        Dim o = NewObject(16), crm As String = "C" & Rnd.Next(1000000, 9999999), n As String = "组" & Rnd.Next(100000, 999999)
        PageDriver.Scalar("insert into CRMBase (CRMBaseNo, ObjectNo) values (@p0, @p1)", crm, o)
        d.Open("MTFeeGroupTMS.aspx?CustomerNo=" & crm)
        Assert.Equal(o, d.Value("mtCustomerNo"))
        Assert.Equal("0", d.Value("ctCreditDebitType")) ' an agent (ObjTypeIdx 16): payable
        Assert.Equal("4", d.Value("ctFeeGroupObjType"))
        ' The message is present before any post, so the check is written into the page on load,
        ' not only after a failed save.
        Assert.Contains("费用组名称不能为空", d.Html)     ' the input check 45830
        ' Only the name is overridden; every other field is posted as the page rendered it. The
        ' defaults asserted above are therefore what is saved, which is why the lookup below
        ' filters on CreditDebitType=0 and on the object number o.
        d.Post("BtnSave", PageDriver.Fields("txtMainName", n))
        Dim no = CStr(PageDriver.Scalar("select FeeGroupNo from MTFeeGroup where FeeGroupNameC=@p0 and CustomerNo=@p1 and CreditDebitType=0", n, o))
        ' This post is made from the page the first save returned, so it carries whatever key that
        ' response put into the form; txtMainName still holds n.
        d.Post("BtnSave", PageDriver.Fields("txtNote", "改"))                ' the saved group is updated, not added again
        Assert.Equal("改", CStr(PageDriver.Scalar("select Note from MTFeeGroup where FeeGroupNo=@p0", no)))
        ' Reopening by MainKey checks that the saved name round-trips through the page's load
        ' path.
        d.Open("MTFeeGroupTMS.aspx?MainKey=" & no)
        Assert.Equal(n, d.Value("txtMainName"))
    End Sub

    <Fact>
    Public Sub MTFeeGroupTMSOpensANewGroupWithoutACustomer()
        Dim d = PageDriver.Login()
        d.Open("MTFeeGroupTMS.aspx")
        ' With no CustomerNo parameter the customer field renders empty, yet the save button is
        ' still offered.
        Assert.Equal("", d.Value("mtCustomerNo"))
        Assert.Contains("id=""BtnSave""", d.Html)
    End Sub

    <Fact>
    Public Sub MTFeeGroupWMSPricesACustomerAsReceivable()
        Dim d = PageDriver.Login()
        Dim o = NewObject(1), n As String = "组" & Rnd.Next(100000, 999999)
        ' Unlike the TMS page, the WMS page takes the object number itself as CustomerNo, with no
        ' CRMBase row. Its defaults are 1 and 0, where TMS gave 0 and 4.
        d.Open("MTFeeGroupWMS.aspx?CustomerNo=" & o)
        Assert.Equal("1", d.Value("ctCreditDebitType"))
        Assert.Equal("0", d.Value("ctFeeGroupObjType"))
        d.Post("BtnSave", PageDriver.Fields("txtMainName", n))
        Dim no = CStr(PageDriver.Scalar("select FeeGroupNo from MTFeeGroup where FeeGroupNameC=@p0 and CustomerNo=@p1 and CreditDebitType=1", n, o))
        d.Open("MTFeeGroupWMS.aspx?MainKey=" & no)
        Assert.Equal(n, d.Value("txtMainName"))
    End Sub

    <Fact>
    Public Sub MTTsInputFeeAddsARuleToTheGroupThenUpdatesIt()
        Dim d = PageDriver.Login()
        Dim g = NewGroup("")
        d.Open("MTTsInputFee.aspx?MainNo=" & g & "&CreditDebitType=1")
        Assert.Equal("2", d.Value("ctAccountType"))
        Assert.Equal("12", d.Value("ctUnitType"))
        ' The posted value is stored rounded to three decimals: 2.34567 becomes 2.346. Decimal
        ' equality ignores trailing zeros, so 2.3460 would also pass.
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "F1", "nmUnitPrice", "12.5", "nmStkFromDayCount", "2.34567"))
        Assert.Equal(2.346D, CDec(PageDriver.Scalar("select StkFromDayCount from TsInputFee where FeeGroupNo=@p0 and FeeTypeNo='F1' and CreditDebitType=1", g)))
        ' The second save overrides only the price. A count of one afterwards shows that the same
        ' rule row was updated.
        d.Post("BtnSave", PageDriver.Fields("nmUnitPrice", "13"))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from TsInputFee where FeeGroupNo=@p0", g)))
        Dim id = PageDriver.Scalar("select InputFeeID from TsInputFee where FeeGroupNo=@p0 and UnitPrice=13", g)
        ' Scalar returns an Object, so the ID is turned into text for the query string.
        d.Open("MTTsInputFee.aspx?MainKey=" & id.ToString())
        Assert.Equal("F1", d.Value("mtFeeTypeNo"))
    End Sub

    <Fact>
    Public Sub MTTsInputFeeWMSChargesTheGroupsCustomerByDefault()
        Dim d = PageDriver.Login()
        Dim o = NewObject(1), g = NewGroup(o)
        ' The group was created with customer o. The WMS fee page fills mtDefObjectNo from that
        ' customer, and the save below posts it unchanged, so the lookup can filter on
        ' DefObjectNo=o.
        d.Open("MTTsInputFeeWMS.aspx?MainNo=" & g & "&CreditDebitType=1")
        Assert.Equal(o, d.Value("mtDefObjectNo"))
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "F2", "mtProfitCenterNo", "PC1"))
        Dim id = PageDriver.Scalar("select InputFeeID from TsInputFee where FeeGroupNo=@p0 and DefObjectNo=@p1 and ProfitCenterNo='PC1'", g, o)
        d.Open("MTTsInputFeeWMS.aspx?MainKey=" & id.ToString())
        Assert.Equal("F2", d.Value("mtFeeTypeNo"))
    End Sub

    <Fact>
    Public Sub TsFeeMatchRecSavesARule()
        Dim d = PageDriver.Login()
        Dim n As String = "匹配" & Rnd.Next(100000, 999999)
        d.Open("TsFeeMatchRec.aspx")
        ' ctFeeMatchType is forced to 2, and the lookup requires FeeMatchType=2, so the posted
        ' choice is what gets stored.
        d.Post("BtnSave", PageDriver.Fields("txtFeeMatchNameC", n, "ctFeeMatchType", "2"))
        Dim id = PageDriver.Scalar("select FeeMatchID from TsFeeMatch where FeeMatchNameC=@p0 and FeeMatchType=2", n)
        d.Open("TsFeeMatchRec.aspx?MainKey=" & id.ToString())
        Assert.Equal(n, d.Value("txtFeeMatchNameC"))
    End Sub

    <Fact>
    Public Sub TsFeeQuickSavesEditedAndFilledRowsIntoTheGroup()
        Dim d = PageDriver.Login()
        Dim g = NewGroup("")
        ' Seeds one existing rule so the grid opens with a filled row 0 and a blank row 1.
        PageDriver.Scalar("insert into TsInputFee (FeeGroupNo, FeeTypeNo, UnitPrice) values (@p0, 'F1', 1)", g)
        ' The group number is passed as OBLID.
        d.Open("TsFeeQuick.aspx?OBLID=" & g)
        ' Grid fields are named CtlGridEdit1$row_column; column 1 holds the fee type.
        Assert.Equal("F1", d.Value("CtlGridEdit1$0_1"))
        Assert.Equal("1", d.Value("CtlGridEdit1$1_6"))              ' a blank row is receivable by default
        ' Row 0 gets price 5 in column 8. Blank row 1 gets fee type F3 and 1.23456 in column 15,
        ' which is stored as StkFromDayCount rounded to 1.235.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_8", "5", "CtlGridEdit1$1_1", "F3", "CtlGridEdit1$1_15", "1.23456"))
        ' A successful save answers with a script that closes the window instead of re-rendering
        ' the grid.
        Assert.Contains("window.close()", d.Html)
        Assert.Equal(5D, CDec(PageDriver.Scalar("select UnitPrice from TsInputFee where FeeGroupNo=@p0 and FeeTypeNo='F1'", g)))
        Assert.Equal(1.235D, CDec(PageDriver.Scalar("select StkFromDayCount from TsInputFee where FeeGroupNo=@p0 and FeeTypeNo='F3' and CreditDebitType=1", g)))
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from TsInputFee where FeeGroupNo=@p0", g))) ' blank rows are not saved
    End Sub

    <Fact>
    Public Sub TsManagementExlExportsTheOpenPayablesOfClosedJobs()
        Dim d = PageDriver.Login()
        Dim m As String = "M" & Rnd.Next(1000000, 9999999), pc As String = "P" & Rnd.Next(1000000, 9999999)
        PageDriver.Scalar("insert into MTProfitCenter (ProfitCenterNo, ProfitCenterNameC) values (@p0, @p0)", pc)
        ' One statement inserts an order customer with default values, then a house bill on it
        ' that is closed (MBLCloseFlag 1) and not deleted, and returns the new HBillID.
        Dim h = CInt(PageDriver.Scalar("with c as (insert into SvcOrderCustomer default values returning OrderCustomerID) insert into SvcHBill (MasterCode, OrderCustomerID, ImExType, ETDDate, MBLCloseFlag, DeleteFlag) select @p0, OrderCustomerID, 0, '2026-03-05', 1, 0 from c returning HBillID", m))
        ' A confirmed payable (CreditDebitType 0) for fee 281: total 100, rate 7, written off 40,
        ' costed to pc. The export below shows 100 × 7 = 700 on the summary and 100 − 40 = 60 open
        ' on the detail.
        PageDriver.Scalar("insert into SvcAccount (HBillID, FeeTypeNo, CreditDebitType, ConfirmFlag, AccountType, InnerFeeType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount, Costcenter) values (@p0, '281', 0, 1, 0, 0, 1, 7, 100, 40, @p1)", h, pc)
        ' StrSQL is a SQL fragment appended by the page; it is only URL-escaped here and narrows
        ' the export to this master code. The bytes are read as a legacy .xls workbook.
        Dim wb As New HSSFWorkbook(New IO.MemoryStream(d.Download("TsManagementImport.aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'"))))
        ' Sheet 0 sums by profit center and sheet 1 lists details; on both, the first data row is
        ' index 2.
        Dim s0 = wb.GetSheetAt(0), s1 = wb.GetSheetAt(1)
        Assert.Equal(pc, s0.GetRow(2).GetCell(0).StringCellValue)
        Assert.Equal(700.0, s0.GetRow(2).GetCell(1).NumericCellValue)   ' fee 281 in local currency
        ' With a single profit center, the total row comes straight after it at index 3.
        Assert.Equal("合计", s0.GetRow(3).GetCell(0).StringCellValue)
        Assert.Equal(m, s1.GetRow(2).GetCell(0).StringCellValue)
        ' The period column is the year and month of the bill's ETD date.
        Assert.Equal("2026-03", s1.GetRow(2).GetCell(2).StringCellValue)
        Assert.Equal("USD", s1.GetRow(2).GetCell(4).StringCellValue)
        Assert.Equal(60.0, Double.Parse(s1.GetRow(2).GetCell(6).StringCellValue)) ' not yet written off
    End Sub

    <Fact>
    Public Sub TsManagementExlDetailsOnlyClosedJobsAndTakesAMissingRateAsOne()
        Dim d = PageDriver.Login()
        Dim m As String = "M" & Rnd.Next(1000000, 9999999)
        ' A cross join with values (1),(0) makes two bills on one order customer, one closed and
        ' one open. Each gets one account of 100 + 50 × (1 − flag): 100 on the closed bill and 150
        ' on the open one. Both have rate 0.
        PageDriver.Scalar("with c as (insert into SvcOrderCustomer default values returning OrderCustomerID), h as (insert into SvcHBill (MasterCode, OrderCustomerID, ImExType, ETDDate, MBLCloseFlag, DeleteFlag) select @p0, OrderCustomerID, 0, '2026-03-05', f, 0 from c, (values (1), (0)) v(f) returning HBillID, MBLCloseFlag) " &
            "insert into SvcAccount (HBillID, FeeTypeNo, CreditDebitType, ConfirmFlag, AccountType, InnerFeeType, CurrencyType, ExchangeRate, TotalFeeAmount, OverFeeAmount) select HBillID, '281', 0, 1, 0, 0, 0, 0, 100 + 50 * (1 - MBLCloseFlag), 40 from h", m)
        Dim s1 = New HSSFWorkbook(New IO.MemoryStream(d.Download("TsManagementImport.aspx?StrSQL=" & Uri.EscapeDataString(" and SvcHBill.MasterCode='" & m & "'")))).GetSheetAt(1)
        ' Rate 0 is treated as 1, so the closed bill's 100 stays 100 in column 21.
        Assert.Equal(100.0, Double.Parse(s1.GetRow(2).GetCell(21).StringCellValue))    ' local-currency payable
        Assert.Null(s1.GetRow(3))                                                      ' the open job is left out
    End Sub
End Class
