' Freight fees, invoices, vouchers and the books, driven through the running site.
Public Class FreightFeeTests
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>A fee clerk of branch 101 (the fee lists name the login's branch unquoted).</summary>
    Private Shared Function Clerk() As PageDriver
        PageDriver.Scalar("insert into MTEmployee (EmployeeNo, EmployeeNameC, Password, PreviligeID, ValidFlag, DepartmentNo) values ('p11fee', '费用员', 'p11fee', 1, 1, '101') on conflict do nothing")
        Return PageDriver.Login("p11fee", "p11fee")
    End Function

    ''' <summary>A job (house bill) of customer strCustomer; returns its HBillID.</summary>
    Private Shared Function NewJob(ByVal strJob As String, ByVal strCustomer As String) As Integer
        Dim c As Integer = CInt(PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values (@p0) returning OrderCustomerID", strCustomer))
        Return CInt(PageDriver.Scalar("insert into SvcHBill (MasterCode, OrderCustomerID, DeleteFlag, AirSeaType, ImExType, MakingDate, PreQty, PreWT) values (@p0, @p1, 0, 0, 0, now(), 3, 1500) returning HBillID", strJob, c))
    End Function

    Private Shared Function Key(ByVal d As PageDriver) As Integer
        Return CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
    End Function

    <Fact>
    Public Sub FMSFeeRecSavesAFeeOfAJobThatTheJobsListsAndProfitReportCount()
        Dim strJob As String = "JOB" & Rnd.Next(1000000, 9999999).ToString()
        Dim h As Integer = NewJob(strJob, "C86")
        Dim d = Clerk()
        d.Open("FMSFeeRec.aspx?HBillID=" & h & "&CreditDebitType=1&AccountType=0")
        Assert.Equal("C86", d.Value("mtFeeObjectNo"))
        d.Post("BtnSave", PageDriver.Fields("mtFeeTypeNo", "F86", "nmUnitPrice", "100", "nmUnit", "2", "nmTotalFeeAmount", "200", "ctCurrencyType", "0", "mtCostcenter", "PC86"))
        Dim k As Integer = Key(d)
        Assert.Equal("200|" & h & "|101|C86|1|p11fee", CStr(PageDriver.Scalar("select TotalFeeAmount::float8||'|'||HBillID||'|'||DepartmentNo||'|'||FeeObjectNo||'|'||CreditDebitType||'|'||MakingPersonNo from SvcAccount where AccountID=@p0", k)))
        Assert.Equal("200|" & h & "|F86", CStr(PageDriver.Scalar("select FeeAmount::float8||'|'||HBillID||'|'||FeeTypeNo from SvcOrderFee where OrderFeeID=@p0 and AccountID=@p0", k)))
        Assert.Equal("200", d.Value("nmTotalFeeAmount"))
        Assert.Equal("F86", d.Value("mtFeeTypeNo"))
        d.Post("BtnSave", PageDriver.Fields("nmUnit", "3", "nmTotalFeeAmount", "300"))
        Assert.Equal(300D, CDec(PageDriver.Scalar("select TotalFeeAmount from SvcAccount where AccountID=@p0", k)))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from SvcOrderFee where HBillID=@p0", h)))

        d.Open("FMSFeeRec.aspx?HBillID=" & h & "&CreditDebitType=0&AccountType=0")
        d.Post("BtnSave", PageDriver.Fields("mtFeeObjectNo", "S86", "mtFeeTypeNo", "F86", "nmTotalFeeAmount", "10", "ctCurrencyType", "1", "nmExchangeRate", "7", "mtCostcenter", "PC86"))
        Dim strList As String = d.Open("FMSFeeRecCopy.aspx?MainKey=" & h)
        Assert.Matches("应收</h4>.*FMSFeeRec\.aspx\?MainKey=" & k & ".*<td>300</td>.*应付</h4>.*<td>S86</td>", Regex.Replace(strList, "\s+", " "))
        d.Open("FMSJOBProfitCenter.aspx")
        d.Post("", PageDriver.Fields("CtlQuery1$f860401", strJob))
        Dim strRow As String = Regex.Match(d.Html, "<tr><td>" & strJob & "</td>.*?</tr>").Value
        ' EUR, USD and CNY receivable and payable, then local receivable, payable and profit
        Assert.Contains("<td>0.00</td><td>0.00</td><td>0.00</td><td>10.00</td><td>300.00</td><td>0.00</td><td>300.00</td><td>70.00</td><td>230.00</td>", strRow)
    End Sub
End Class
