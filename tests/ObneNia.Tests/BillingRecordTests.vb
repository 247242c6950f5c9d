' Billing and finance records driven through the running site: fee plans, voucher lines and their digests,
' the row-editing voucher grids, statements, the automatic write-off, invoices and the statement workbooks.
Public Class BillingRecordTests
    ''' <summary>
    ''' One Random shared by all tests of the class; Uniq draws six digits (100000–999999) from it,
    ''' which are appended to codes so runs against one database rarely clash.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function Uniq() As String
        Return Rnd.Next(100000, 999999).ToString()
    End Function

    ''' <summary>The key a page's script sends the browser on to after a save (…?MainKey=k).</summary>
    Private Shared Function ScriptKey(ByVal d As PageDriver) As Integer
        ' Takes the first location.href='...?MainKey=digits' in the page; if the page has none,
        ' the group is empty and CInt("") throws, which fails the test at this point.
        Return CInt(Regex.Match(d.Html, "location\.href='[^']*\?MainKey=(\d+)").Groups(1).Value)
    End Function

    ''' <summary>A voucher (not written off, not confirmed) with lines of the given notes on subject strItem; returns its key.</summary>
    Private Shared Function NewVoucher(ByVal strItem As String, ByVal dDate As Date, ParamArray aLines() As String) As Integer
        ' on conflict do nothing lets several vouchers use one subject, as the balance-sheet test
        ' does with 1002, without failing on the second insert.
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, FatherNo, ValidFlag) values (@p0, '测试科目', '', 1) on conflict do nothing", strItem)
        ' The voucher is neither written off nor confirmed (VOverFlag and VConfirmFlag 0), so the
        ' pages under test allow editing it; its code is V plus six digits.
        Dim v As Integer = CInt(PageDriver.Scalar("insert into FinVoucher (VoucherCode, VoucherDate, VOverFlag, VConfirmFlag) values (@p0, @p1, 0, 0) returning VoucherID", "V" & Uniq(), dDate))
        For Each strLine As String In aLines
            ' Each line is a debit of 10 in currency 0 at rate 1 with no credit; with no aLines
            ' the voucher has no lines at all, as several tests need.
            PageDriver.Scalar("insert into FinVoucherFee (VoucherID, FinFeeTypeNo, FeeTypeName, FeeNote, CreditDebitType, CurrencyType, FeeAmount, VouExchRate, VouDebitFee, VouCreditFee, FinItemProjectType) values (@p0, @p1, '测试科目', @p2, 0, 0, 10, 1, 10, 0, 0)", v, strItem, strLine)
        Next
        Return v
    End Function

    <Fact>
    Public Sub FinFeePlanRecSavesAPlanAndOpensItAgain()
        Dim strItem As String = "6602" & Uniq()
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, FatherNo, ValidFlag) values (@p0, '差旅费', '', 1)", strItem)
        Dim d = PageDriver.Login()
        d.Open("FinFeePlanRec.aspx")
        ' A new plan opens on the current year with admin as the person making it.
        Assert.Equal(CStr(Today.Year), d.Value("ctFeePlanYear"))
        Assert.Equal("admin", d.Value("mtMakingPersonNo"))
        d.Post("BtnSave", PageDriver.Fields("ctFeePlanYear", "2031", "ctFeePlanMonth", "4", "mtFeeFinItemNo", strItem, "nmFeePlanAmount", "1250.5", "mtSessionNo", "S01"))
        ' After the save the site redirects to the record, so its key is read from the URL.
        Dim k As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        ' The fields are joined into one string so one query checks them all; the float8 cast
        ' prints 1250.50 as 1250.5, and validflag is 1 though it was not posted.
        Assert.Equal("2031|4|1250.5|S01|1|admin", CStr(PageDriver.Scalar("select FeePlanYear||'|'||FeePlanMonth||'|'||FeePlanAmount::float8||'|'||SessionNo||'|'||validflag||'|'||MakingPersonNo from FinFeePlan where FeePlanID=@p0 and FeeFinItemNo=@p1", k, strItem)))
        Assert.Equal("1250.5", d.Value("nmFeePlanAmount"))
        Assert.Equal(strItem, d.Value("mtFeeFinItemNo"))
        ' The second save on the reopened plan changes amount and validflag; the count of one row
        ' below proves no second plan was inserted.
        d.Post("BtnSave", PageDriver.Fields("nmFeePlanAmount", "900", "ctvalidflag", "0"))
        Assert.Equal("900|0", CStr(PageDriver.Scalar("select FeePlanAmount::float8||'|'||validflag from FinFeePlan where FeePlanID=@p0", k)))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from FinFeePlan where FeeFinItemNo=@p0", strItem)))
    End Sub

    <Fact>
    Public Sub FinOtherUpdatedigestsRewritesTheDigestOfTheChosenLinesOnly()
        Dim strItem As String = "5502" & Uniq()
        Dim v As Integer = NewVoucher(strItem, Today, "旧摘要A", "旧摘要B", "旧摘要C")
        Dim aIDs = New List(Of String)
        For Each strNote In {"旧摘要A", "旧摘要B", "旧摘要C"}
            aIDs.Add(CStr(PageDriver.Scalar("select VoucherFeeID from FinVoucherFee where VoucherID=@p0 and FeeNote=@p1", v, strNote)))
        Next
        Dim d = PageDriver.Login()
        ' OrderBillID carries the chosen line keys separated by commas (lines A and C here), and
        ' FartherKey carries the voucher they must belong to.
        d.Open("FinOtherUpdatedigests.aspx?FartherKey=" & v & "&OrderBillID=" & aIDs(0) & "," & aIDs(2))
        ' With several lines chosen, the form shows the note of the first one.
        Assert.Equal("旧摘要A", d.Value("txtFeeNote"))
        d.Post("BtnSave", PageDriver.Fields("txtFeeNote", "付上月房租"))
        Assert.Contains("Save Successfully", d.Html)
        ' In key order, A and C take the new note while B, not chosen, keeps its own.
        Assert.Equal("付上月房租|旧摘要B|付上月房租", CStr(PageDriver.Scalar("select string_agg(FeeNote, '|' order by VoucherFeeID) from FinVoucherFee where VoucherID=@p0", v)))
        Assert.Equal("admin", CStr(PageDriver.Scalar("select LatestPersonNo from FinVoucherFee where VoucherFeeID=@p0", CInt(aIDs(2)))))
        ' a line of another voucher is not touched, nor is a voucher once confirmed
        Dim v2 As Integer = NewVoucher(strItem, Today, "别的凭证")
        ' Line B belongs to v, not to v2, so the save must be refused.
        d.Open("FinOtherUpdatedigests.aspx?FartherKey=" & v2 & "&OrderBillID=" & aIDs(1))
        d.Post("BtnSave", PageDriver.Fields("txtFeeNote", "改错了"))
        Assert.Contains("请选择凭证分录", d.Html)
        ' Once v is confirmed, the page refuses on opening, and line B's note must stay unchanged.
        PageDriver.Scalar("update FinVoucher set VConfirmFlag=1 where VoucherID=@p0", v)
        d.Open("FinOtherUpdatedigests.aspx?FartherKey=" & v & "&OrderBillID=" & aIDs(1))
        Assert.Contains("凭证已销账或已确认", d.Html)
        Assert.Equal("旧摘要B", CStr(PageDriver.Scalar("select FeeNote from FinVoucherFee where VoucherFeeID=@p0", CInt(aIDs(1)))))
    End Sub
    <Fact>
    Public Sub FinOtherVoucherFeeRecAddsALineWithTheHelpersItsSubjectAsksForAndTheVoucherTotalsFollow()
        Dim strItem As String = "6601" & Uniq()
        ' FinItemDepartmentFlag 1 makes the subject ask for a department as helper; the first save
        ' below, without one, is refused and writes no line.
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, FatherNo, ValidFlag, FinItemDepartmentFlag) values (@p0, '广告费', '', 1, 1)", strItem)
        Dim v As Integer = NewVoucher(strItem, Today)
        Dim d = PageDriver.Login()
        d.Open("FinOtherVoucherFeeRec.aspx?FartherKey=" & v)
        ' A new line opens at exchange rate 1.
        Assert.Equal("1", d.Value("nmVouExchRate"))
        Dim f = PageDriver.Fields("mtFinFeeTypeNo", strItem, "txtFeeTypeName", "广告费", "ctCreditDebitType", "0", "nmFeeAmount", "120", "nmVouFeeAmount", "120", "nmVouDebitFee", "120", "txtFeeNote", "付广告费")
        d.Post("BtnSave", f)
        Assert.Contains("需要辅助核算：部门", d.Html)
        Assert.Equal(0L, CLng(PageDriver.Scalar("select count(*) from FinVoucherFee where VoucherID=@p0", v)))
        ' f is the same field set with the department added, so the second post differs from the
        ' first only by it.
        f("mtVouDepartmentNo") = "101"
        d.Post("BtnSave", f)
        Assert.Contains("Save Successfully", d.Html)
        Dim k As Integer = CInt(PageDriver.Scalar("select VoucherFeeID from FinVoucherFee where VoucherID=@p0", v))
        Assert.Equal("付广告费|0|120|101|admin", CStr(PageDriver.Scalar("select FeeNote||'|'||CreditDebitType||'|'||VouDebitFee::float8||'|'||VouDepartmentNo||'|'||MakingPersonNo from FinVoucherFee where VoucherFeeID=@p0", k)))
        ' a second line starts with the voucher's digest; a changed line changes the totals
        d.Open("FinOtherVoucherFeeRec.aspx?FartherKey=" & v)
        Assert.Equal("付广告费", d.Value("txtFeeNote"))
        ' A second line on the same voucher: a credit of 20; it opened on the note of the first
        ' line.
        d.Post("BtnSave", PageDriver.Fields("mtFinFeeTypeNo", strItem, "mtVouDepartmentNo", "101", "ctCreditDebitType", "1", "nmFeeAmount", "20", "nmVouCreditFee", "20"))
        d.Open("FinOtherVoucherFeeRec.aspx?MainKey=" & k & "&FartherKey=" & v)
        Assert.Equal("120", d.Value("nmVouDebitFee"))
        ' Editing the first line's debit from 120 to 150 must leave the voucher totals at debit
        ' 150 and credit 20, the sums of its two lines after the edit.
        d.Post("BtnSave", PageDriver.Fields("nmFeeAmount", "150", "nmVouDebitFee", "150"))
        Assert.Equal("150|20", CStr(PageDriver.Scalar("select VPayMakeAmount::float8||'|'||VPayMakeCreditAmount::float8 from FinVoucher where VoucherID=@p0", v)))
    End Sub

    <Fact>
    Public Sub RoweditingtestNewSavesAnEditedRowAndAnAddedOneToTheVoucher()
        Dim n As String = Uniq()
        Dim strItem As String = "6603" & n
        ' The party is posted by its name below and must be stored by its number RO+n.
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ValidFlag) values (@p0, @p1, 1)", "RO" & n, "行编辑客户" & n)
        Dim v As Integer = NewVoucher(strItem, Today, "利息")
        Dim k As Integer = CInt(PageDriver.Scalar("select VoucherFeeID from FinVoucherFee where VoucherID=@p0", v))
        Dim d = PageDriver.Login()
        d.Open("RoweditingtestNew.aspx?VoucherID=" & v)
        ' The page writes its rows into the HTML as JSON, with a space before the colon after the
        ' key name.
        Assert.Contains("""voucherfeeid"" :""" & k & """", d.Html)
        ' The entities field carries the whole grid: the first row edits line k, and the second,
        ' with an empty key, is a new credit line on subject 1002.
        Dim strRows As String = "[{""voucherfeeid"":""" & k & """,""FeeNote"":""手续费"",""FinFeeTypeNo"":""" & strItem & """,""FeeTypeName"":""财务费用"",""CurrencyType"":""0"",""CreditDebitType"":""0""," &
            """feeamount"":""30"",""VouExchRate"":""1"",""voudebitfee"":""30"",""VouCreditFee"":""0"",""VouObjectNo"":""行编辑客户" & n & """,""FinItemProjectType"":""0""}," &
            "{""voucherfeeid"":"""",""FeeNote"":""手续费"",""FinFeeTypeNo"":""1002"",""FeeTypeName"":""银行存款"",""CurrencyType"":""0"",""CreditDebitType"":""1""," &
            """feeamount"":""30"",""VouExchRate"":""1"",""voudebitfee"":""0"",""VouCreditFee"":""30"",""FinItemProjectType"":""0""}]"
        d.Post("BtnSave", PageDriver.Fields("entities", strRows))
        Assert.Contains("Save Successfully", d.Html)
        ' Ordered by subject as text, 1002 comes first; the new line shows admin as its maker, and
        ' the edited line shows the party's number resolved from its posted name.
        Assert.Equal("1002|手续费|30|admin;" & strItem & "|手续费|30|RO" & n, CStr(PageDriver.Scalar("select string_agg(FinFeeTypeNo||'|'||FeeNote||'|'||FeeAmount::float8||'|'||case when VoucherFeeID=@p1 then VouObjectNo else MakingPersonNo end, ';' order by FinFeeTypeNo) from FinVoucherFee where VoucherID=@p0", v, k)))
        ' The original debit of 10 is replaced by 30, so the voucher totals are debit 30 and
        ' credit 30.
        Assert.Equal("30|30", CStr(PageDriver.Scalar("select VPayMakeAmount::float8||'|'||VPayMakeCreditAmount::float8 from FinVoucher where VoucherID=@p0", v)))
    End Sub

    <Fact>
    Public Sub RoweditingtestNew1SavesAnEditedRowGivenByNames()
        Dim n As String = Uniq()
        Dim strItem As String = "6001" & n
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ValidFlag) values (@p0, @p1, 1)", "RN" & n, "名称客户" & n)
        Dim v As Integer = NewVoucher(strItem, Today, "收入")
        Dim k As Integer = CInt(PageDriver.Scalar("select VoucherFeeID from FinVoucherFee where VoucherID=@p0", v))
        Dim d = PageDriver.Login()
        d.Open("RoweditingtestNew1.aspx?VoucherID=" & v)
        ' This page lists its rows as {"total":1,"rows":[...]}, each under the key id.
        Assert.Contains("{""total"":1,""rows"":[{""id"" :""" & k & """", d.Html)
        ' The rows use these field names instead of the column names RoweditingtestNew posts; 100
        ' in USD at rate 7 gives 700.
        Dim strRows As String = "[{""id"":""" & k & """,""zhaiyao"":""美元收入"",""kemubianhao"":""" & strItem & """,""kemumingcheng"":""主营业务收入"",""bizhong"":""USD""," &
            """jiefangyuanbijine"":"""",""daifangyuanbijine"":""100"",""huilv"":""7"",""credit"":"""",""debit"":""700"",""wanglaifuzhu"":""名称客户" & n & """,""xiangmufuzhu"":""运输项目""}]"
        d.Post("BtnSave", PageDriver.Fields("entities", strRows))
        Assert.Contains("Save Successfully", d.Html)
        ' As stored: FeeAmount 100, VouFeeAmount and VouCreditFee 700 (100 × 7), currency 1, side
        ' 1, the party's name resolved to RN+n, and FinItemProjectType 1.
        Assert.Equal("美元收入|1|1|100|700|700|RN" & n & "|1", CStr(PageDriver.Scalar("select FeeNote||'|'||CurrencyType||'|'||CreditDebitType||'|'||FeeAmount::float8||'|'||VouFeeAmount::float8||'|'||VouCreditFee::float8||'|'||VouObjectNo||'|'||FinItemProjectType from FinVoucherFee where VoucherFeeID=@p0", k)))
        ' Once the voucher is written off (VOverFlag 1), a save must be refused and the note must
        ' stay as it was.
        PageDriver.Scalar("update FinVoucher set VOverFlag=1 where VoucherID=@p0", v)
        d.Open("RoweditingtestNew1.aspx?VoucherID=" & v)
        d.Post("BtnSave", PageDriver.Fields("entities", strRows.Replace("美元收入", "改不了")))
        Assert.Contains("凭证已销账或已确认", d.Html)
        Assert.Equal("美元收入", CStr(PageDriver.Scalar("select FeeNote from FinVoucherFee where VoucherFeeID=@p0", k)))
    End Sub

    ''' <summary>A fee account of party strObj (lSide 1 receivable, 0 payable), made on dMade, on invoice lInvoiceID (-1: none); returns its key.</summary>
    Private Shared Function NewAccount(ByVal strObj As String, ByVal lSide As Integer, ByVal dAmount As Decimal, ByVal dMade As Date, Optional ByVal lInvoiceID As Integer = -1, Optional ByVal lCurr As Integer = 0, Optional ByVal dRate As Decimal = 1D) As Integer
        ' The placeholders follow the argument order: @p3 is lInvoiceID, @p4 dMade, @p5 lCurr and
        ' @p6 dRate. The written-off amount starts at 0, and HBillID is -1.
        Return CInt(PageDriver.Scalar("insert into SvcAccount (FeeObjectNo, CreditDebitType, TotalFeeAmount, OverFeeAmount, CurrencyType, ExchangeRate, InvoID, MakingDate, HBillID) values (@p0, @p1, @p2, 0, @p5, @p6, @p3, @p4, -1) returning AccountID", strObj, lSide, dAmount, lInvoiceID, dMade, lCurr, dRate))
    End Function

    ''' <summary>A statement of party strObj holding accounts aAccounts; returns its key.</summary>
    Private Shared Function NewStatement(ByVal strObj As String, ByVal lFinish As Integer, ParamArray aAccounts() As Integer) As Integer
        ' The statement is on side 1 in currency 0 for the transport side (ISTMSFlag 1), finished
        ' or not by lFinish, with code DZ plus six digits; each account is then linked by a detail
        ' row.
        Dim c As Integer = CInt(PageDriver.Scalar("insert into SvcCheckNote (CheckNoteFlowCode, CheckObjectNo, ChkCdtDbtType, ChkCurrType, FinishFlag, DeleteFlag, ISTMSFlag, MakingDate, MakingPersonNo) values (@p0, @p1, 1, 0, @p2, 0, 1, now(), 'admin') returning CheckNoteID", "DZ" & Uniq(), strObj, lFinish))
        For Each a In aAccounts
            PageDriver.Scalar("insert into SvcCheckNoteDetail (CheckNoteID, AccountID) values (@p0, @p1)", c, a)
        Next
        Return c
    End Function

    <Fact>
    Public Sub BMSChkAccountRecMakesAStatementThatTotalsItsFeesAndIsFinished()
        Dim n As String = Uniq()
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ValidFlag) values (@p0, '对账客户', 1)", "CK" & n)
        Dim d = PageDriver.Login()
        d.Open("BMSChkAccountRec.aspx?MatchIndex=1")
        Assert.Equal("admin", d.Value("mtMakingPersonNo"))
        ' ISTMSFlag is a checkbox, so "on" is what a browser posts for it when ticked.
        d.Post("BtnSave", PageDriver.Fields("mtChkObject", "CK" & n, "ISTMSFlag", "on", "txtCheckNote", "三月运费", "ctChkCurrType", "0"))
        Dim k As Integer = ScriptKey(d)
        ' The page numbers the statement DA plus eight digits and sets InnerType 3, ISTMSFlag 1
        ' and ISFMSFlag 0.
        Assert.Matches("^DA\d{8}\|CK" & n & "\|1\|3\|1\|0\|admin$", CStr(PageDriver.Scalar("select CheckNoteFlowCode||'|'||CheckObjectNo||'|'||ChkCdtDbtType||'|'||InnerType||'|'||ISTMSFlag||'|'||ISFMSFlag||'|'||MakingPersonNo from SvcCheckNote where CheckNoteID=@p0", k)))
        ' the statement takes the fees: its side adds, the other subtracts, another currency counts at its rate
        For Each a In {NewAccount("CK" & n, 1, 100D, Today), NewAccount("CK" & n, 0, 30D, Today), NewAccount("CK" & n, 1, 10D, Today, -1, 1, 7D)}
            PageDriver.Scalar("insert into SvcCheckNoteDetail (CheckNoteID, AccountID) values (@p0, @p1)", k, a)
        Next
        d.Open("BMSChkAccountRec.aspx?MainKey=" & k & "&MatchIndex=1")
        Assert.Equal("三月运费", d.Value("txtCheckNote"))
        Assert.Equal("CK" & n, d.Value("mtChkObject"))
        d.Post("BtnSave", PageDriver.Fields("txtCheckNote", "三月运费(含美元)"))
        Assert.Equal("140|三月运费(含美元)|0", CStr(PageDriver.Scalar("select ChkTotalAmount::float8||'|'||CheckNote||'|'||coalesce(FinishFlag,0) from SvcCheckNote where CheckNoteID=@p0", k)))
        d.Open("BMSChkAccountRec.aspx?MainKey=" & k & "&MatchIndex=1")
        Assert.Equal("140", d.Value("nmChkTotalAmount"))
        ' BtnFishFlag marks the statement finished; reopened afterwards, its fields are read-only.
        d.Post("BtnFishFlag")
        Assert.Contains("更新完成状态成功", d.Html)
        Assert.Equal(1, CInt(PageDriver.Scalar("select FinishFlag from SvcCheckNote where CheckNoteID=@p0", k)))
        d.Open("BMSChkAccountRec.aspx?MainKey=" & k & "&MatchIndex=1")
        Assert.Contains("name=""txtCheckNote"" id=""txtCheckNote"" readonly", d.Html)
    End Sub

    <Fact>
    Public Sub FinAutomaticLessenRecWritesOffTheStatementsInvoicedFeesOldestFirst()
        Dim n As String = Uniq()
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ValidFlag) values (@p0, @p1, 1)", "AL" & n, "销账客户" & n)
        ' The invoice is receivable and has passed its first review (FirstSHFlag 1); the automatic
        ' write-off works through it.
        Dim i As Integer = CInt(PageDriver.Scalar("insert into SvcInvoice (InvoiceCode, ObjectName, CreditDebitType, FirstSHFlag, ISTMSFlag, MakingDate) values (@p0, @p1, 1, 1, 1, now()) returning InvoiceID", "FP" & n, "销账客户" & n))
        Dim a1 As Integer = NewAccount("AL" & n, 1, 100D, Today.AddDays(-2), i)
        Dim a2 As Integer = NewAccount("AL" & n, 1, 80D, Today.AddDays(-1), i)
        Dim a3 As Integer = NewAccount("AL" & n, 1, 500D, Today)
        ' The accounts go onto the statement out of date order (a2, a1, a3), so the write-off
        ' below, a1 first, must follow MakingDate and not the order on the statement.
        Dim c As Integer = NewStatement("AL" & n, 1, a2, a1, a3)
        Dim d = PageDriver.Login()
        d.Open("FinAutomaticLessenRec.aspx?ChecknoteIDs=" & c)
        ' Invoiced: 100 + 80 = 180; unwritten in all, a3 included: 180 + 500 = 680.
        Assert.Equal("180", d.Value("nmkxfeeamout"))
        Assert.Equal("680", d.Value("nmUnOverFeeAmount"))
        ' 200 is below the 680 unwritten but above the 180 invoiced, and it is refused, so the
        ' invoiced fees are what may be written off here.
        d.Post("BtnSave", PageDriver.Fields("nmOverFeeAmount", "200"))
        Assert.Contains("金额不能大于未销金额", d.Html)
        ' 150 is spread oldest first: a1 takes its full 100 and is flagged done, a2 takes the
        ' remaining 50 and stays open, and a3 gets nothing.
        d.Post("BtnSave", PageDriver.Fields("nmOverFeeAmount", "150"))
        Assert.Contains("销账成功", d.Html)
        Dim v As Integer = CInt(PageDriver.Scalar("select VoucherID from FinVoucherFee where AccountID=@p0", a1))
        ' The write-off voucher has type 4, the party as its object, 150 written off and side 1.
        Assert.Equal("4|AL" & n & "|150|1", CStr(PageDriver.Scalar("select VoucherType||'|'||VoucherObjNo||'|'||VOverFeeAmount::float8||'|'||VCdtDbtType from FinVoucher where VoucherID=@p0", v)))
        Assert.Equal(a1 & ":100;" & a2 & ":50", CStr(PageDriver.Scalar("select string_agg(AccountID||':'||FeeAmount::float8, ';' order by AccountID) from FinVoucherFee where VoucherID=@p0", v)))
        Assert.Equal("100|1;50|0;0|0", CStr(PageDriver.Scalar("select string_agg(coalesce(OverFeeAmount,0)::float8||'|'||coalesce(OverFlag,0), ';' order by AccountID) from SvcAccount where AccountID in (@p0, @p1, @p2)", a1, a2, a3)))
        ' what is left on the invoice is written off through it, on the party its title names
        d.Open("FinAutomaticLessenRec.aspx?invoIDs=" & i)
        ' What is left on the invoice is a2's remaining 80 − 50 = 30.
        Assert.Equal("30", d.Value("nmUnOverFeeAmount"))
        d.Post("BtnSave", PageDriver.Fields("nmOverFeeAmount", "30"))
        Assert.Equal("80|1", CStr(PageDriver.Scalar("select OverFeeAmount::float8||'|'||OverFlag from SvcAccount where AccountID=@p0", a2)))
        ' The second write-off makes its own voucher, not v, and its object is the party's number
        ' AL+n.
        Assert.Equal("AL" & n, CStr(PageDriver.Scalar("select v.VoucherObjNo from FinVoucher v join FinVoucherFee f on f.VoucherID=v.VoucherID where f.AccountID=@p0 and v.VoucherID<>@p1", a2, v)))
        ' a statement not yet finished is not written off
        d.Open("FinAutomaticLessenRec.aspx?ChecknoteIDs=" & NewStatement("AL" & n, 0, a3))
        Assert.Contains("有未完成的对账单", d.Html)
    End Sub

    Private Shared Function Insert(ByVal strSQL As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(strSQL, args))
    End Function

    <Fact>
    Public Sub ExlSvcchecknoteExportsTheStatementsOrdersWithTheirFreightAndOtherFees()
        Dim n As String = Uniq()
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ValidFlag) values (@p0, '中泰客户', 1)", "EX" & n)
        PageDriver.Scalar("insert into MTArea (AreaNo, AreaNameC) values (@p0, '上海'), (@p1, '苏州')", "A" & n, "B" & n)
        PageDriver.Scalar("insert into MTMaterial (MaterialNo, MaterialNameC) values (@p0, '钢卷')", "M" & n)
        PageDriver.Scalar("insert into MTFeeType (FeeTypeNo, FeeTypeNameC, OPSubjectCode) values (@p0, '运费', '*运输服务*运费'), (@p1, '代垫费', '*代理服务*代垫')", "YF" & n, "DD" & n)
        Dim s1 As Integer = Insert("insert into TsObjAddress (AddressName) values ('上海仓') returning ObjAddressID")
        Dim s2 As Integer = Insert("insert into TsObjAddress (AddressName) values ('苏州厂') returning ObjAddressID")
        ' The nested Insert calls run first and make the customer, port, quantity and shipper rows
        ' whose keys go in as @p1–@p4; the shipper row holds the two address keys.
        Dim o As Integer = Insert("insert into SvcOrderBill (OrderBillCode, SubOrderBillCode, OrderCustomerID, OrderPortID, OrderQuantityID, OrderShipperID) values (@p0, 'S1', @p1, @p2, @p3, @p4) returning OrderBillID", "OB" & n,
            Insert("insert into SvcOrderCustomer (FixShippingDate) values ('2031-03-05') returning OrderCustomerID"),
            Insert("insert into SvcOrderPort (LoadAreaNo, DestAreaNo) values (@p0, @p1) returning OrderPortID", "A" & n, "B" & n),
            Insert("insert into SvcOrderQuantity (WeightCount) values (12.5) returning OrderQuantityID"),
            Insert("insert into SvcOrderShipper (ShipperNo, ConsigneeNo, Consignee) values (@p0, @p1, '张三') returning OrderShipperID", s1, s2))
        Dim t As Integer = Insert("insert into TrkCarBill (CarCode, CarSealCode, CarActArrDate) values ('沪A1234', 'F001', '2031-03-06') returning TrkCarBillID")
        PageDriver.Scalar("insert into TrkTransBill (OrderBillID, TrkCarBillID) values (@p0, @p1)", o, t)
        PageDriver.Scalar("insert into TrkCargoItem (OrderBillID, TrkCargoNo, CargoItemStyleNo) values (@p0, @p1, '88')", o, "M" & n)
        Dim a1 As Integer = NewAccount("EX" & n, 1, 300D, Today)
        Dim a2 As Integer = NewAccount("EX" & n, 1, 50D, Today)
        ' a1 becomes the 300 freight fee noted 整车, and a2 the 50 fee of the other type noted 过路费,
        ' both on the order.
        PageDriver.Scalar("update SvcAccount set OrderBillID=@p0, FeeTypeNo=case when AccountID=@p1 then @p3 else @p4 end, AccountNote=case when AccountID=@p1 then '整车' else '过路费' end where AccountID in (@p1, @p2)", o, a1, a2, "YF" & n, "DD" & n)
        ' a1 counts 2 units and a2 1, both at unit price 100; the supply statement adds these up.
        PageDriver.Scalar("update SvcAccount set Unit=case when AccountID=@p0 then 2 else 1 end, UnitPrice=100 where AccountID in (@p0, @p1)", a1, a2)
        ' The order-fee rows reuse the account keys as their own and tie both fees to truck bill
        ' t.
        PageDriver.Scalar("insert into SvcOrderFee (OrderFeeID, AccountID, TrkCarBillID) values (@p0, @p0, @p2), (@p1, @p1, @p2)", a1, a2, t)
        Dim c As Integer = NewStatement("EX" & n, 1, a1, a2)
        PageDriver.Scalar("update SvcCheckNote set CheckOverPersonNo='admin', CheckNote='三月' where CheckNoteID=@p0", c)
        Dim d = PageDriver.Login()
        ' Download gives the response bytes, read as an .xls workbook; ltype=0 picks the statement
        ' layout checked first.
        Dim wb = New NPOI.HSSF.UserModel.HSSFWorkbook(New IO.MemoryStream(d.Download("ExlSvcchecknote.aspx?ltype=0&CheckNoteID=" & c)))
        Dim sh = wb.GetSheetAt(0)
        ' Joins cells 0–15 of row r with |, an absent cell giving an empty field; a missing row
        ' throws.
        Dim fRow = Function(r As Integer) String.Join("|", Enumerable.Range(0, 16).Select(Function(i) If(sh.GetRow(r).GetCell(i) Is Nothing, "", sh.GetRow(r).GetCell(i).ToString())))
        Assert.Equal("中泰客户", sh.GetRow(1).GetCell(13).StringCellValue)
        Assert.Equal("三月", sh.GetRow(3).GetCell(13).StringCellValue)
        ' One row for the order: weight 12.50, freight 300.00, other fee 50.00, their sum 350.00,
        ' and the fee notes joined by /.
        Assert.Equal("OB" & n & "|S1|沪A1234|2031-03-05|上海|苏州|上海仓|苏州厂|张三|钢卷|88|12.50|300.00|50.00|350.00|整车/过路费", fRow(5))
        Dim strAdmin As String = CStr(PageDriver.Scalar("select EmployeeNameC from MTEmployee where EmployeeNo='admin'"))
        ' The maker and reviewer are both admin, shown by admin's name; the totals are given per
        ' fee type name.
        Assert.Equal("制单人|" & strAdmin & "||审核人|" & strAdmin & "|||||||运费合计|300.00|代垫费合计|50.00|", fRow(6))
        ' The grand total, 300 + 50, is a number cell.
        Assert.Equal(350, sh.GetRow(7).GetCell(14).NumericCellValue)
        ' the supply statement: a row per truck and unit price, with the units it carried
        wb = New NPOI.HSSF.UserModel.HSSFWorkbook(New IO.MemoryStream(d.Download("ExlSvcchecknote.aspx?ltype=3&CheckNoteID=" & c)))
        sh = wb.GetSheetAt(0)
        ' Units 3.00 = 2 + 1, unit price 100.0000; the seal code shows, and the arrival date may
        ' be in any format that contains 2031.
        Assert.Matches("^OB" & n & "\|\|沪A1234\|F001\|[^|]*2031[^|]*\|上海\|苏州\|上海仓\|苏州厂\|张三\|钢卷\|88\|3.00\|300.00\|50.00\|100.0000$", fRow(5))
        Assert.Equal("制单人", sh.GetRow(6).GetCell(0).StringCellValue)
    End Sub

    <Fact>
    Public Sub FinProfitassetsliabilitiesExportsTheMonthsBalanceSheetAndProfitFromTheVouchers()
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, FatherNo, ValidFlag) values ('6001', '主营业务收入', '', 1), ('6602', '管理费用', '', 1) on conflict do nothing")
        ' March of a year of its own: a sale of 1000 paid into the bank, 300 of office costs paid from it; February: 200 more sales
        Dim y As Integer = Rnd.Next(2100, 2900)
        Dim v1 As Integer = NewVoucher("1002", New Date(y, 3, 10))
        Dim v2 As Integer = NewVoucher("1002", New Date(y, 2, 10))
        ' Each array is (voucher, subject, debit, credit) and goes to Scalar as its parameter
        ' list. March: bank +1000, income 1000, office costs 300, bank −300. February: receivable
        ' 200, income 200.
        For Each a In {New Object() {v1, "1002", 1000D, 0D}, New Object() {v1, "6001", 0D, 1000D}, New Object() {v1, "6602", 300D, 0D}, New Object() {v1, "1002", 0D, 300D},
                       New Object() {v2, "1122", 200D, 0D}, New Object() {v2, "6001", 0D, 200D}}
            PageDriver.Scalar("insert into FinVoucherFee (VoucherID, FinFeeTypeNo, VouDebitFee, VouCreditFee) values (@p0, @p1, @p2, @p3)", a)
        Next
        Dim d = PageDriver.Login()
        ' MatchSQL is year and month, e.g. "210503" for y = 2105.
        Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook(New IO.MemoryStream(d.Download("FinProfitassetsliabilities.aspx?MatchSQL=" & y & "03")))
        ' The sheets hold formulas, so values are read through the evaluator and not from the
        ' cells as stored.
        Dim ev As New NPOI.HSSF.UserModel.HSSFFormulaEvaluator(wb)
        Dim fLine = Function(lSheet As Integer, strCaption As String)
                        ' Finds, among rows 2–31 of the sheet, the first whose first cell equals
                        ' the caption and returns its columns 1 and 2; no such row throws.
                        Dim r = Enumerable.Range(2, 30).Select(Function(i) wb.GetSheetAt(lSheet).GetRow(i)).First(Function(x) x.GetCell(0).StringCellValue = strCaption)
                        Return {ev.Evaluate(r.GetCell(1)).NumberValue, ev.Evaluate(r.GetCell(2)).NumberValue}
                    End Function
        ' Profit sheet, columns month and year to date: revenue 1000 in March, 1000 + 200 = 1200
        ' for the year.
        Assert.Equal({1000.0, 1200.0}, fLine(1, "营业收入"))
        Assert.Equal({300.0, 300.0}, fLine(1, "管理费用"))
        ' 1000 − 300 = 700 for the month, 1200 − 300 = 900 for the year.
        Assert.Equal({700.0, 900.0}, fLine(1, "净利润"))
        ' the balance sheet: what the year brought in on top of what stood at its start
        Dim fYear = Function(strCaption As String) fLine(0, strCaption)(1) - fLine(0, strCaption)(0)
        ' Cash 1000 − 300 = 700 and receivables 200 make assets of 900, balanced by 900 of
        ' undistributed profit, the year's net profit.
        Assert.Equal(700.0, fYear("货币资金"))
        Assert.Equal(200.0, fYear("应收账款"))
        Assert.Equal(900.0, fYear("资产合计"))
        Assert.Equal(900.0, fYear("未分配利润"))
        Assert.Equal(900.0, fYear("负债和所有者权益总计"))
    End Sub

    <Fact>
    Public Sub BMSInvoiceReclMakesAnInvoiceThatTakesTheTestsFeesAndPassesItsFirstReview()
        Dim n As String = Uniq()
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ValidFlag, TaxCode, EMail3, RMBBankName, RMBBankCode) values (@p0, @p1, 1, @p2, '上海路1号', '工商银行', '6222')", "IV" & n, "开票客户" & n, "TAX" & n)
        Dim d = PageDriver.Login()
        d.Open("BMSInvoiceRecl.aspx?MatchIndex=1")
        ' MatchIndex=1 makes the new invoice open on the receivable side.
        Assert.Contains("<option value=""1"" selected=""selected"">应收</option>", d.Html)
        d.Post("BtnSave", PageDriver.Fields("txtObjectName", "开票客户" & n, "ctTaxRate", "1060", "ctInvoiceType", "0", "ctCurrencyType", "0", "ISTMSFlag", "on", "txtInvoiceNote", "三月运费"))
        Dim k As Integer = ScriptKey(d)
        d.Open("BMSInvoiceRecl.aspx?MainKey=" & k & "&MatchIndex=1")
        d.Post("BtnSave", PageDriver.Fields("mtAccountObjectNo", "IV" & n))
        ' The page numbers the invoice FP plus eight digits, sets InnerType 3 and keeps the posted
        ' tax rate, the party, the flag, the maker and the note.
        Assert.Matches("^FP\d{8}\|3\|1060\|IV" & n & "\|1\|admin\|三月运费$", CStr(PageDriver.Scalar("select InvoiceCode||'|'||InnerType||'|'||TaxRate||'|'||AccountObjectNo||'|'||ISTMSFlag||'|'||MakingPersonNo||'|'||InvoiceNote from SvcInvoice where InvoiceID=@p0", k)))
        ' with the test's fee on it the party is fixed; the party's tax number shows until the invoice keeps its own
        NewAccount("IV" & n, 1, 100D, Today, k)
        d.Open("BMSInvoiceRecl.aspx?MainKey=" & k & "&MatchIndex=1")
        ' Once a fee is on the invoice, the party's own tax number shows and the party field turns
        ' read-only.
        Assert.Equal("TAX" & n, d.Value("txtTaxCode"))
        Assert.Contains("name=""mtAccountObjectNo"" id=""mtAccountObjectNo"" readonly", d.Html)
        d.Post("BtnSave", PageDriver.Fields("txtInvoiceNote", "三月运费及杂费"))
        ' The save stores the party's tax number and bank into the invoice itself, while the first
        ' review flag is still 0.
        Assert.Equal("TAX" & n & "|工商银行|三月运费及杂费|0", CStr(PageDriver.Scalar("select TaxCode||'|'||RMBBankName||'|'||InvoiceNote||'|'||coalesce(FirstSHFlag,0) from SvcInvoice where InvoiceID=@p0", k)))
        d.Open("BMSInvoiceRecl.aspx?MainKey=" & k & "&MatchIndex=1")
        ' Btnfrish passes the first review; reopened afterwards, the fields are read-only.
        d.Post("Btnfrish")
        Assert.Contains("更新审核状态成功", d.Html)
        Assert.Equal(1, CInt(PageDriver.Scalar("select FirstSHFlag from SvcInvoice where InvoiceID=@p0", k)))
        d.Open("BMSInvoiceRecl.aspx?MainKey=" & k & "&MatchIndex=1")
        Assert.Contains("name=""txtInvoiceNote"" id=""txtInvoiceNote"" readonly", d.Html)
    End Sub

    <Fact>
    Public Sub BMSInvoiceReclGivesANewInvoiceTheSideItWasMadeFor()
        Dim n As String = Uniq()
        Dim d = PageDriver.Login()
        d.Open("BMSInvoiceRecl.aspx?MatchIndex=1")
        d.Post("BtnSave", PageDriver.Fields("txtObjectName", "应收客户" & n, "ctTaxRate", "1060", "ctInvoiceType", "0", "ctCurrencyType", "0"))
        ' No party or flag is posted; only MatchIndex=1 gives the invoice side 1.
        Assert.Equal(1, CInt(PageDriver.Scalar("select CreditDebitType from SvcInvoice where InvoiceID=@p0", ScriptKey(d))))
    End Sub

    <Fact>
    Public Sub BMSBillVoucherRecBooksAnInvoicesFeesAsThreeLinesEachAndSavesTheEditedVoucher()
        Dim n As String = Uniq()
        PageDriver.Scalar("insert into CRMBase (CRMBaseNo, CRMBaseNameC, StandarCode) values (@p0, @p1, '1234/X')", "CB" & n, "凭证客户" & n)
        PageDriver.Scalar("insert into MTFeeType (FeeTypeNo, FeeTypeNameC, OPSubjectCode, TaxAmount, ValidFlag, saleCode, saleProduct) values (@p0, '运费', @p1, 1060, 1, @p2, @p3)", "FT" & n, "*运输服务*运费" & n, "SC" & n, "SP" & n)
        ' The account code has 20 characters; its last 18 show up as Assignment on the voucher
        ' lines.
        Dim i As Integer = Insert("insert into SvcInvoice (InvoiceCode, ObjectName, InvoiceDate, CurrencyType, AccountCode, AnnexNum) values (@p0, @p1, '2031-05-20', 0, '99123456789012345678', @p2) returning InvoiceID", "FP" & n, "凭证客户" & n, "FJ" & n)
        PageDriver.Scalar("insert into SvcInvoiceFee (InvoiceID, PrintFeeName, FeeAmount, TaxAmount, Unit, MakingPersonNo) values (@p0, @p1, 106, 1060, 2, 'admin')", i, "*运输服务*运费" & n)
        Dim d = PageDriver.Login()
        d.Open("BMSBillVoucherRec.aspx?MainKey=" & i)
        Dim strCode As String = d.Value("txtVoucherCode")
        ' Opening the page already books the voucher: code FIV plus nine digits, dated from the
        ' invoice date.
        Assert.Matches("^FIV\d{9}$", strCode)
        Assert.Equal("20310520", d.Value("dtVoucherDate"))
        Dim strName As String = CStr(PageDriver.Scalar("select EmployeeNameC from MTEmployee where EmployeeNo='admin'")) & "销售运费" & n & "给凭证客户" & n
        Assert.Equal("1|01|106|1234|D|123456789012345678|" & strName & ";2|50|-6|SC" & n & "||123456789012345678|" & strName & ";3|50|-100|6001010000||运费" & n & "|" & strName,
                     CStr(PageDriver.Scalar("select string_agg(VoucherDetailID||'|'||SAPCode||'|'||VoucherAmount::float8||'|'||SAPNumber||'|'||Identification||'|'||Assignment||'|'||VoucherName, ';' order by VoucherDetailID) from FinInvoiceVoucherTB where InvoiceID=@p0 and VoucherCode=@p1 and DeleteFlag=0", i, strCode)))
        Assert.Equal("2|TO|SP" & n & "|RMB|FJ" & n & "|1234", CStr(PageDriver.Scalar("select Quantity::float8||'|'||QuantityUnit||'|'||Product||'|'||Currency||'|'||Reference||'|'||CustomerCode from FinInvoiceVoucherTB where InvoiceID=@p0 and VoucherDetailID=3", i)))
        Assert.Equal(1, CInt(PageDriver.Scalar("select VoucherFlag from SvcInvoice where InvoiceID=@p0", i)))
        d.Post("BtnSave", PageDriver.Fields("txtReference", "REF" & n, "txtCostCenter", "CC8"))
        Assert.Contains("保存成功", d.Html)
        ' The save writes the posted reference and cost centre to all the invoice's lines, and
        ' status 1; distinct leaves a single value.
        Assert.Equal("REF" & n & "|CC8|1", CStr(PageDriver.Scalar("select string_agg(distinct Reference||'|'||CostCenter||'|'||status, ',') from FinInvoiceVoucherTB where InvoiceID=@p0", i)))
        ' opened again, the voucher is made afresh under a new code and the old lines are taken back
        d.Open("BMSBillVoucherRec.aspx?MainKey=" & i)
        ' The three first lines are now deleted, and three new ones live under a later code.
        Assert.Equal("3|3", CStr(PageDriver.Scalar("select count(*) filter (where DeleteFlag=1 and VoucherCode=@p1)||'|'||count(*) filter (where DeleteFlag=0 and VoucherCode>@p1) from FinInvoiceVoucherTB where InvoiceID=@p0", i, strCode)))
    End Sub

    <Fact>
    Public Sub BMSBillVoucherRecOpenedAgainShowsAndSavesOnlyTheNewVoucher()
        Dim n As String = Uniq()
        Dim i As Integer = Insert("insert into SvcInvoice (InvoiceCode, ObjectName, InvoiceDate, CurrencyType) values (@p0, @p1, '2031-05-20', 0) returning InvoiceID", "FP" & n, "凭证客户" & n)
        PageDriver.Scalar("insert into SvcInvoiceFee (InvoiceID, PrintFeeName, FeeAmount, TaxAmount, Unit, MakingPersonNo) values (@p0, '运费', 106, 1060, 2, 'admin')", i)
        Dim d = PageDriver.Login()
        d.Open("BMSBillVoucherRec.aspx?MainKey=" & i)
        Dim strOld As String = d.Value("txtVoucherCode")
        d.Open("BMSBillVoucherRec.aspx?MainKey=" & i)
        Dim strNew As String = CStr(PageDriver.Scalar("select max(VoucherCode) from FinInvoiceVoucherTB where InvoiceID=@p0 and DeleteFlag=0", i))
        Assert.NotEqual(strOld, strNew)
        Assert.Equal(strNew, d.Value("txtVoucherCode"))
        d.Post("BtnSave", PageDriver.Fields("txtReference", "REF" & n))
        ' Saving the new voucher must leave deleted only the lines under the old code, so the new
        ' lines stay live.
        Assert.Equal(strOld, CStr(PageDriver.Scalar("select string_agg(distinct VoucherCode, ',') from FinInvoiceVoucherTB where InvoiceID=@p0 and DeleteFlag=1", i)))
    End Sub

    <Fact>
    Public Sub BMSBWInvoicePrintIssuesAReviewedFullyDigitalInvoiceOnlyFromAnInvoicingAccount()
        ' An employee with the login HQ-ZT, made once (on conflict do nothing); the invoice is
        ' issued from this account.
        PageDriver.Scalar("insert into MTEmployee (EmployeeNo, EmployeeNameC, Password, PreviligeID, ValidFlag) values ('HQ-ZT', '开票员', 'hqzt', 1, 1) on conflict do nothing")
        Dim strCode As String = "FP" & Uniq()
        Dim i As Integer = Insert("insert into SvcInvoice (InvoiceCode, BusinessSHFlag, FirstSHFlag, InvoiceSpecies, InvoiceServiceType) values (@p0, 0, 1, 2, 0) returning InvoiceID", strCode)
        PageDriver.Scalar("insert into SvcInvoiceFee (InvoiceID, PrintFeeName, FeeAmount) values (@p0, '*运输服务*运费', 100)", i)
        Dim d = PageDriver.Login("HQ-ZT", "hqzt")
        d.Open("BMSBWInvoicePrint.aspx?MainKey=" & i)
        ' The business review flag is 0, so the page refuses first on that; once it is set, it
        ' refuses for lack of a transport detail row.
        Assert.Contains("发票数据业务未审核", d.Html)
        PageDriver.Scalar("update SvcInvoice set BusinessSHFlag=1 where InvoiceID=@p0", i)
        d.Open("BMSBWInvoicePrint.aspx?MainKey=" & i)
        Assert.Contains("请新增运输明细", d.Html)
        PageDriver.Scalar("insert into SvcInvoiceServiceDetail (InvoiceID) values (@p0)", i)
        ' With the detail row present, an admin login is refused as not an invoicing account, and
        ' no issuer name is written.
        Assert.Contains("该账户不是开票账户", PageDriver.Login().Open("BMSBWInvoicePrint.aspx?MainKey=" & i))
        Assert.Null(PageDriver.Scalar("select InvoiceIssuedPsnName from SvcInvoice where InvoiceID=@p0", i))
        ' the platform (stubs/EDIPartner) gets the invoice with its lines and buyer: one with no buyer it refuses, the issuer names stay
        Assert.Contains("开票失败，发票没有购方", d.Open("BMSBWInvoicePrint.aspx?MainKey=" & i))
        ' Even though the platform refuses, the issuer, checker and cashier names are already
        ' stored on the invoice.
        Assert.Equal("张敏|张敏|刘建国", CStr(PageDriver.Scalar("select InvoiceIssuedPsnName||'|'||InvoiceCheckedPsnName||'|'||InvoiceCashPsnName from SvcInvoice where InvoiceID=@p0", i)))
        Dim strBuyer As String = "BW" & Uniq()
        ' A buyer whose FinCode equals its number is set as the invoice's party; with it the issue
        ' succeeds.
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, FinCode) values (@p0, '开票客户', @p0); update SvcInvoice set AccountObjectNo=@p0 where InvoiceID=@p1", strBuyer, i)
        Assert.Contains("开票成功", d.Open("BMSBWInvoicePrint.aspx?MainKey=" & i))
        Dim oSent = Text.Json.Nodes.JsonNode.Parse(PageDriver.Received("EDIPartner").Last(Function(s) s.Contains(strCode)))
        Assert.Equal("*运输服务*运费|" & strBuyer, oSent("SvcInvoiceFee")(0)("printfeename").ToString() & "|" & oSent("MTObject")(0)("objectno").ToString())
        ' the platform now holds the invoice it issued, under its next number and the total of the lines, for the buyer's MDM code
        Dim lInvo As Integer = Insert("insert into SvcInvoice (AccountObjectNo) values (@p0) returning InvoiceID", strBuyer)
        Dim d2 = PageDriver.Login()
        d2.Open("SVCAddinvoiceChoice.aspx?InvoiceID=" & lInvo)
        ' Posts the query button as a field with no named button, which runs the choice page's
        ' query.
        d2.Post("", PageDriver.Fields("CtlQuery1$go", "查询"))
        ' The row lists the issued invoice: its code, an eight-digit number, today's date, and
        ' 100, 0 and 100 from the single fee line.
        Assert.Matches("<td>" & strCode & "</td><td>\d{8}</td><td>" & Date.Today.ToString("yyyy-MM-dd") & "</td><td>100</td><td>0</td><td>100</td>", d2.Html)
    End Sub
End Class
