' The service invoice pages (an invoice of fees, its two reviews and sending back, the statement
' pages, the job invoice), the sales plan, the attachment lists and the file preview, driven
' through the running site.
Public Class ServiceInvoiceTests
    ''' <summary>
    ''' Source of the random suffixes that give each test customers, keys and names of its own, so
    ''' the lookups by those values find only the rows that test made.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>A customer of its own (MTObject) for one test.</summary>
    Private Shared Function NewCustomer() As String
        ' Random.Next excludes its upper bound, so the number is "SI" and seven digits, for
        ' example "SI4821937", and its name becomes "客户SI4821937".
        Dim strNo = "SI" & Rnd.Next(1000000, 9999999)
        ' Scalar also runs statements that return nothing; only the number and the name are
        ' filled, which is all the invoice pages read back from the customer here.
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values (@p0, @p1)", strNo, "客户" & strNo)
        Return strNo
    End Function

    ''' <summary>A receivable fee on no invoice: its account and fee line; gives the fee line's key.</summary>
    Private Shared Function NewFee(strCust As String, dAmount As Decimal, lTaxRate As Integer, Optional lHBill As Integer = 0, Optional lCDType As Integer = 1) As Integer
        ' One statement inserts the account and then its fee line through the CTE, so the fee key
        ' returned always belongs to a fresh account. The arguments bind in the order given, not
        ' the column order: @p3 is the credit/debit type (1 by default, 0 for the payable fees the
        ' tests subtract) and @p4 the bill key (0 for none). InvoID -1 marks a fee on no invoice,
        ' which InvoiceOf reports as -1.
        Return CInt(PageDriver.Scalar("with a as (insert into SvcAccount (FeeObjectNo, CreditDebitType, CurrencyType, TotalFeeAmount, TaxRateType, InvoID, HBillID, AccountType, InnerFeeType)" &
            " values (@p0, @p3, 0, @p1, @p2, -1, @p4, 0, 0) returning AccountID) insert into SvcOrderFee (AccountID) select AccountID from a returning OrderFeeID", strCust, dAmount, lTaxRate, lCDType, lHBill))
    End Function

    ''' <summary>A finished receivable statement of the customer holding the fees' accounts; gives its key.</summary>
    Private Shared Function NewStatement(strCust As String, ParamArray aFees() As Integer) As Integer
        ' The statement is entered already finished (FinishFlag 1) and with ISTMSFlag 1, which the
        ' invoices made from it are expected to copy; its flow code is "DZ" and a random number to
        ' tell statements apart.
        Dim lChk = CInt(PageDriver.Scalar("insert into SvcCheckNote (CheckNoteFlowCode, CheckObjectNo, ChkCdtDbtType, FinishFlag, ISTMSFlag, ISWMSFlag, ISFMSFlag, CheckNote)" &
            " values ('DZ' || floor(random()*1e8)::bigint, @p0, 1, 1, 1, 0, 0, 'stmt') returning CheckNoteID", strCust))
        For Each lFee In aFees
            ' Each fee is tied to the statement through its account, read from the fee line, so
            ' the statement's details are the fees' accounts; a fee key with no line adds nothing.
            PageDriver.Scalar("insert into SvcCheckNoteDetail (CheckNoteID, AccountID) select @p0, AccountID from SvcOrderFee where OrderFeeID=@p1", lChk, lFee)
        Next
        Return lChk
    End Function

    Private Shared Function InvoiceOf(lFee As Integer) As Integer
        ' coalesce folds a null invoice key into -1 as well, so -1 in the assertions means the fee
        ' is on no invoice.
        Return CInt(PageDriver.Scalar("select coalesce(a.InvoID,-1) from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.OrderFeeID=@p0", lFee))
    End Function

    Private Shared Function Invoice(lInvo As Integer, strCols As String) As String
        ' strCols is spliced into the query, so it may hold any column expressions. concat_ws
        ' joins with '|' and drops null values entirely, which is why callers wrap a column that
        ' may be null in coalesce to keep the fields in place; decimals come back with their
        ' stored scale, as in 293.5000.
        Return CStr(PageDriver.Scalar("select concat_ws('|', " & strCols & ") from SvcInvoice where InvoiceID=@p0", lInvo))
    End Function

    <Fact>
    Public Sub SvcInvoiceinfoPutsTheFeesOnOneInvoiceOnlyOnce()
        Dim strCust = NewCustomer()
        ' f3 is a payable fee (type 0), so the receivable invoice totals 100.5 + 200 - 7 = 293.5.
        Dim f1 = NewFee(strCust, 100.5D, 1060), f2 = NewFee(strCust, 200D, 1060), f3 = NewFee(strCust, 7D, 1060, 0, 0)
        Dim d = PageDriver.Login()
        ' The page finds the customer from the fee keys alone, which the next two assertions check
        ' before anything is saved.
        d.Open("SvcInvoiceinfo.aspx?CreditDebitType=1&FeeIDs=" & f1 & "," & f2 & "," & f3)
        Assert.Equal(strCust, d.Value("mtoverobject"))
        Assert.Equal("客户" & strCust, d.Value("txtobjectname"))
        ' Only the tax rate and note are posted; the other fields keep what the page filled in.
        d.Post("BtnSave", PageDriver.Fields("ctTaxRate", "1060", "txtInvoiceNote", "开票备注"))
        Assert.Contains("生成成功", d.Html)
        Dim lInvo = InvoiceOf(f1)
        Assert.True(lInvo > 0)
        ' All three fees, the payable one included, end on the single invoice the save made.
        Assert.Equal({lInvo, lInvo}, {InvoiceOf(f2), InvoiceOf(f3)})
        ' a receivable invoice: the payable fee subtracts
        Assert.Equal(strCust & "|1060|293.5000|1|开票备注|1", Invoice(lInvo, "OverObject, TaxRate, TotalFeeAmount, ApplyFlag, InvoiceNote, CreditDebitType"))
        ' The invoice code is "FP" followed by eight digits.
        Assert.Matches("^FP\d{8}$", Invoice(lInvo, "InvoiceCode"))
        ' The same code is written onto each fee's account, here read through the second fee.
        Assert.Equal(Invoice(lInvo, "InvoiceCode"), CStr(PageDriver.Scalar("select a.InvoiceCode from SvcAccount a join SvcOrderFee f on f.AccountID=a.AccountID where f.OrderFeeID=@p0", f2)))
        ' Saving again with a fee already invoiced is refused, and the count below shows no second
        ' invoice was made for the customer.
        d.Open("SvcInvoiceinfo.aspx?CreditDebitType=1&FeeIDs=" & f1)
        d.Post("BtnSave")
        Assert.Contains("有费用已开票", d.Html)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from SvcInvoice where OverObject=@p0", strCust)))
    End Sub

    <Fact>
    Public Sub AnInvoicePassesTheFirstThenTheSecondReviewAndIsSentBack()
        Dim strCust = NewCustomer()
        Dim f1 = NewFee(strCust, 50D, 1060)
        Dim d = PageDriver.Login()
        d.Open("SvcInvoiceinfo.aspx?CreditDebitType=1&FeeIDs=" & f1)
        d.Post("BtnSave")
        Dim lInvo = InvoiceOf(f1)
        ' The review pages take the invoice key as MainKey; the second review is tried first to
        ' show it is refused while the first is not passed.
        d.Open("SvcInvoSecondSH.aspx?MainKey=" & lInvo)
        d.Post("BtnSave", PageDriver.Fields("ctSecondSHFlag", "1"))
        Assert.Contains("发票未初审，不能复审", d.Html)
        d.Open("SvcInvoFirstSH.aspx?MainKey=" & lInvo)
        d.Post("BtnSave", PageDriver.Fields("ctFirstSHFlag", "1"))
        ' Passing the first review records the logged-in user "admin" as latest person and leaves
        ' the second review unset, hence the coalesce to 0.
        Assert.Equal("1|0|admin", Invoice(lInvo, "FirstSHFlag, coalesce(SecondSHFlag,0), LatestPersonNo"))
        d.Open("SvcInvoSecondSH.aspx?MainKey=" & lInvo)
        d.Post("BtnSave", PageDriver.Fields("ctSecondSHFlag", "1"))
        Assert.Equal("1|1", Invoice(lInvo, "FirstSHFlag, SecondSHFlag"))
        ' With both reviews passed the first review page shows its flag set, and taking it back is
        ' refused.
        d.Open("SvcInvoFirstSH.aspx?MainKey=" & lInvo)
        Assert.Equal("1", d.Value("ctFirstSHFlag"))
        d.Post("BtnSave", PageDriver.Fields("ctFirstSHFlag", "0"))
        Assert.Contains("发票已复审，不能取消初审", d.Html)
        ' Sending back needs the send-back flag at 1: posting 0 gives a prompt, posting 1 with a
        ' reason succeeds.
        d.Open("SvcInvoiceFefuse.aspx?MainKey=" & lInvo)
        d.Post("BtnSave", PageDriver.Fields("ctRefFlag", "0", "txtRefNote", "x"))
        Assert.Contains("请选择退回", d.Html)
        d.Post("BtnSave", PageDriver.Fields("ctRefFlag", "1", "txtRefNote", "抬头有误"))
        Assert.Contains("发票已退回", d.Html)
        ' Sending back clears both reviews and the apply flag, and keeps the reason.
        Assert.Equal("1|抬头有误|0|0|0", Invoice(lInvo, "RefFlag, RefNote, FirstSHFlag, SecondSHFlag, ApplyFlag"))
        ' The second review page shows the send-back and its reason.
        d.Open("SvcInvoSecondSH.aspx?MainKey=" & lInvo)
        Assert.Equal("1", d.Value("ctRefFlag"))
        Assert.Equal("抬头有误", d.Value("txtRefNote"))
        ' the first review refuses too, and passing it again clears the refusal
        d.Open("SvcInvoFirstSH.aspx?MainKey=" & lInvo)
        ' The first review page carries the send-back flag as well: posting it at 0 with the
        ' review passed clears the refusal.
        d.Post("BtnSave", PageDriver.Fields("ctRefFlag", "0", "ctFirstSHFlag", "1"))
        Assert.Equal("0|1", Invoice(lInvo, "RefFlag, FirstSHFlag"))
        ' Open returns the page's HTML, so a key with no invoice can be checked without a post.
        Assert.Contains("发票不存在", d.Open("SvcInvoFirstSH.aspx?MainKey=-5"))
    End Sub
    <Fact>
    Public Sub TheStatementPagesInvoiceAStatementByTaxRateWholeOrMerged()
        Dim strCust = NewCustomer()
        ' Two fees at rate 1060 and one at 1090, so invoicing by rate splits the statement into 30
        ' and 40.
        Dim f1 = NewFee(strCust, 10D, 1060), f2 = NewFee(strCust, 20D, 1060), f3 = NewFee(strCust, 40D, 1090)
        Dim lChk = NewStatement(strCust, f1, f2, f3)
        Dim strCode = CStr(PageDriver.Scalar("select CheckNoteFlowCode from SvcCheckNote where CheckNoteID=@p0", lChk))
        Dim d = PageDriver.Login()
        ' The statement pages take the statement key as ChkID and fill the customer from it.
        d.Open("SvcBreakRateInvChkAcc.aspx?CreditDebitType=1&ChkID=" & lChk)
        Assert.Equal(strCust, d.Value("mtAccountObjectNo"))
        ' A rate that no fee of the statement has makes no invoice.
        d.Post("BtnSave", PageDriver.Fields("ctTaxRate", "1130"))
        Assert.Contains("无此税率的费用", d.Html)
        d.Post("BtnSave", PageDriver.Fields("ctTaxRate", "1090"))
        Dim lInvo = InvoiceOf(f3)
        Assert.True(lInvo > 0)
        ' Only the 1090 fee is invoiced; the two 1060 fees stay free for the whole-statement page
        ' below.
        Assert.Equal({-1, -1}, {InvoiceOf(f1), InvoiceOf(f2)})
        ' The invoice carries the statement's flow code and its ISTMSFlag.
        Assert.Equal("1090|40.0000|" & strCode & "|1|1", Invoice(lInvo, "TaxRate, TotalFeeAmount, ChkNoteFlowCode, ISTMSFlag, ApplyFlag"))
        ' the whole statement: what is left of it
        d.Open("SvcInvoiceinfoChkAcc.aspx?CreditDebitType=1&ChkID=" & lChk)
        ' The whole-statement page invoices only what the rate invoice left, 10 + 20 = 30, on a
        ' second invoice.
        d.Post("BtnSave", PageDriver.Fields("ctTaxRate", "1060"))
        Dim lInvo2 = InvoiceOf(f1)
        Assert.True(lInvo2 > 0 AndAlso lInvo2 <> lInvo)
        Assert.Equal(lInvo2, InvoiceOf(f2))
        Assert.Equal("30.0000|" & strCode & "|1", Invoice(lInvo2, "TotalFeeAmount, ChkNoteFlowCode, ApplyFlag"))
        ' Once every fee of the statement is invoiced the page finds none to invoice.
        d.Open("SvcInvoiceinfoChkAcc.aspx?CreditDebitType=1&ChkID=" & lChk)
        d.Post("BtnSave")
        Assert.Contains("没有可开票的费用", d.Html)
        ' two statements of one customer merged on one invoice; of two customers refused
        Dim g1 = NewFee(strCust, 5D, 1060), g2 = NewFee(strCust, 6D, 1090)
        ' Each statement holds one fee, of rates 1060 and 1090; merging puts both on one invoice
        ' of 5 + 6 = 11, whatever their rates.
        Dim c1 = NewStatement(strCust, g1), c2 = NewStatement(strCust, g2)
        d.Open("SvcMergeInvChkAcc.aspx?CreditDebitType=1&ChkID=" & c1 & "," & c2)
        d.Post("BtnSave")
        Assert.Contains("新增成功", d.Html)
        Dim lInvo3 = InvoiceOf(g1)
        Assert.Equal(lInvo3, InvoiceOf(g2))
        Assert.Equal("11.0000|1", Invoice(lInvo3, "TotalFeeAmount, ISTMSFlag"))
        ' c3's fee belongs to strCust but the statement names another customer, and it is the
        ' statements' customers that must agree; the page refuses on opening.
        Dim c3 = NewStatement(NewCustomer(), NewFee(strCust, 1D, 1060))
        Assert.Contains("选择对账客户不一致", d.Open("SvcMergeInvChkAcc.aspx?ChkID=" & c1 & "," & c3))
    End Sub

    <Fact>
    Public Sub SvcMergeInvChkAccMakesNoInvoiceForAStatementWithoutCustomer()
        Dim f = NewFee(NewCustomer(), 7D, 1060)
        ' The statement is made with an empty customer while its fee has one; the merge page warns
        ' on opening, and a save still makes no invoice.
        Dim c = NewStatement("", f)
        Dim d = PageDriver.Login()
        Assert.Contains("无有效客户", d.Open("SvcMergeInvChkAcc.aspx?CreditDebitType=1&ChkID=" & c))
        d.Post("BtnSave")
        Assert.Equal(-1, InvoiceOf(f))
    End Sub

    <Fact>
    Public Sub SvcInvoiceinfoChkAccNewMakesAnAdvanceInvoiceOrOnePerTaxRate()
        Dim strCust = NewCustomer()
        Dim f1 = NewFee(strCust, 10D, 1060), f2 = NewFee(strCust, 40D, 1090)
        Dim lChk = NewStatement(strCust, f1, f2)
        Dim d = PageDriver.Login()
        ' ChkAccNew fills the customer from the statement as the other statement pages do.
        d.Open("SvcInvoiceinfoChkAccNew.aspx?CreditDebitType=1&ChkID=" & lChk)
        Assert.Equal(strCust, d.Value("mtoverobject"))
        ' Invoice species 2 makes one invoice per tax rate: here 10 at 1060 and 40 at 1090, the
        ' first checked for that species.
        d.Post("BtnSave", PageDriver.Fields("ctInvoiceSpecies", "2"))
        Assert.Contains("生成成功", d.Html)
        Dim l1 = InvoiceOf(f1), l2 = InvoiceOf(f2)
        Assert.True(l1 > 0 AndAlso l2 > 0 AndAlso l1 <> l2)
        Assert.Equal("1060|10.0000|2", Invoice(l1, "TaxRate, TotalFeeAmount, InvoiceSpecies"))
        Assert.Equal("1090|40.0000", Invoice(l2, "TaxRate, TotalFeeAmount"))
        ' The fees are all invoiced, so reopening finds none.
        Assert.Contains("未查询到可以开票的费用信息", d.Open("SvcInvoiceinfoChkAccNew.aspx?CreditDebitType=1&ChkID=" & lChk))
        ' not one per rate: receivables over payables make an advance invoice
        Dim g1 = NewFee(strCust, 30D, 1060), g2 = NewFee(strCust, 8D, 1060, 0, 0)
        ' g1 is a receivable of 30 and g2 a payable of 8 at the same rate, on a statement of their
        ' own.
        Dim lChk2 = NewStatement(strCust, g1, g2)
        d.Open("SvcInvoiceinfoChkAccNew.aspx?CreditDebitType=1&ChkID=" & lChk2)
        ' The page offers species 2 by default; posting 0 instead makes a single advance invoice.
        Assert.Equal("2", d.Value("ctInvoiceSpecies"))
        d.Post("BtnSave", PageDriver.Fields("ctInvoiceSpecies", "0"))
        Assert.Contains("发起预票成功", d.Html)
        Dim l3 = InvoiceOf(g1)
        Assert.Equal(l3, InvoiceOf(g2))
        ' The advance invoice nets the payable off, 30 - 8 = 22, and gets a code of "YP" and eight
        ' digits.
        Assert.Equal("22.0000", Invoice(l3, "TotalFeeAmount"))
        Assert.Matches("^YP\d{8}$", Invoice(l3, "InvoiceCode"))
    End Sub

    <Fact>
    Public Sub SvcInvoiceinfoChkAccNewMakesNoInvoiceWithAnUnfinishedStatement()
        Dim strCust = NewCustomer()
        Dim f1 = NewFee(strCust, 10D, 1060), f2 = NewFee(strCust, 20D, 1060)
        Dim c1 = NewStatement(strCust, f1), c2 = NewStatement(strCust, f2)
        ' c2 is marked unfinished after it is made, so one of the chosen statements is open.
        PageDriver.Scalar("update SvcCheckNote set FinishFlag=0 where CheckNoteID=@p0", c2)
        Dim d = PageDriver.Login()
        ' The page warns on opening when a chosen statement is unfinished, and saving then leaves
        ' both fees uninvoiced.
        Assert.Contains("存在未完成的对账单", d.Open("SvcInvoiceinfoChkAccNew.aspx?CreditDebitType=1&ChkID=" & c1 & "," & c2))
        d.Post("BtnSave", PageDriver.Fields("ctInvoiceSpecies", "2"))
        Assert.Equal({-1, -1}, {InvoiceOf(f1), InvoiceOf(f2)})
    End Sub
    <Fact>
    Public Sub SvcJobInvoRecInvoicesTheBillsOpenFeesInTheLinesTyped()
        Dim strCust = NewCustomer()
        ' A bill of its own, to which the three fees are tied through their HBillID.
        Dim h = CInt(PageDriver.Scalar("insert into SvcHBill (BLCode) values ('JOB') returning HBillID"))
        ' f3 is payable and the page leaves it out: the grid offers 100 + 50.25 = 150.25.
        Dim f1 = NewFee(strCust, 100D, 1060, h), f2 = NewFee(strCust, 50.25D, 1060, h), f3 = NewFee(strCust, 9D, 1060, h, 0)
        Dim d = PageDriver.Login()
        d.Open("Svc_JobInvoRec.aspx?CurrencyType=0&MainKeys=" & h)
        Assert.Equal(strCust, d.Value("mtoverobject"))
        ' Grid cells are named row_column; column 5 of row 0 holds the amount.
        Assert.Equal(150.25D, CDec(d.Value("CtlGridEdit1$0_5")))
        ' Lines whose amounts don't add up to the bill's amount are refused, and no fee is
        ' invoiced.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_5", "100"))
        Assert.Contains("不符", d.Html)
        Assert.Equal(-1, InvoiceOf(f1))
        ' Two lines, with notes in column 1, of 100 and 50.254; they are taken as matching 150.25,
        ' and the second is kept as 50.2500. The posted tax rate 1090 replaces the fees' 1060.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_1", "运费", "CtlGridEdit1$0_5", "100", "CtlGridEdit1$1_1", "杂费", "CtlGridEdit1$1_5", "50.254", "ctTaxRate", "1090"))
        Assert.Contains("生成成功", d.Html)
        Dim lInvo = InvoiceOf(f1)
        ' The two receivables share the invoice; the payable stays on none.
        Assert.Equal({lInvo, -1}, {InvoiceOf(f2), InvoiceOf(f3)})
        Assert.Equal("150.2500|1090|" & h, Invoice(lInvo, "TotalFeeAmount, TaxRate, HBillID"))
        ' The invoice's lines come back in the order entered, as note:amount.
        Assert.Equal("运费:100.0000,杂费:50.2500", CStr(PageDriver.Scalar("select string_agg(FeeNote || ':' || FeeAmount, ',' order by InvoiceFeeID) from SvcInvoiceFee where InvoiceID=@p0", lInvo)))
    End Sub

    <Fact>
    Public Sub SvcSalesPlanRecSavesAPlanAndOpensItAgain()
        Dim d = PageDriver.Login()
        ' A new plan opens with the current month chosen.
        d.Open("SvcSalesPlanRec.aspx")
        Assert.Equal(Today.Month.ToString(), d.Value("ctSalesPlanMonth"))
        ' A centre number of its own lets the saved plan be found by it.
        Dim strCenter = "C" & Rnd.Next(100000, 999999)
        d.Post("BtnSave", PageDriver.Fields("ctSalesPlanYear", "2027", "ctSalesPlanMonth", "3", "mtSalesPlansessionNo", strCenter, "nmSalesPlanAmount", "12000.5", "nmSalesPlanMarginAcount", "3000"))
        Dim k = CInt(PageDriver.Scalar("select SalesPlanID from SvcSalesPlan where SalesPlansessionNo=@p0", strCenter))
        ' After the first save the page reopens on the new plan's key.
        Assert.Contains("MainKey=" & k, d.Url)
        Assert.Equal("12000.5", d.Value("nmSalesPlanAmount"))
        Assert.Equal("3", d.Value("ctSalesPlanMonth"))
        ' The maker is the logged-in user.
        Assert.Equal("admin", d.Value("mtSalesPlanMakingPersonNo"))
        ' The second post changes only the amount and the valid flag; the row shows the other
        ' values kept and "admin" as last person too.
        d.Post("BtnSave", PageDriver.Fields("nmSalesPlanAmount", "9000", "ctvalidflag", "0"))
        Assert.Equal("2027|3|9000.0000|3000.0000|0|admin|admin", CStr(PageDriver.Scalar("select concat_ws('|', SalesPlanYear, SalesPlanMonth, SalesPlanAmount, SalesPlanMarginAcount, validflag, SalesPlanMakingPersonNo, SalesPlanLastPersonNo) from SvcSalesPlan where SalesPlanID=@p0", k)))
    End Sub
    <Fact>
    Public Sub SvcIPDFPicViewShowsThePicturesAndPdfsKeptUnderAFileKey()
        Dim strKey = "P" & Rnd.Next(100000, 999999)
        ' Three files under the test's key (a picture, a PDF and a text file) and a picture under
        ' another key.
        PageDriver.Scalar("insert into CRMPic (OrderPicID, PicFileName, PicPath) values (@p0, 'a.jpg', '\crm\a.jpg'), (@p0, 'b.pdf', '\crm\b.pdf'), (@p0, 'c.txt', '\crm\c.txt'), ('other', 'd.jpg', '\crm\d.jpg')", strKey)
        Dim strHtml = PageDriver.Login().Open("SvcIPDFPicView.aspx?Mainkey=" & strKey)
        ' Stored paths use backslashes and appear with forward slashes after "/UpLoadFiles/"; the
        ' quotes are made single so either quoting of the src attribute matches.
        Assert.Contains("src='/UpLoadFiles//crm/a.jpg'", strHtml.Replace("""", "'"))
        Assert.Contains("/UpLoadFiles//crm/b.pdf", strHtml)
        ' The text file is left out, as is the picture of the other key.
        Assert.DoesNotContain("c.txt", strHtml)
        Assert.DoesNotContain("d.jpg", strHtml)
    End Sub

    ''' <summary>Uploads a file as UploadGrp does (the upload page's handler, logged in); gives the key of the file kept.</summary>
    Private Shared Function Upload(strQuery As String, strName As String, aBytes As Byte()) As Integer
        ' The file goes in the multipart field "UpFile" under its name, as the upload page sends
        ' it.
        Dim m As New MultipartFormDataContent()
        m.Add(New ByteArrayContent(aBytes), "UpFile", strName)
        ' Each upload logs in again; the handler answers XML whose IsOK is 1 on success.
        Assert.Contains("<IsOK>1</IsOK>", PageDriver.Login().PostBody("SysAllUploadSvr.aspx?" & strQuery, m))
        ' The tests pass file names made with random numbers, so the largest key with that name is
        ' the file just kept.
        Return CInt(PageDriver.Scalar("select max(OrderPicID) from SvcOrderPic where PicFileName=@p0", strName))
    End Function

    <Fact>
    Public Sub TheAttachmentListsShowTheFilesOfTheirRecordWithTheUploadScripts()
        ' A nine-digit number serves as both order and bill key, so both lists show the same file.
        Dim k = Rnd.Next(100000000, 999999999)
        Dim strName = "a" & k & ".txt"
        Upload("OrderBillID=" & k & "&HBillID=" & k & "&InnerType=0&PicDocumentNo=001&PicShowType=7&FromType=0", strName, Text.Encoding.UTF8.GetBytes("x"))
        ' A second file on the next order key must appear on neither list.
        Upload("OrderBillID=" & (k + 1) & "&PicDocumentNo=001", "b" & k & ".txt", Text.Encoding.UTF8.GetBytes("y"))
        Dim d = PageDriver.Login()
        ' The order list reads the order key as OBLID and the bill list the bill key as HBLID;
        ' both must show the first file, load SvcOrderLstPic.js and wire the same four buttons.
        For Each strPage In {"SvcOrderLstPic.aspx?FromType=0&OBLID=" & k, "MTSubListAttach.aspx?FromType=1&HBLID=" & k}
            d.Open(strPage)
            Assert.Contains("<td>" & strName & "</td>", d.Html)
            Assert.DoesNotContain("b" & k & ".txt", d.Html)
            Assert.Contains("<script type=""text/javascript"" src=""SvcOrderLstPic.js"">", d.Html)
            For Each strFun In {"UploadGrp()", "ShowPic()", "DownPicFile(0)", "DownPicFile(1)"}
                Assert.Contains("onclick=""" & strFun & """", d.Html)
            Next
        Next
        ' d still holds the bill list, the last page opened, which shows its bill key.
        Assert.Contains("HBLID: " & k, d.Html)
        ' The shared script sends uploads to SysAllUploadCliNew.aspx.
        Dim strScript = d.Download("SvcOrderLstPic.js")
        Assert.Contains("SysAllUploadCliNew.aspx?", Text.Encoding.UTF8.GetString(strScript))
    End Sub

    <Fact>
    Public Sub SvcShowFileShowsAnUploadedWorkbookAsHtmlAndLinksTheFile()
        ' A workbook with one sheet and one cell, built in memory so its bytes can be compared
        ' with what the site gives back.
        Dim oBook As New NPOI.XSSF.UserModel.XSSFWorkbook()
        Dim lNo = Rnd.Next(100000, 999999)
        Dim strText = "对账" & lNo
        oBook.CreateSheet("月度").CreateRow(0).CreateCell(0).SetCellValue(strText)
        Dim oStream As New IO.MemoryStream()
        oBook.Write(oStream)
        Dim aBytes = oStream.ToArray()
        Dim lPic = Upload("OrderBillID=1", "book" & lNo & ".xlsx", aBytes)
        Dim d = PageDriver.Login()
        d.Open("SvcPreShow/SvcShowFile.aspx?MainKey=" & lPic)
        ' The preview turns the workbook into an HTML page named after the file, under a folder of
        ' the logged-in user, and the browser ends on it.
        Assert.Matches("/SvcPreShow/admin/[^/]*book" & lNo & "\.html$", d.Url)
        Assert.Contains("<td", d.Html)
        Assert.Contains(strText, d.Html)
        ' With PIC=1 the page answers a script that sends the browser to the file itself, and the
        ' file at that address is the one uploaded.
        Dim m = Regex.Match(d.Open("SvcPreShow/SvcShowFile.aspx?PIC=1&MainKey=" & lPic), "location.href='([^']*)'")
        Assert.Equal(aBytes, d.Download(m.Groups(1).Value))
        Dim lGone = Upload("OrderBillID=1", "gone" & lNo & ".xlsx", aBytes)
        ' The record is pointed at a file that does not exist, so the preview reports it missing.
        PageDriver.Scalar("update SvcOrderPic set PicPath='none.xlsx' where OrderPicID=@p0", lGone)
        Assert.Contains("未发现当前文件", d.Open("SvcPreShow/SvcShowFile.aspx?MainKey=" & lGone))
        Dim aPic = New Byte() {&HFF, &HD8, &HFF, &HD9}
        ' For a picture with an upper-case JPG extension the preview page answers the file's bytes
        ' unchanged.
        Assert.Equal(aPic, d.Download("SvcPreShow/SvcShowFile.aspx?MainKey=" & Upload("OrderBillID=1", "photo" & lNo & ".JPG", aPic)))
    End Sub
    ''' <summary>Calls function strOP of the service operations handler with its parameters (Para1..); gives the answer XML.</summary>
    Private Shared Function Operate(strOP As String, ParamArray aParas() As Object) As XElement
        ' The request names the function in OPType; each parameter becomes ParaN, numbered from 1,
        ' with its value in the Value attribute.
        Dim x = <MethodPara><OPType><%= strOP %></OPType></MethodPara>
        For i = 0 To aParas.Length - 1
            x.Add(New XElement("Para" & (i + 1), New XAttribute("Value", aParas(i))))
        Next
        ' The handler is called directly, without a login, at the site's address from OBNENIA_URL
        ' or the local default; the address must end with "/" because the page name is appended.
        Using c As New HttpClient()
            ' The call blocks on Result and parses the whole answer; tests read its Result, ErrMsg
            ' or other elements.
            Return XElement.Parse(c.PostAsync(If(Environment.GetEnvironmentVariable("OBNENIA_URL"), "http://127.0.0.1:8080/") & "SvcSysOperate.aspx",
                New StringContent(x.ToString(), Text.Encoding.UTF8, "text/xml")).Result.Content.ReadAsStringAsync().Result)
        End Using
    End Function

    ''' <summary>
    ''' Shorthand for a query whose single value is read as text.
    ''' </summary>
    Private Shared Function Row(strSQL As String, ParamArray args() As Object) As String
        Return CStr(PageDriver.Scalar(strSQL, args))
    End Function

    <Fact>
    Public Sub SvcSysOperatePricesACustomerByItsCreditAndTheCarrierRates()
        Dim strCust = NewCustomer()
        ' A credit of 1000 against a receivable fee of 1200 whose account has OverFlag 0.
        PageDriver.Scalar("update MTObject set DebitCount=1000 where ObjectNo=@p0", strCust)
        PageDriver.Scalar("with a as (insert into SvcAccount (OverFlag) values (0) returning AccountID) insert into SvcOrderFee (AccountID, FeeObjectNo, AccountType, CreditDebitType, FeeAmount) select AccountID, @p0, 0, 1, 1200 from a", strCust)
        Dim p = CInt(PageDriver.Scalar("insert into PriceCustomer (CustomerNo, PriCustomerType) values (@p0, 0) returning PriCustomerID", strCust))
        ' Checking the price with the fee over the credit sets the type to 1.
        Assert.Equal("1", Operate("PriceCheck", p, 0).<Result>.Value)
        Assert.Equal("1", Row("select PriCustomerType from PriceCustomer where PriCustomerID=@p0", p))
        ' Once the credit reaches the fee amount, the same check sets type 2.
        PageDriver.Scalar("update MTObject set DebitCount=1200 where ObjectNo=@p0", strCust)
        Operate("PriceCheck", p, 0)
        Assert.Equal("2", Row("select PriCustomerType from PriceCustomer where PriCustomerID=@p0", p))
        ' Sending the price back sets type 4; an unknown key answers 0.
        Assert.Equal("1", Operate("PriceBack", p).<Result>.Value)
        Assert.Equal("4", Row("select PriCustomerType from PriceCustomer where PriCustomerID=@p0", p))
        Assert.Equal("0", Operate("PriceBack", -1).<Result>.Value)
        ' a customer's air rates: the carrier's rates and their markups
        Dim lAir = CInt(PageDriver.Scalar("insert into PriceAir (WeiMinCount, MinUp, WeiLess45Count, Less45Up, WeiMore2000Count, More2000Up) values (100, 10, 20, 3, 8, 0.5) returning PriAirID"))
        Dim lPrice = CInt(PageDriver.Scalar("insert into PriceMain (PriAirID, CarrierNo) values (@p0, 'CA') returning PriceID", lAir))
        Dim lCustAir = CInt(PageDriver.Scalar("insert into PriceCustomerAir (CarrierNo) values ('') returning PriCustomerAirID"))
        ' The customer's air rates take the price key, the carrier and each rate plus its markup:
        ' 110, 23 and 8.5.
        Assert.Equal("1", Operate("SetPreAirFee", lPrice, lCustAir).<Result>.Value)
        Assert.Equal(lPrice & "|CA|110.0000|23.0000|8.5000", Row("select concat_ws('|', PriceID, CarrierNo, WeiMinCount, WeiLess45Count, WeiMore2000Count) from PriceCustomerAir where PriCustomerAirID=@p0", lCustAir))
        ' An unknown function name gives this error message rather than a Result.
        Assert.Equal("Load ParaXML Error!", Operate("NoSuchFunction").<ErrMsg>.Value)
    End Sub

    <Fact>
    Public Sub SvcSysOperateMakesContainerBillsAndPacksOrdersIntoThem()
        ' The order's quantity row gives the container bill its package and, later, its totals.
        Dim lQty = CInt(PageDriver.Scalar("insert into SvcOrderQuantity (Package, QuantityCount, WeightCount, VolumnCount) values ('CTN', 10, 500, 4) returning OrderQuantityID"))
        Dim o1 = CInt(PageDriver.Scalar("insert into SvcOrderBill (OrderQuantityID) values (@p0) returning OrderBillID", lQty))
        Dim oc = CInt(PageDriver.Scalar("insert into SvcOrderContainer (OrderBillID, ContainerTypeNo, ContainerCode) values (@p0, '20GP', 'TGHU0000001') returning OrderContainerID", o1))
        ' The container bill is made from one container of an order; the answer gives the bill's
        ' key.
        Dim x = Operate("MakeConBill", oc)
        Assert.Equal("1", x.<Result>.Value)
        Dim c = CInt(x.<ConBillID>.Value)
        ' The bill takes the order and the container type, and the package is found in TruckCode.
        Assert.Equal(o1 & "|20GP|CTN", Row("select concat_ws('|', OrderBillID, ContainerTypeNo, TruckCode) from SvcConBill where ConBillID=@p0", c))
        Assert.Equal(c, CInt(PageDriver.Scalar("select ConBillID from SvcOrderContainer where OrderContainerID=@p0", oc)))
        Assert.Contains("已生成装箱单", Operate("MakeConBill", oc).<ErrMsg>.Value)
        ' the whole of two orders, then a part of a third, then two details taken out again
        Dim o2 = CInt(PageDriver.Scalar("insert into SvcOrderBill (OrderQuantityID) select OrderQuantityID from SvcOrderBill where OrderBillID=@p0 returning OrderBillID", o1))
        Dim o3 = CInt(PageDriver.Scalar("insert into SvcOrderBill (OrderQuantityID) values (@p0) returning OrderBillID", CInt(PageDriver.Scalar("insert into SvcOrderQuantity (QuantityCount, WeightCount, VolumnCount) values (3, 30, 1) returning OrderQuantityID"))))
        Operate("VanHBLAll", c, o1 & "," & o2)
        ' Both orders whole: 10 + 10, 500 + 500 and 4 + 4; float8 drops the trailing zeros of the
        ' decimals.
        Assert.Equal("20|1000|8", Row("select concat_ws('|', TotalQty::float8, TotalWt::float8, TotalVol::float8) from SvcConBill where ConBillID=@p0", c))
        ' Part of o3 with the amounts given in the call: weight 1000 + 12 = 1012 and volume 8 +
        ' 0.5 = 8.5.
        Assert.Equal("1", Operate("VanHBLPart", c, o3, 0, 0.5, 12).<Result>.Value)
        Assert.Equal("1012|8.5", Row("select concat_ws('|', TotalWt::float8, TotalVol::float8) from SvcConBill where ConBillID=@p0", c))
        ' The details of o1 and o3 in the bill, joined by commas as VanDeleteConDtl takes them.
        Dim strDtls = Row("select string_agg(ConDetailID::text, ',') from SvcConDetail where ConBillID=@p0 and OrderBillID in (@p1, @p2)", c, o1, o3)
        Assert.Equal("1", Operate("VanDeleteConDtl", strDtls).<Result>.Value)
        ' Taking them out leaves only o2's detail, and the totals fall back to its 10, 500 and 4.
        Assert.Equal(o2 & "|10|500|4", Row("select concat_ws('|', string_agg(d.OrderBillID::text, ','), min(b.TotalQty)::float8, min(b.TotalWt)::float8, min(b.TotalVol)::float8) from SvcConDetail d join SvcConBill b on b.ConBillID=d.ConBillID where d.ConBillID=@p0", c))
    End Sub

    <Fact>
    Public Sub SvcSysOperateAnswersThatItPackedTheWholeOrders()
        Dim lQty = CInt(PageDriver.Scalar("insert into SvcOrderQuantity (Package, QuantityCount, WeightCount, VolumnCount) values ('CTN', 2, 50, 1) returning OrderQuantityID"))
        Dim o = CInt(PageDriver.Scalar("insert into SvcOrderBill (OrderQuantityID) values (@p0) returning OrderBillID", lQty))
        Dim oc = CInt(PageDriver.Scalar("insert into SvcOrderContainer (OrderBillID, ContainerTypeNo) values (@p0, '20GP') returning OrderContainerID", o))
        Dim c = CInt(Operate("MakeConBill", oc).<ConBillID>.Value)
        ' Packing a single order whole answers Result 1.
        Assert.Equal("1", Operate("VanHBLAll", c, o).<Result>.Value)
    End Sub

    <Fact>
    Public Sub SvcSysOperateGivesYardContainersToOrdersAndTakesThemOut()
        ' Container codes of the test's own, so the yard rows it reads are its own.
        Dim n = Rnd.Next(1000000, 9999999)
        Dim strA = "TA" & n, strB = "TB" & n, strC = "TC" & n
        ' Three yard containers, all free (status 0): two 20GP and one 40HQ.
        PageDriver.Scalar("insert into ConMTContainer (ContainerCode, ContainerTypeNo, StatusType) values (@p0, '20GP', 0), (@p1, '40HQ', 0), (@p2, '20GP', 0)", strA, strB, strC)
        Dim o = CInt(PageDriver.Scalar("insert into SvcOrderBill (ImExType, OrderBillCode) values (0, @p0) returning OrderBillID", "OB" & n))
        Dim x1 = CInt(PageDriver.Scalar("insert into SvcOrderContainer (OrderBillID, ContainerTypeNo) values (@p0, '20GP') returning OrderContainerID", o))
        Dim x2 = CInt(PageDriver.Scalar("insert into SvcOrderContainer (OrderBillID, ContainerTypeNo) values (@p0, '40HQ') returning OrderContainerID", o))
        ' Codes are matched by type, not by the order listed: x1 (20GP) takes A and x2 (40HQ)
        ' takes B, although B is named first.
        Assert.Equal("1", Operate("SetConCodes", x1 & "," & x2, strB & "," & strA).<Result>.Value)
        Assert.Equal(strA & "|" & strB, Row("select string_agg(ContainerCode, '|' order by OrderContainerID) from SvcOrderContainer where OrderContainerID in (@p0, @p1)", x1, x2))
        ' A and B become used (1) and C stays free; the rows are ordered by code.
        Assert.Equal("1|1|0", Row("select string_agg(StatusType::text, '|' order by ContainerCode) from ConMTContainer where ContainerCode in (@p0, @p1, @p2)", strA, strB, strC))
        ' Cancelling clears both codes and frees both containers again, so both counts are 0.
        Assert.Equal("1", Operate("ConCodesCancel", x1 & "," & x2).<Result>.Value)
        Assert.Equal("0|0", Row("select concat_ws('|', count(*) filter (where coalesce(ContainerCode,'')<>''), (select sum(StatusType) from ConMTContainer where ContainerCode in (@p2, @p3))) from SvcOrderContainer where OrderContainerID in (@p0, @p1)", x1, x2, strA, strB))
        ' one code by hand: the container's management record comes with it, once
        Assert.Equal("1", Operate("SetConCode", x1, strC).<Result>.Value)
        ' Setting C by hand links x1 to a new management record, which the yard container points
        ' to in turn.
        Dim m1 = CInt(PageDriver.Scalar("select ConMConID from SvcOrderContainer where OrderContainerID=@p0 and ContainerCode=@p1", x1, strC))
        Assert.Equal(strC & "|" & m1, Row("select concat_ws('|', c.ContainerCode, t.ConManageID) from ConMContainer c join ConMTContainer t on t.ContainerCode=c.ContainerCode where c.ConMConID=@p0", m1))
        ' A second call for the same code is refused.
        Assert.Contains("已经做过箱管", Operate("SetConCode", x1, strC).<ErrMsg>.Value)
        ' taken out for the export order: the record with the order's side and operation, the operation finished
        PageDriver.Scalar("update SvcOrderContainer set ContainerCode=@p1 where OrderContainerID=@p0", x2, strB)
        ' The code is written straight into the row, so taking the container out works from the
        ' code alone.
        Assert.Equal("1", Operate("TakeContainer", x2).<Result>.Value)
        Dim m2 = CInt(PageDriver.Scalar("select ConMConID from SvcOrderContainer where OrderContainerID=@p0", x2))
        ' ImExType 0 on the order is recorded as import/export type 2 on the record.
        Assert.Equal(strB & "|" & o & "|OB" & n & "|2|2|1|1", Row("select concat_ws('|', c.ContainerCode, i.OrderBillID, i.OrderBillCode, i.ConImExType, p.ConOpType, s.OpStatusType, r.OverFlag) from ConMContainer c" &
            " join ConMImEx i on i.ConMConID=c.ConMConID join ConMOP p on p.ConMConID=c.ConMConID join ConMStatus s on s.ConMStatusID=c.ConStatusID join ConMOperate r on r.ConOperateID=c.ConOperateID where c.ConMConID=@p0", m2))
        ' The yard container points to the new record.
        Assert.Equal(m2, CInt(PageDriver.Scalar("select ConManageID from ConMTContainer where ContainerCode=@p0", strB)))
        ' taken back: not while a fee points at it
        Dim f = CInt(PageDriver.Scalar("insert into SvcOrderFee (Out4ID) values (@p0) returning OrderFeeID", m2))
        Assert.Equal("0", Operate("CalTakeContainer", x2).<Result>.Value)
        PageDriver.Scalar("delete from SvcOrderFee where OrderFeeID=@p0", f)
        Assert.Equal("1", Operate("CalTakeContainer", x2).<Result>.Value)
        ' Taking it back unlinks the order container and the yard container (both -1) and removes
        ' the record.
        Assert.Equal("-1|-1|0", Row("select concat_ws('|', o.ConMConID, t.ConManageID, (select count(*) from ConMContainer where ConMConID=@p1)) from SvcOrderContainer o, ConMTContainer t where o.OrderContainerID=@p0 and t.ContainerCode=@p2", x2, m2, strB))
    End Sub
    <Fact>
    Public Sub SVCAddinvoiceChoiceListsTheInvoicesThePlatformAnswersForTheSupplier()
        Dim strCust = NewCustomer()
        Dim strMDM = "MDM" & Rnd.Next(100000, 999999)
        ' The customer's FinCode is the MDM code the platform is asked with.
        PageDriver.Scalar("update MTObject set FinCode=@p1 where ObjectNo=@p0", strCust, strMDM)
        Dim lInvo = CInt(PageDriver.Scalar("insert into SvcInvoice (AccountObjectNo) values (@p0) returning InvoiceID", strCust))
        ' the platform (stubs/EDIPartner) holds an invoice the supplier issued: one placed in its folder .run/EDIPartner/invoices/
        Dim strDir As String = AppContext.BaseDirectory
        ' Climbs from the test binaries to the folder holding start.sh, where .run lives.
        Do Until IO.File.Exists(IO.Path.Combine(strDir, "start.sh"))
            strDir = IO.Path.GetDirectoryName(strDir.TrimEnd(IO.Path.DirectorySeparatorChar))
        Loop
        ' The stub's invoice folder is made if missing.
        strDir = IO.Directory.CreateDirectory(IO.Path.Combine(strDir, ".run", "EDIPartner", "invoices")).FullName
        ' The file is named "S" and the supplier's MDM code, and holds the invoice the stub
        ' answers.
        IO.File.WriteAllText(IO.Path.Combine(strDir, "S" & strMDM & ".json"), "{""invoiceCode"":""3100"",""invoiceNumber"":""N" & strMDM & """,""printDate"":""2026-03-04"",""amount"":100,""tax"":6,""totalAmount"":106,""remark"":""ok"",""sellerMdmCode"":""" & strMDM & """}")
        Dim d = PageDriver.Login()
        d.Open("SVCAddinvoiceChoice.aspx?InvoiceID=" & lInvo)
        Assert.Contains("onclick=""DoAddinv()""", d.Html)
        ' The query is run by posting its go button with the value 查询.
        d.Post("", PageDriver.Fields("CtlQuery1$go", "查询"))
        ' The stub's last request body names the supplier's MDM code.
        Assert.Equal("{""mdmCode"":""" & strMDM & """}", PageDriver.Received("EDIPartner").Last())
        ' The answer's code, number, date, amount, tax and total appear as cells in that order.
        Assert.Contains("<td>3100</td><td>N" & strMDM & "</td><td>2026-03-04</td><td>100</td><td>6</td><td>106</td>", d.Html)
        ' Without an MDM code the page reports it instead of listing invoices.
        PageDriver.Scalar("update MTObject set FinCode='' where ObjectNo=@p0", strCust)
        d.Post("", PageDriver.Fields("CtlQuery1$go", "查询"))
        Assert.Contains("该发票抬头供应商无MDM编码", d.Html)
    End Sub

    <Fact>
    Public Sub FeesEnteredOnATruckInvoicesFeeTabMakeItsAmount()
        Dim strCust = NewCustomer()
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSInvoiceRec.aspx")
        ' A new receivable truck invoice for the customer.
        d.Post("BtnSave", PageDriver.Fields("mtAccountObjectNo", strCust, "ctCreditDebitType", "1"))
        ' Its key is read from a MainKey link on the page after saving.
        Dim lInvo = CInt(Regex.Match(d.Html, "MainKey=(\d+)").Groups(1).Value)
        d.Open("TMS/TMSInvoiceRec.aspx?MainKey=" & lInvo)
        ' the fee tab as the invoice links it; its hidden BtnSave posts the grid (col 1 party, 2 fee type, 10 amount)
        d.Open("TMS/" & WebUtility.HtmlDecode(Regex.Match(d.Html, "id=""CtlTabExt1_930103"" href=""([^""]+)""").Groups(1).Value))
        ' Two fees of 30 and 25 on two grid rows.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_1", strCust, "CtlGridEdit1$0_2", "TF5", "CtlGridEdit1$0_10", "30",
            "CtlGridEdit1$1_1", strCust, "CtlGridEdit1$1_2", "TF5", "CtlGridEdit1$1_10", "25"))
        d.Open("TMS/TMSInvoiceRec.aspx?MainKey=" & lInvo)
        ' The invoice's amount is the fees' sum, 30 + 25 = 55, shown with tax rate 1000.
        Assert.Equal("55|1000", d.Value("nmTotalFeeAmount") & "|" & d.Value("ctTaxRate"))
    End Sub
End Class
