' Billing and finance records driven through the running site: fee plans, voucher lines and their digests,
' the row-editing voucher grids, statements, the automatic write-off, invoices and the statement workbooks.
Public Class BillingRecordTests
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function Uniq() As String
        Return Rnd.Next(100000, 999999).ToString()
    End Function

    ''' <summary>The key a page's script sends the browser on to after a save (…?MainKey=k).</summary>
    Private Shared Function ScriptKey(ByVal d As PageDriver) As Integer
        Return CInt(Regex.Match(d.Html, "location\.href='[^']*\?MainKey=(\d+)").Groups(1).Value)
    End Function

    ''' <summary>A voucher (not written off, not confirmed) with lines of the given notes on subject strItem; returns its key.</summary>
    Private Shared Function NewVoucher(ByVal strItem As String, ByVal dDate As Date, ParamArray aLines() As String) As Integer
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, FatherNo, ValidFlag) values (@p0, '测试科目', '', 1) on conflict do nothing", strItem)
        Dim v As Integer = CInt(PageDriver.Scalar("insert into FinVoucher (VoucherCode, VoucherDate, VOverFlag, VConfirmFlag) values (@p0, @p1, 0, 0) returning VoucherID", "V" & Uniq(), dDate))
        For Each strLine As String In aLines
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
        Assert.Equal(CStr(Today.Year), d.Value("ctFeePlanYear"))
        Assert.Equal("admin", d.Value("mtMakingPersonNo"))
        d.Post("BtnSave", PageDriver.Fields("ctFeePlanYear", "2031", "ctFeePlanMonth", "4", "mtFeeFinItemNo", strItem, "nmFeePlanAmount", "1250.5", "mtSessionNo", "S01"))
        Dim k As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        Assert.Equal("2031|4|1250.5|S01|1|admin", CStr(PageDriver.Scalar("select FeePlanYear||'|'||FeePlanMonth||'|'||FeePlanAmount::float8||'|'||SessionNo||'|'||validflag||'|'||MakingPersonNo from FinFeePlan where FeePlanID=@p0 and FeeFinItemNo=@p1", k, strItem)))
        Assert.Equal("1250.5", d.Value("nmFeePlanAmount"))
        Assert.Equal(strItem, d.Value("mtFeeFinItemNo"))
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
        d.Open("FinOtherUpdatedigests.aspx?FartherKey=" & v & "&OrderBillID=" & aIDs(0) & "," & aIDs(2))
        Assert.Equal("旧摘要A", d.Value("txtFeeNote"))
        d.Post("BtnSave", PageDriver.Fields("txtFeeNote", "付上月房租"))
        Assert.Contains("Save Successfully", d.Html)
        Assert.Equal("付上月房租|旧摘要B|付上月房租", CStr(PageDriver.Scalar("select string_agg(FeeNote, '|' order by VoucherFeeID) from FinVoucherFee where VoucherID=@p0", v)))
        Assert.Equal("admin", CStr(PageDriver.Scalar("select LatestPersonNo from FinVoucherFee where VoucherFeeID=@p0", CInt(aIDs(2)))))
        ' a line of another voucher is not touched, nor is a voucher once confirmed
        Dim v2 As Integer = NewVoucher(strItem, Today, "别的凭证")
        d.Open("FinOtherUpdatedigests.aspx?FartherKey=" & v2 & "&OrderBillID=" & aIDs(1))
        d.Post("BtnSave", PageDriver.Fields("txtFeeNote", "改错了"))
        Assert.Contains("请选择凭证分录", d.Html)
        PageDriver.Scalar("update FinVoucher set VConfirmFlag=1 where VoucherID=@p0", v)
        d.Open("FinOtherUpdatedigests.aspx?FartherKey=" & v & "&OrderBillID=" & aIDs(1))
        Assert.Contains("凭证已销账或已确认", d.Html)
        Assert.Equal("旧摘要B", CStr(PageDriver.Scalar("select FeeNote from FinVoucherFee where VoucherFeeID=@p0", CInt(aIDs(1)))))
    End Sub
    <Fact>
    Public Sub FinOtherVoucherFeeRecAddsALineWithTheHelpersItsSubjectAsksForAndTheVoucherTotalsFollow()
        Dim strItem As String = "6601" & Uniq()
        PageDriver.Scalar("insert into MTFinItem (FinItemNo, FinItemNameC, FatherNo, ValidFlag, FinItemDepartmentFlag) values (@p0, '广告费', '', 1, 1)", strItem)
        Dim v As Integer = NewVoucher(strItem, Today)
        Dim d = PageDriver.Login()
        d.Open("FinOtherVoucherFeeRec.aspx?FartherKey=" & v)
        Assert.Equal("1", d.Value("nmVouExchRate"))
        Dim f = PageDriver.Fields("mtFinFeeTypeNo", strItem, "txtFeeTypeName", "广告费", "ctCreditDebitType", "0", "nmFeeAmount", "120", "nmVouFeeAmount", "120", "nmVouDebitFee", "120", "txtFeeNote", "付广告费")
        d.Post("BtnSave", f)
        Assert.Contains("需要辅助核算：部门", d.Html)
        Assert.Equal(0L, CLng(PageDriver.Scalar("select count(*) from FinVoucherFee where VoucherID=@p0", v)))
        f("mtVouDepartmentNo") = "101"
        d.Post("BtnSave", f)
        Assert.Contains("Save Successfully", d.Html)
        Dim k As Integer = CInt(PageDriver.Scalar("select VoucherFeeID from FinVoucherFee where VoucherID=@p0", v))
        Assert.Equal("付广告费|0|120|101|admin", CStr(PageDriver.Scalar("select FeeNote||'|'||CreditDebitType||'|'||VouDebitFee::float8||'|'||VouDepartmentNo||'|'||MakingPersonNo from FinVoucherFee where VoucherFeeID=@p0", k)))
        ' a second line starts with the voucher's digest; a changed line changes the totals
        d.Open("FinOtherVoucherFeeRec.aspx?FartherKey=" & v)
        Assert.Equal("付广告费", d.Value("txtFeeNote"))
        d.Post("BtnSave", PageDriver.Fields("mtFinFeeTypeNo", strItem, "mtVouDepartmentNo", "101", "ctCreditDebitType", "1", "nmFeeAmount", "20", "nmVouCreditFee", "20"))
        d.Open("FinOtherVoucherFeeRec.aspx?MainKey=" & k & "&FartherKey=" & v)
        Assert.Equal("120", d.Value("nmVouDebitFee"))
        d.Post("BtnSave", PageDriver.Fields("nmFeeAmount", "150", "nmVouDebitFee", "150"))
        Assert.Equal("150|20", CStr(PageDriver.Scalar("select VPayMakeAmount::float8||'|'||VPayMakeCreditAmount::float8 from FinVoucher where VoucherID=@p0", v)))
    End Sub

    <Fact>
    Public Sub RoweditingtestNewSavesAnEditedRowAndAnAddedOneToTheVoucher()
        Dim n As String = Uniq()
        Dim strItem As String = "6603" & n
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC, ValidFlag) values (@p0, @p1, 1)", "RO" & n, "行编辑客户" & n)
        Dim v As Integer = NewVoucher(strItem, Today, "利息")
        Dim k As Integer = CInt(PageDriver.Scalar("select VoucherFeeID from FinVoucherFee where VoucherID=@p0", v))
        Dim d = PageDriver.Login()
        d.Open("RoweditingtestNew.aspx?VoucherID=" & v)
        Assert.Contains("""voucherfeeid"" :""" & k & """", d.Html)
        Dim strRows As String = "[{""voucherfeeid"":""" & k & """,""FeeNote"":""手续费"",""FinFeeTypeNo"":""" & strItem & """,""FeeTypeName"":""财务费用"",""CurrencyType"":""0"",""CreditDebitType"":""0""," &
            """feeamount"":""30"",""VouExchRate"":""1"",""voudebitfee"":""30"",""VouCreditFee"":""0"",""VouObjectNo"":""行编辑客户" & n & """,""FinItemProjectType"":""0""}," &
            "{""voucherfeeid"":"""",""FeeNote"":""手续费"",""FinFeeTypeNo"":""1002"",""FeeTypeName"":""银行存款"",""CurrencyType"":""0"",""CreditDebitType"":""1""," &
            """feeamount"":""30"",""VouExchRate"":""1"",""voudebitfee"":""0"",""VouCreditFee"":""30"",""FinItemProjectType"":""0""}]"
        d.Post("BtnSave", PageDriver.Fields("entities", strRows))
        Assert.Contains("Save Successfully", d.Html)
        Assert.Equal("1002|手续费|30|admin;" & strItem & "|手续费|30|RO" & n, CStr(PageDriver.Scalar("select string_agg(FinFeeTypeNo||'|'||FeeNote||'|'||FeeAmount::float8||'|'||case when VoucherFeeID=@p1 then VouObjectNo else MakingPersonNo end, ';' order by FinFeeTypeNo) from FinVoucherFee where VoucherID=@p0", v, k)))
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
        Assert.Contains("{""total"":1,""rows"":[{""id"" :""" & k & """", d.Html)
        Dim strRows As String = "[{""id"":""" & k & """,""zhaiyao"":""美元收入"",""kemubianhao"":""" & strItem & """,""kemumingcheng"":""主营业务收入"",""bizhong"":""USD""," &
            """jiefangyuanbijine"":"""",""daifangyuanbijine"":""100"",""huilv"":""7"",""credit"":"""",""debit"":""700"",""wanglaifuzhu"":""名称客户" & n & """,""xiangmufuzhu"":""运输项目""}]"
        d.Post("BtnSave", PageDriver.Fields("entities", strRows))
        Assert.Contains("Save Successfully", d.Html)
        Assert.Equal("美元收入|1|1|100|700|700|RN" & n & "|1", CStr(PageDriver.Scalar("select FeeNote||'|'||CurrencyType||'|'||CreditDebitType||'|'||FeeAmount::float8||'|'||VouFeeAmount::float8||'|'||VouCreditFee::float8||'|'||VouObjectNo||'|'||FinItemProjectType from FinVoucherFee where VoucherFeeID=@p0", k)))
        PageDriver.Scalar("update FinVoucher set VOverFlag=1 where VoucherID=@p0", v)
        d.Open("RoweditingtestNew1.aspx?VoucherID=" & v)
        d.Post("BtnSave", PageDriver.Fields("entities", strRows.Replace("美元收入", "改不了")))
        Assert.Contains("凭证已销账或已确认", d.Html)
        Assert.Equal("美元收入", CStr(PageDriver.Scalar("select FeeNote from FinVoucherFee where VoucherFeeID=@p0", k)))
    End Sub
End Class
