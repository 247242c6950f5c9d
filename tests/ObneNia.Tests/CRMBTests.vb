' CRM, part B: customers, their projects, tasks, quotations, visits, orders by mail and reminder
' mails, driven through the running site.
Public Class CRMBTests
    ''' <summary>
    ''' Shared by all tests of the class, so every Code call draws from one sequence.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>
    ''' Appends a six-digit number (100000 to 999998, since the upper bound of Random.Next is
    ''' exclusive) to the prefix, so each name a test saves differs from earlier runs and can be
    ''' found again by a query on that name.
    ''' </summary>
    Private Shared Function Code(ByVal strPrefix As String) As String
        Return strPrefix & Rnd.Next(100000, 999999).ToString()
    End Function

    <Fact>
    Public Sub CRMBaseRecNumbersAFormalCustomerLogsItsCreditAndRefusesTheTemporaryTypeAndATakenName()
        Dim d = PageDriver.Login()
        Dim n As String = Code("客户")
        d.Open("CRMBaseRec.aspx")
        ' The first save sends only the name and leaves the object type at the temporary default,
        ' which this page refuses on a formal customer record.
        d.Post("BtnSave", PageDriver.Fields("txtCRMBaseNameC", n))
        Assert.Contains("正式客户单对象类型不可选择临时", d.Html)
        ' Choosing type 1 lets the save through. The number is then read back through the unique
        ' name, and formal customers are numbered from KH1.
        d.Post("BtnSave", PageDriver.Fields("txtCRMBaseNameC", n, "ctObjectType", "1"))
        Dim k As String = CStr(PageDriver.Scalar("select CRMBaseNo from CRMBase where CRMBaseNameC=@p0", n))
        Assert.StartsWith("KH1", k)
        d.Open("CRMBaseRec.aspx?MainKey=" & k)
        Assert.Equal(n, d.Value("txtCRMBaseNameC"))
        ' Raising the credit limit on the reopened customer writes a credit log row of object type
        ' 3, keyed by the customer number, with the new limit as its amount.
        d.Post("BtnSave", PageDriver.Fields("nmCreditLimit", "5000"))
        Assert.Equal(5000D, CDec(PageDriver.Scalar("select OverFeeAmount from SysAccLog where ObjectNo=@p0 and ObjectType=3", k)))
        d.Open("CRMBaseRec.aspx")
        ' Saving a new record under a name already taken is refused, and the count below shows
        ' that no second row was written.
        d.Post("BtnSave", PageDriver.Fields("txtCRMBaseNameC", n, "ctObjectType", "1"))
        Assert.Contains("该客户已存在", d.Html)
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from CRMBase where CRMBaseNameC=@p0", n)))
    End Sub

    <Fact>
    Public Sub CRMBaseRecLogsACreditChangeOnlyOnceWhenSavedAgain()
        Dim d = PageDriver.Login()
        Dim n As String = Code("客户")
        d.Open("CRMBaseRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtCRMBaseNameC", n, "ctObjectType", "1"))
        Dim k As String = CStr(PageDriver.Scalar("select CRMBaseNo from CRMBase where CRMBaseNameC=@p0", n))
        d.Open("CRMBaseRec.aspx?MainKey=" & k)
        ' Both saves post the same limit. Exactly one log row shows that a save which leaves the
        ' limit unchanged writes no further entry.
        d.Post("BtnSave", PageDriver.Fields("nmCreditLimit", "5000"))
        d.Post("BtnSave", PageDriver.Fields("nmCreditLimit", "5000"))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from SysAccLog where ObjectNo=@p0 and ObjectType=3", k)))
    End Sub

    <Fact>
    Public Sub CRMBaseRecGivesATemporaryCustomerItsNumberAsStandardCode()
        Dim d = PageDriver.Login()
        Dim n As String = Code("临时")
        ' ObjectType=2 in the query string opens the page for a temporary customer, so no type
        ' field needs posting.
        d.Open("CRMBaseRec.aspx?ObjectType=2")
        d.Post("BtnSave", PageDriver.Fields("txtCRMBaseNameC", n))
        Dim k As String = CStr(PageDriver.Scalar("select CRMBaseNo from CRMBase where CRMBaseNameC=@p0", n))
        ' Temporary customers are numbered from KH2, and their standard code column holds that
        ' same number.
        Assert.StartsWith("KH2", k)
        Assert.Equal(k, CStr(PageDriver.Scalar("select StandarCode from CRMBase where CRMBaseNo=@p0", k)))
    End Sub

    <Fact>
    Public Sub ReminderAndProjectConfirmMailsReachTheMailServer()
        Dim d = PageDriver.Login()
        Dim n As String = Code("推送")
        d.Open("CRMBaseRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtCRMBaseNameC", n, "ctObjectType", "1"))
        Dim k As String = CStr(PageDriver.Scalar("select CRMBaseNo from CRMBase where CRMBaseNameC=@p0", n))
        d.Open("CRMBasePushReminder.aspx?CRMBaseNo=" & k)
        ' The reminder page fills the mailbox box in advance with the address that the project
        ' confirmation later mails to.
        Assert.Equal("marketing@example.com", d.Value("txtMailbox"))
        ' An empty mailbox is refused before anything is sent.
        d.Post("BtnSave", PageDriver.Fields("txtMailbox", ""))
        Assert.Contains("该推送用户未设置邮箱", d.Html)
        ' The count of mails already caught is taken before the good send. Skip followed by Single
        ' then proves that this send produced exactly one new mail, whose first header names the
        ' posted recipient.
        Dim lMails As Integer = PageDriver.Received("SmtpSink").Count
        d.Post("BtnSave", PageDriver.Fields("txtMailbox", "sales@example.com"))
        Assert.Contains("推送邮件成功", d.Html)
        Assert.StartsWith("X-Rcpt-To: sales@example.com" & vbCrLf, PageDriver.Received("SmtpSink").Skip(lMails).Single())

        Dim p As String = Code("项目")
        d.Open("CRMProObjectRec.aspx?CRMBaseNo=" & k)
        d.Post("BtnSave", PageDriver.Fields("txtCRMProObjectName", p))
        ' The project is numbered from XM and is found by its name together with the customer,
        ' which came in through the query string.
        Dim x As String = CStr(PageDriver.Scalar("select CRMProObjectNo from CRMProObject where CRMProObjectName=@p0 and CRMBaseNo=@p1", p, k))
        Assert.StartsWith("XM", x)
        d.Open("CRMProObjectRec.aspx?MainKey=" & x)
        Assert.Equal(p, d.Value("txtCRMProObjectName"))
        ' The confirm button sets the confirm flag to 1 and mails the address the reminder page
        ' showed. Last reads the newest mail caught.
        d.Post("BtnProCon")
        Assert.Equal(1, CInt(PageDriver.Scalar("select ConfirmFlag from CRMProObject where CRMProObjectNo=@p0", x)))
        Assert.StartsWith("X-Rcpt-To: marketing@example.com" & vbCrLf, PageDriver.Received("SmtpSink").Last())
    End Sub

    <Fact>
    Public Sub CRMTaskRecNumbersANewTaskOfAProject()
        Dim d = PageDriver.Login()
        Dim n As String = Code("任务")
        ' The task is tied to the project through the query string, and the lookup below filters
        ' on that same project number.
        d.Open("CRMTaskRec.aspx?CRMProObjectNo=XM-T")
        d.Post("BtnSave", PageDriver.Fields("txtCRMTaskNameC", n, "dtTaskBeginDate", "2026-12-20"))
        Dim k As String = CStr(PageDriver.Scalar("select CRMTaskNo from CRMTask where CRMTaskNameC=@p0 and CRMProObjectNo='XM-T'", n))
        Assert.NotEqual("", k)
        d.Open("CRMTaskRec.aspx?MainKey=" & k)
        ' Reopening shows the start date in the same yyyy-MM-dd form in which it was posted.
        Assert.Equal("2026-12-20", d.Value("dtTaskBeginDate"))
    End Sub

    <Fact>
    Public Sub CRMQuoteRecTakesTheProjectsCustomerAndQuickEntryCopiesAnEarlierQuotesLines()
        Dim d = PageDriver.Login()
        Dim x As String = Code("XM"), c As String = Code("KH"), t As String = Code("报价")
        ' The project row is inserted directly with only a number and a customer, so the quote
        ' page can take the customer from it.
        PageDriver.Scalar("insert into CRMProObject (CRMProObjectNo, CRMBaseNo) values (@p0, @p1)", x, c)
        d.Open("CRMQuoteRec.aspx?CRMProObjectNo=" & x)
        ' The title, made unique by Code, is what finds the new quote's ID below.
        d.Post("BtnSave", PageDriver.Fields("txtQuotedPriceTitle", t, "nmVATTaz", "6"))
        Dim q As Integer = CInt(PageDriver.Scalar("select QuotedPriceID from CRMQuote where QuotedPriceTitle=@p0", t))
        ' The quote takes the project's customer and gets a code beginning BJ.
        Assert.Equal(c, CStr(PageDriver.Scalar("select CRMBaseNo from CRMQuote where QuotedPriceID=@p0", q)))
        Assert.StartsWith("BJ", CStr(PageDriver.Scalar("select QuotedPriceCode from CRMQuote where QuotedPriceID=@p0", q)))
        d.Open("CRMQuoteItemQuick.aspx?QuotedPriceID=" & q)
        ' Grid fields are named by row and column. As the checks below read them back, column 2 of
        ' row 0 is the item name and column 6 is its unit price.
        d.Post("BtnSave", PageDriver.Fields("CtlGridEdit1$0_2", "仓储费", "CtlGridEdit1$0_6", "12.5"))
        Assert.Equal(12.5D, CDec(PageDriver.Scalar("select UnitPrice from CRMQuoteItem where QuotedPriceID=@p0 and QuoteItemName='仓储费'", q)))
        ' A second ID, 100000 above the first quote's, receives the lines. Posting the history box
        ' with the first quote's ID and no button loads that quote's lines into the grid, and
        ' saving copies them under the second ID, one line in all.
        d.Open("CRMQuoteItemQuick.aspx?QuotedPriceID=" & (q + 100000))
        d.Post("", PageDriver.Fields("mtQuotationHistoryNo", CStr(q)))
        Assert.Equal("仓储费", d.Value("CtlGridEdit1$0_2"))
        d.Post("BtnSave")
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from CRMQuoteItem where QuotedPriceID=@p0", q + 100000)))
    End Sub

    <Fact>
    Public Sub CRMVisitRecNeedsAResultForADoneVisitAndNumbersIt()
        Dim d = PageDriver.Login()
        Dim c As String = Code("KH"), n As String = Code("面谈")
        d.Open("CRMVisitRec.aspx?CRMBaseNo=" & c)
        ' Status 3 marks a done visit. Saving it without a result is refused and writes no row.
        d.Post("BtnSave", PageDriver.Fields("ctVisitStatus", "3", "txtVisitContent", n))
        Assert.Contains("拜访结果不可为空", d.Html)
        Assert.Equal(0L, CLng(PageDriver.Scalar("select count(*) from CRMVisit where VisitContent=@p0", n)))
        d.Post("BtnSave", PageDriver.Fields("ctVisitStatus", "3", "txtVisitContent", n, "txtVisitResult", "签约"))
        Dim v As Integer = CInt(PageDriver.Scalar("select VisitID from CRMVisit where VisitContent=@p0 and CRMBaseNo=@p1", n, c))
        Assert.StartsWith("BF", CStr(PageDriver.Scalar("select VisitCode from CRMVisit where VisitID=@p0", v)))
        ' Reopening on the visit's ID shows the result, and DEMO.aspx opens the same row on the
        ' same key and shows its content.
        d.Open("CRMVisitRec.aspx?MainKey=" & v)
        Assert.Equal("签约", d.Value("txtVisitResult"))
        d.Open("DEMO.aspx?MainKey=" & v)
        Assert.Equal(n, d.Value("txtVisitContent"))
    End Sub

    <Fact>
    Public Sub CRMVisitRecNeedsAResultWhenAnEditMarksAVisitDone()
        Dim d = PageDriver.Login()
        Dim c As String = Code("KH"), n As String = Code("面谈")
        d.Open("CRMVisitRec.aspx?CRMBaseNo=" & c)
        ' Status 1 passes without a result, so the row is saved. The later edit to 3 without a
        ' result is refused, and the stored status stays 1.
        d.Post("BtnSave", PageDriver.Fields("ctVisitStatus", "1", "txtVisitContent", n))
        Dim v As Integer = CInt(PageDriver.Scalar("select VisitID from CRMVisit where VisitContent=@p0", n))
        d.Open("CRMVisitRec.aspx?MainKey=" & v)
        d.Post("BtnSave", PageDriver.Fields("ctVisitStatus", "3"))
        Assert.Contains("拜访结果不可为空", d.Html)
        Assert.Equal(1, CInt(PageDriver.Scalar("select VisitStatus from CRMVisit where VisitID=@p0", v)))
    End Sub

    <Fact>
    Public Sub DEMOStampsANewVisitWithItsMaker()
        Dim d = PageDriver.Login()
        Dim n As String = Code("演示")
        d.Open("DEMO.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtVisitContent", n))
        ' The maker stored is the logged-in user's number, admin for the default login.
        Assert.Equal("admin", CStr(PageDriver.Scalar("select MakingPersonNo from CRMVisit where VisitContent=@p0", n)))
    End Sub

    <Fact>
    Public Sub CRMByMailRecNumbersAnOrderTakenByMail()
        Dim d = PageDriver.Login()
        Dim n As String = Code("提货")
        d.Open("CRMByMailRec.aspx")
        ' Orders by mail are keyed by an integer ID and get a code beginning YJ. Reopening shows
        ' the customer number that was posted.
        d.Post("BtnSave", PageDriver.Fields("mtCustomerNo", "0001", "txtMailContent", n))
        Dim k As Integer = CInt(PageDriver.Scalar("select ID from CRMByMail where MailContent=@p0", n))
        Assert.StartsWith("YJ", CStr(PageDriver.Scalar("select OrderBillCode from CRMByMail where ID=@p0", k)))
        d.Open("CRMByMailRec.aspx?MainKey=" & k)
        Assert.Equal("0001", d.Value("mtCustomerNo"))
    End Sub

    <Fact>
    Public Sub CRMObjectRecSavesABusinessObjectWithItsContact()
        Dim d = PageDriver.Login()
        Dim n As String = Code("CRM对象")
        ' MTType=7 goes with both the save and the reopen. The first linkman box is saved as a
        ' separate contact row keyed by the object's number.
        d.Open("CRMObjectRec.aspx?MTType=7")
        d.Post("BtnSave", PageDriver.Fields("txtObjectNameC", n, "txtLinkMan1", "李四"))
        Dim k As String = CStr(PageDriver.Scalar("select ObjectNo from MTObject where ObjectNameC=@p0", n))
        Assert.Equal("李四", CStr(PageDriver.Scalar("select ContactNameC from MTContact where ObjectNo=@p0", k)))
        d.Open("CRMObjectRec.aspx?MTType=7&MainKey=" & k)
        Assert.Equal(n, d.Value("txtObjectNameC"))
    End Sub
End Class
