' CRM, part A: agreements (with supplements, clauses, renewals), contacts, customer credit and the
' aging reports, driven through the running site.
Public Class CRMATests
    ''' <summary>
    ''' Shared random source for customer, agreement and section keys, names and mobiles, so each
    ''' test finds its own rows by key or name; uniqueness is likely but not guaranteed.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>A new valid customer with that name; its number.</summary>
    Private Shared Function Customer(ByVal strName As String) As String
        ' Keys are "TC" plus six digits, from 100000 to 999999.
        Dim k As String = "TC" & Rnd.Next(100000, 999999).ToString()
        ' The row is valid with a 30-day credit period, which the aging test counts on for the due
        ' date; its social code is "USC" plus the key, which the agreement page is expected to
        ' show.
        PageDriver.Scalar("insert into CRMBase (CRMBaseNo, CRMBaseNameC, UnifiedsocialCode, ValidFlag, PaymentType, CreditPeriod) values (@p0, @p1, @p2, 1, 2, 30)", k, strName, "USC" & k)
        Return k
    End Function

    <Fact>
    Public Sub CRMContactRecNumbersANewContactByFlow1402AndRefusesATakenMobile()
        ' The mobile is "139" plus eight random digits, giving eleven digits.
        Dim d = PageDriver.Login(), c = Customer("联系客户" & Rnd.Next()), m = "139" & Rnd.Next(10000000, 99999999).ToString()
        d.Open("CRMContactRec.aspx?CRMBaseNo=" & c)
        ' Saves a new contact under the customer named in the query string, with an empty postal
        ' code.
        d.Post("BtnSave", PageDriver.Fields("txtContactsNameC", "张三", "txtMobile", m, "txtPostalCode", ""))
        Dim k As String = CStr(PageDriver.Scalar("select CRMContactNo from CRMContact where CRMBaseNo=@p0", c))
        ' A generated number is "LXR", the current two-digit year and month, then four digits.
        Assert.Matches("^LXR" & Date.Now.ToString("yyMM") & "\d{4}$", k)
        d.Open("CRMContactRec.aspx?MainKey=" & k)
        Assert.Equal("张三", d.Value("txtContactsNameC"))
        ' A second new contact with the same mobile for the same customer must be refused, leaving
        ' the count at one.
        d.Open("CRMContactRec.aspx?CRMBaseNo=" & c)
        d.Post("BtnSave", PageDriver.Fields("txtContactsNameC", "李四", "txtMobile", m))
        Assert.Contains("该手机用户已存在!", d.Html)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from CRMContact where CRMBaseNo=@p0", c)))
    End Sub

    <Fact>
    Public Sub CRMContactRecRefusesAnEditedMobileTheCustomerHasAlready()
        ' p serves as the project key and as the stem of both contact keys, which end in "A" and
        ' "B".
        Dim d = PageDriver.Login(), c = Customer("联系客户" & Rnd.Next()), p = "XM" & Rnd.Next(100000, 999999).ToString()
        Dim m1 = "138" & Rnd.Next(10000000, 99999999).ToString(), m2 = "137" & Rnd.Next(10000000, 99999999).ToString()
        PageDriver.Scalar("insert into CRMProObject (CRMProObjectNo, CRMBaseNo) values (@p0, @p1)", p, c)
        ' Contact A belongs to the customer alone, with no project, and holds m1.
        PageDriver.Scalar("insert into CRMContact (CRMContactNo, CRMBaseNo, Mobile, ContactsNameC, ValidFlag) values (@p0 || 'A', @p1, @p2, '甲', 1)", p, c, m1)
        PageDriver.Scalar("insert into CRMContact (CRMContactNo, CRMBaseNo, CRMProObjectNo, Mobile, ContactsNameC, ValidFlag) values (@p0 || 'B', @p1, @p0, @p2, '乙', 1)", p, c, m2)
        ' Editing contact B within project p.
        d.Open("CRMContactRec.aspx?MainKey=" & p & "B&CRMProObjectNo=" & p)
        ' Changing B's mobile to m1, which A already holds, is refused even though A has no
        ' project; B keeps m2.
        d.Post("BtnSave", PageDriver.Fields("txtMobile", m1))
        Assert.Contains("该手机用户已存在!", d.Html)
        Assert.Equal(m2, CStr(PageDriver.Scalar("select Mobile from CRMContact where CRMContactNo=@p0 || 'B'", p)))
    End Sub

    <Fact>
    Public Sub CRMAgreementRecNumbersANewAgreementKeepsItsContactAndChecksTheDates()
        Dim d = PageDriver.Login(), c = Customer("协议客户" & Rnd.Next())
        d.Open("CRMAgreementRec.aspx?CRMBaseNo=" & c)
        Assert.Equal("USC" & c, d.Value("txtUnifiedsocialCode"))
        ' The end date is nine days before the start date, so the first save must be rejected.
        Dim f = PageDriver.Fields("txtCRMAgreementName", "运输协议", "ctAgreementNameType", "1", "ctCRMAgreementType", "2",
                                  "dtDeadlineDate", "2026-03-10", "dtDeadlineEndDate", "2026-03-01", "txtContactor", "王五", "txtTel", "13900000009")
        d.Post("BtnSave", f)
        Assert.Contains("协议截至日期不能小于协议开始日期", d.Html)
        f("dtDeadlineEndDate") = "2026-12-31"
        d.Post("BtnSave", f)
        ' Posts only a new name; the agreement found under that name must still hold the corrected
        ' end date when reopened below.
        d.Post("BtnSave", PageDriver.Fields("txtCRMAgreementName", "运输协议二"))
        Dim k As String = CStr(PageDriver.Scalar("select CRMAgreementNo from CRMAgreement where CRMBaseNo=@p0 and CRMAgreementName='运输协议二'", c))
        ' Agreement numbers are "HT12", the two-digit year and month, then four digits.
        Assert.Matches("^HT12" & Date.Now.ToString("yyMM") & "\d{4}$", k)
        ' Saving with a contact person and phone records them as a contact of the customer, keyed
        ' by the phone as mobile.
        Assert.Equal("王五", CStr(PageDriver.Scalar("select ContactsNameC from CRMContact where CRMBaseNo=@p0 and Mobile='13900000009'", c)))
        ' A contact with an empty mobile; saving with an empty phone must not rename it to the new
        ' contact person.
        PageDriver.Scalar("insert into CRMContact (CRMContactNo, CRMBaseNo, Mobile, ContactsNameC, ValidFlag) values (@p0 || 'N', @p0, '', '前台', 1)", c)
        d.Post("BtnSave", PageDriver.Fields("txtContactor", "赵六", "txtTel", ""))
        Assert.Equal("前台", CStr(PageDriver.Scalar("select ContactsNameC from CRMContact where CRMContactNo=@p0 || 'N'", c)))
        d.Open("CRMAgreementRec.aspx?MainKey=" & k)
        Assert.Equal("2026-12-31", d.Value("dtDeadlineEndDate"))
    End Sub

    <Fact>
    Public Sub CRMAgreementRecKeepsTheDelayDateTypedAndTakesTheSectionsAffiliation()
        Dim d = PageDriver.Login(), k = "HT" & Rnd.Next(100000, 999999).ToString()
        ' The section's ClassNo "101" is the value later expected in SalesAffiliatedNo.
        PageDriver.Scalar("insert into MTSection (SectionNo, SectionNameC, ClassNo) values (@p0, @p0, '101')", "S" & k)
        ' SessionNo is built in SQL as 'S' plus the key, matching the section key inserted above.
        PageDriver.Scalar("insert into CRMAgreement (CRMAgreementNo, CRMAgreementName, DeadlineDate, DeadlineEndDate, SessionNo) values (@p0, '延期协议', '2026-01-01', '2026-12-31', 'S' || @p0)", k)
        d.Open("CRMAgreementRec.aspx?MainKey=" & k)
        ' Only the delay date is posted; it must be stored as typed, and the save also fills the
        ' sales affiliation from the linked section.
        d.Post("BtnSave", PageDriver.Fields("dtDelayDate", "2027-03-31"))
        Assert.Equal(#2027-03-31#, CDate(PageDriver.Scalar("select DelayDate from CRMAgreement where CRMAgreementNo=@p0", k)))
        Assert.Equal("101", CStr(PageDriver.Scalar("select SalesAffiliatedNo from CRMAgreement where CRMAgreementNo=@p0", k)))
    End Sub

    <Fact>
    Public Sub AgreementPagesOpenForACustomerWithoutASocialCode()
        Dim d = PageDriver.Login(), c = "TC" & Rnd.Next(100000, 999999).ToString()
        ' No UnifiedsocialCode is set, so both agreement pages must open and show an empty social
        ' code.
        PageDriver.Scalar("insert into CRMBase (CRMBaseNo, CRMBaseNameC, ValidFlag) values (@p0, @p0, 1)", c)
        d.Open("CRMAgreementRec.aspx?CRMBaseNo=" & c)
        Assert.Equal("", d.Value("txtUnifiedsocialCode"))
        d.Open("CRMAgreementRecBC.aspx?CRMBaseNo=" & c)
        Assert.Equal("", d.Value("txtUnifiedsocialCode"))
    End Sub

    <Fact>
    Public Sub SupplementsClausesAndRenewalsOfAnAgreement()
        Dim d = PageDriver.Login(), k = "HT" & Rnd.Next(100000, 999999).ToString()
        PageDriver.Scalar("insert into MTSection (SectionNo, SectionNameC, ClassNo) values (@p0, @p0, '101')", "S" & k)
        PageDriver.Scalar("insert into CRMAgreement (CRMAgreementNo, CRMAgreementName, DeadlineDate, DeadlineEndDate, SessionNo) values (@p0, '原协议', '2026-01-01', '2026-12-31', 'S' || @p0)", k)
        d.Open("CRMAgreementRecBC.aspx?CRMAgreementNo=" & k)
        ' Opening the supplement page from an agreement proposes the agreement number with "-01"
        ' as the supplement number.
        Assert.Equal(k & "-01", d.Value("txtCRMAgreementNo"))
        d.Post("BtnSave", PageDriver.Fields("txtCRMAgreementName", "补充一"))
        ' The saved supplement points back to the original through CRMOriginalAgreementNo.
        Assert.Equal(k, CStr(PageDriver.Scalar("select CRMOriginalAgreementNo from CRMAgreement where CRMAgreementNo=@p0", k & "-01")))
        d.Open("CRMAgreementRecBC.aspx?MainKey=" & k)
        ' Saving the original through the supplement page leaves both the original and its
        ' supplement with the section's ClassNo as affiliation.
        d.Post("BtnSave")
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from CRMAgreement where CRMAgreementNo in (@p0, @p0 || '-01') and SalesAffiliatedNo='101'", k)))
        Dim c = Customer("补充客户" & Rnd.Next())
        PageDriver.Scalar("insert into CRMContact (CRMContactNo, CRMBaseNo, Mobile, ContactsNameC, ValidFlag) values (@p0 || 'N', @p0, '', '前台', 1)", c)
        ' Same rule as for agreements: an empty phone leaves the customer's empty-mobile contact
        ' named as it was.
        d.Post("BtnSave", PageDriver.Fields("mtCRMBaseNo", c, "txtContactor", "赵六", "txtTel", ""))
        Assert.Equal("前台", CStr(PageDriver.Scalar("select ContactsNameC from CRMContact where CRMContactNo=@p0 || 'N'", c)))
        d.Open("CRMAgreementSupRec.aspx?CRMAgreementNo=" & k)
        d.Post("BtnSave", PageDriver.Fields("txtCRMAgreementContent", "运费按月结算"))
        ' The first clause of the agreement gets the code of the agreement number plus "-01".
        Assert.Equal(k & "-01", CStr(PageDriver.Scalar("select CRMAgreementSupCode from CRMAgreementSup where CRMAgreementNo=@p0", k)))
        d.Open("CRMToRenewRec.aspx?MainKey=" & k)
        ' A renewal starting 2026-12-01 falls before the original end of 2026-12-31 and is
        ' refused.
        d.Post("BtnSave", PageDriver.Fields("dtDeadlineDate", "2026-12-01", "dtDeadlineEndDate", "2027-11-30"))
        Assert.Contains("续签合同的开始日期不得早于原合同的截止日期", d.Html)
        d.Post("BtnSave", PageDriver.Fields("dtDeadlineDate", "2027-01-01", "dtDeadlineEndDate", "2027-12-31"))
        ' An accepted renewal moves the end date of the same agreement row rather than adding a
        ' new one.
        Assert.Equal(#2027-12-31#, CDate(PageDriver.Scalar("select DeadlineEndDate from CRMAgreement where CRMAgreementNo=@p0", k)))
        ' After these steps the agreement has exactly two log rows.
        Assert.Equal(2L, CLng(PageDriver.Scalar("select count(*) from SysAccLog where CRMAgreementNo=@p0", k)))
    End Sub

    <Fact>
    Public Sub CRMCreditRecGivesOneCreditACustomerAndLogsAChangedLimitOfAnAssociatedOne()
        Dim d = PageDriver.Login(), c = Customer("授信客户" & Rnd.Next()), c2 = Customer("关联客户" & Rnd.Next())
        d.Open("CRMCreditRec.aspx")
        ' Credit of 10000 for the customer, valid until 2027-06-30.
        d.Post("BtnSave", PageDriver.Fields("mtCRMBaseNo", c, "nmCreditLimit", "10000", "dtCreditDeadline", "2027-06-30", "ctValidFlag", "1"))
        Dim id = PageDriver.Scalar("select TaskID from CRMCreditTB where CRMBaseNo=@p0", c)
        ' Credit numbers are "SX", the two-digit year and month, then four digits.
        Assert.Matches("^SX" & Date.Now.ToString("yyMM") & "\d{4}$", d.Value("txtCRMCreditNo"))
        Assert.Matches("name=""nmCreditLimit""[^>]*readonly", d.Html)   ' a saved credit is locked
        d.Open("CRMCreditRec.aspx")
        ' A second credit for the same customer is refused, whatever its limit.
        d.Post("BtnSave", PageDriver.Fields("mtCRMBaseNo", c, "nmCreditLimit", "5"))
        Assert.Contains("该客户授信已存在", d.Html)
        d.Open("CRMCreditRelateRec.aspx?CRMCreditID=" & id.ToString())
        ' Associating c2 with the first credit creates a credit row for c2 that copies the 10000
        ' limit and points back through AssociateID.
        d.Post("BtnSave", PageDriver.Fields("mtCRMBaseNo", c2))
        Dim id2 = PageDriver.Scalar("select TaskID from CRMCreditTB where CRMBaseNo=@p0 and AssociateFlag=1 and AssociateID=@p1 and CreditLimit=10000", c2, id)
        d.Open("CRMCreditRec.aspx?MainKey=" & id2.ToString())
        d.Post("BtnSave", PageDriver.Fields("nmCreditLimit", "12000"))
        ' Changing the associated credit's limit writes a log row of object type 4 whose
        ' OverFeeAmount holds the new limit.
        Assert.Equal(12000D, CDec(PageDriver.Scalar("select OverFeeAmount from SysAccLog where ObjectType=4 and ObjectNo=@p0", id2.ToString())))
        ' After the change the row holds 12000, is no longer associated and is locked.
        Assert.Equal("12000|0|1", CStr(PageDriver.Scalar("select round(CreditLimit)::text || '|' || AssociateFlag || '|' || LockFlag from CRMCreditTB where TaskID=@p0", id2)))
    End Sub

    <Fact>
    Public Sub AgingReportsPutAnOpenInvoiceInItsAgeBandAndAgainstTheCredit()
        Dim d = PageDriver.Login(), n = "账龄客户" & Rnd.Next(), c = Customer(n)
        ' The invoice is matched to the customer by name and dated 75 days ago.
        Dim inv = PageDriver.Scalar("insert into SvcInvoice (ObjectName, InvoiceDate, FirstSHFlag) values (@p0, now() - interval '75 days', 1) returning InvoiceID", n)
        ' A receivable of 1000 with 200 settled leaves 800 open.
        PageDriver.Scalar("insert into SvcAccount (InvoID, CreditDebitType, TotalFeeAmount, OverFeeAmount, OverFlag) values (@p0, 1, 1000, 200, 0)", inv)
        PageDriver.Scalar("insert into CRMCreditTB (CRMCreditNo, CRMBaseNo, CreditLimit, ValidFlag, DeleteFlag) values (@p0, @p0, 5000, 1, 0)", c)
        d.Open("CRMCustomerAging.aspx")
        ' A post with no fields runs the report with its default filters.
        d.Post()
        ' due 30 days after the invoice, so 45 days late: all 800 in the 30-60 band
        Assert.Matches(n & "</td><td>应收</td><td>800\.00</td><td>800\.00</td>(<td>[^<]*</td>){7}<td>800\.00</td>", d.Html)
        d.Open("CRMCustomerCreditAging.aspx")
        d.Post()
        ' The credit columns show the 5000 limit, an empty cell and 4200 left, which is 5000 less
        ' the 800 open.
        Assert.Matches(c & "</td><td>5000</td><td></td><td>4200</td><td>" & n & "</td><td>应收</td>", d.Html)
    End Sub

    <Fact>
    Public Sub CRMCustomerCreditAgingSetsTheBankCashOfACustomerWithNoInvoiceAgainstItsPayAmount()
        Dim d = PageDriver.Login(), n = "无票客户" & Rnd.Next(), c = Customer(n)
        ' Bank cash is keyed by CdtDbtObjectNo, so the customer's ObjectNo is set to its own
        ' number for the cash row to match it.
        PageDriver.Scalar("update CRMBase set ObjectNo=@p0 where CRMBaseNo=@p0", c)
        ' 300 of bank cash, none of it settled.
        PageDriver.Scalar("insert into FinBankCash (CdtDbtObjectNo, BankAmount, OverFeeAmount) values (@p0, 300, 0)", c)
        PageDriver.Scalar("insert into CRMCreditTB (CRMCreditNo, CRMBaseNo, CreditLimit, ValidFlag, DeleteFlag) values (@p0, @p0, 5000, 1, 0)", c)
        d.Open("CRMCustomerCreditAging.aspx")
        ' The customer has no invoice, so its row comes from the bank cash alone: 4700 left,
        ' balance -300 under 应付, 0 and 300.
        d.Post()
        ' no invoice: nothing due less the 300 of bank cash
        Assert.Matches(c & "</td><td>5000</td><td></td><td>4700</td><td>" & n & "</td><td>应付</td><td>-300</td><td>0</td><td>300</td>", d.Html)
    End Sub
End Class
