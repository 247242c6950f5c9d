' Trading stock (JXC): receipts and their items, orders to take stock out and their items,
' driven through the running site.
Public Class JXCTests
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>
    ''' Appends six random digits from 100000 to 999998, since the upper bound of Random.Next is
    ''' exclusive, so Code("IN") gives something like IN483920 and lookups by that code find the row
    ''' this run saved.
    ''' </summary>
    Private Shared Function Code(ByVal strPrefix As String) As String
        Return strPrefix & Rnd.Next(100000, 999999).ToString()
    End Function

    ''' <summary>A new row of a main table with a key above 1 (the steps that add an item to key 1 leave it alone).</summary>
    Private Shared Function NewMain(ByVal strTable As String, ByVal strKey As String) As Integer
        Dim k As Integer = 0
        ' k starts at 0 so the body runs at least once; a key of 0 or 1 triggers another insert,
        ' that row staying behind, and the first key of 2 or more is returned.
        Do While k <= 1
            k = CInt(PageDriver.Scalar("insert into " & strTable & " default values returning " & strKey))
        Loop
        Return k
    End Function

    <Fact>
    Public Sub JXCInMainRecSavesANewReceiptWithTheLoginDefaultsAndLocksAConfirmedOne()
        Dim d = PageDriver.Login()
        Dim c As String = Code("IN")
        ' A new receipt form is expected to come filled with the login's person number before
        ' anything is posted.
        d.Open("JXCInMainRec.aspx")
        Assert.Equal("admin", d.Value("mtInPersonNo"))
        d.Post("BtnSave", PageDriver.Fields("txtInMainCode", c, "txtCustomerTel", "021-1"))
        ' The key is found by the random code; the page must then carry it as MainKey, reshow the
        ' posted phone and link to the item page with it as FatherKey.
        Dim k As Integer = CInt(PageDriver.Scalar("select InMainID from MMSInMain where InMainCode=@p0", c))
        Assert.Contains("MainKey=" & k, d.Url)
        Assert.Equal("021-1", d.Value("txtCustomerTel"))
        Assert.Contains("JXCInItemRec.aspx?FatherKey=" & k, d.Html)
        ' Confirming goes straight to the database, so the reload has to read the flag itself; the
        ' pattern only matches disabled inside the save button's own tag, since [^>]* cannot cross
        ' its closing bracket.
        PageDriver.Scalar("update MMSInMain set ConfirmFlag=1 where InMainID=@p0", k)
        d.Open("JXCInMainRec.aspx?MainKey=" & k)
        Assert.Matches("id=""BtnSave""[^>]*disabled", d.Html)
    End Sub

    <Fact>
    Public Sub JXCInMainRecDoesNotSaveOverAReceiptConfirmedWhileItWasOpen()
        Dim d = PageDriver.Login()
        Dim k As Integer = NewMain("MMSInMain", "InMainID")
        ' The form is loaded before the receipt is confirmed, so refusing the post shows the flag
        ' is checked again on save; note A surviving note B proves nothing was written.
        d.Open("JXCInMainRec.aspx?MainKey=" & k)
        PageDriver.Scalar("update MMSInMain set ConfirmFlag=1, InMainNote='A' where InMainID=@p0", k)
        d.Post("BtnSave", PageDriver.Fields("txtInMainNote", "B"))
        Assert.Equal("A", CStr(PageDriver.Scalar("select InMainNote from MMSInMain where InMainID=@p0", k)))
    End Sub

    <Fact>
    Public Sub JXCInItemRecItemsMakeTheReceiptTotals()
        Dim d = PageDriver.Login()
        Dim m As Integer = NewMain("MMSInMain", "InMainID")
        d.Open("JXCInItemRec.aspx?FatherKey=" & m)
        ' Two items, 2 × 3 = 6 and 1 × 4 = 4, so the receipt amount is expected to be 6 + 4 = 10.
        d.Post("BtnSave", PageDriver.Fields("mtInItemCargoNo", "M1", "nmInItemQty", "2", "nmInItemPri", "3", "nmInItemAmount", "6"))
        d.Open("JXCInItemRec.aspx?FatherKey=" & m)
        d.Post("BtnSave", PageDriver.Fields("mtInItemCargoNo", "M2", "nmInItemQty", "1", "nmInItemPri", "4", "nmInItemAmount", "4"))
        Assert.Equal(10D, CDec(PageDriver.Scalar("select InMainAmount from MMSInMain where InMainID=@p0", m)))
        Dim k As Integer = CInt(PageDriver.Scalar("select InItemID from MMSInItem where InMainID=@p0 and InItemCargoNo='M1'", m))
        d.Open("JXCInItemRec.aspx?MainKey=" & k)
        Assert.Equal("M1", d.Value("mtInItemCargoNo"))
        ' With M1 changed to 5 for 15, quantity is 5 + 1 = 6 and amount 15 + 4 = 19; adding the
        ' new values onto the old totals would give 8 and 25, so the totals are rebuilt from the
        ' items.
        d.Post("BtnSave", PageDriver.Fields("nmInItemQty", "5", "nmInItemAmount", "15"))
        Assert.Equal(6D, CDec(PageDriver.Scalar("select InMainQty from MMSInMain where InMainID=@p0", m)))
        Assert.Equal(19D, CDec(PageDriver.Scalar("select InMainAmount from MMSInMain where InMainID=@p0", m)))
        PageDriver.Scalar("update MMSInMain set ConfirmFlag=1 where InMainID=@p0", m)
        d.Open("JXCInItemRec.aspx?MainKey=" & k)
        Assert.Matches("id=""BtnSave""[^>]*disabled", d.Html)
        Dim c As String = Code("M")
        ' FatherKey=1 puts the item on main row 1, which is why NewMain never hands out key 1.
        d.Open("JXCInItemRec.aspx?FatherKey=1")
        d.Post("BtnSave", PageDriver.Fields("mtInItemCargoNo", c))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from MMSInItem where InItemCargoNo=@p0 and InMainID=1", c)))
        c = Code("M")
        ' Without a FatherKey the save is refused with the page's InMainID message, and the count
        ' of 0 shows no item without a receipt was written.
        d.Open("JXCInItemRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("mtInItemCargoNo", c))
        Assert.Contains("InMainID不能为空!", d.Html)
        Assert.Equal(0L, CLng(PageDriver.Scalar("select count(*) from MMSInItem where InItemCargoNo=@p0", c)))
    End Sub

    <Fact>
    Public Sub JXCInItemRecDoesNotSaveAnItemOfAReceiptConfirmedWhileItWasOpen()
        Dim d = PageDriver.Login()
        Dim m As Integer = NewMain("MMSInMain", "InMainID")
        Dim k As Integer = CInt(PageDriver.Scalar("insert into MMSInItem (InMainID, InItemCargoNo, InItemQty) values (@p0, 'M1', 2) returning InItemID", m))
        ' Opening the item before its receipt is confirmed means the lock must be enforced when
        ' the post arrives; quantity 2 staying shows the post was dropped.
        d.Open("JXCInItemRec.aspx?MainKey=" & k)
        PageDriver.Scalar("update MMSInMain set ConfirmFlag=1 where InMainID=@p0", m)
        d.Post("BtnSave", PageDriver.Fields("nmInItemQty", "5"))
        Assert.Equal(2D, CDec(PageDriver.Scalar("select InItemQty from MMSInItem where InItemID=@p0", k)))
    End Sub

    <Fact>
    Public Sub JXCOurPreMainRecSavesAnOrderAndLocksOneTakenOut()
        Dim d = PageDriver.Login()
        Dim c As String = Code("OP")
        d.Open("JXCOurPreMainRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtOutPreMainCode", c, "txtOutPreMainNote", "急"))
        Dim k As Integer = CInt(PageDriver.Scalar("select OutPreMainID from MMSOutPreMain where OutPreMainCode=@p0", c))
        ' No person field is posted, yet the order must record the login as its person.
        Assert.Equal("admin", CStr(PageDriver.Scalar("select OutPrePersonNo from MMSOutPreMain where OutPreMainID=@p0", k)))
        Assert.Equal("急", d.Value("txtOutPreMainNote"))
        Assert.Contains("JXCOutPreItemRec.aspx?FatherKey=" & k, d.Html)
        ' Setting OutMainID marks the order as taken out; the reload must then disable the save
        ' button.
        PageDriver.Scalar("update MMSOutPreMain set OutMainID=7 where OutPreMainID=@p0", k)
        d.Open("JXCOurPreMainRec.aspx?MainKey=" & k)
        Assert.Matches("id=""BtnSave""[^>]*disabled", d.Html)
    End Sub

    <Fact>
    Public Sub JXCOurPreMainRecDoesNotSaveOverAnOrderTakenOutWhileItWasOpen()
        Dim d = PageDriver.Login()
        Dim k As Integer = NewMain("MMSOutPreMain", "OutPreMainID")
        ' Same order as the receipt case: opened first, then marked taken out and given note A
        ' behind the page, so note B must not overwrite it.
        d.Open("JXCOurPreMainRec.aspx?MainKey=" & k)
        PageDriver.Scalar("update MMSOutPreMain set OutMainID=7, OutPreMainNote='A' where OutPreMainID=@p0", k)
        d.Post("BtnSave", PageDriver.Fields("txtOutPreMainNote", "B"))
        Assert.Equal("A", CStr(PageDriver.Scalar("select OutPreMainNote from MMSOutPreMain where OutPreMainID=@p0", k)))
    End Sub

    <Fact>
    Public Sub JXCOutPreItemRecItemsMakeTheOrderTotalsAndAPreparedOneIsLocked()
        Dim d = PageDriver.Login()
        Dim m As Integer = NewMain("MMSOutPreMain", "OutPreMainID")
        d.Open("JXCOutPreItemRec.aspx?FatherKey=" & m)
        ' M1 is 4 × 2.5 = 10 and M2 posts amount 3 with no price, so quantity 4 + 1 = 5 and amount
        ' 10 + 3 = 13: the posted amounts are what gets summed.
        d.Post("BtnSave", PageDriver.Fields("mtOutPreItemCargoNo", "M1", "nmOutPreItemQty", "4", "nmOutPreItemPri", "2.5", "nmOutPreItemAmount", "10"))
        d.Open("JXCOutPreItemRec.aspx?FatherKey=" & m)
        d.Post("BtnSave", PageDriver.Fields("mtOutPreItemCargoNo", "M2", "nmOutPreItemQty", "1", "nmOutPreItemAmount", "3"))
        Assert.Equal(5D, CDec(PageDriver.Scalar("select OutPreMainQuantity from MMSOutPreMain where OutPreMainID=@p0", m)))
        Assert.Equal(13D, CDec(PageDriver.Scalar("select OutPreMainAmount from MMSOutPreMain where OutPreMainID=@p0", m)))
        ' The update both marks M1 partly prepared and returns its key, which the locked form is
        ' opened with.
        Dim k As Integer = CInt(PageDriver.Scalar("update MMSOutPreItem set ReadyItemQty=1 where OutPreMainID=@p0 and OutPreItemCargoNo='M1' returning OutPreItemID", m))
        d.Open("JXCOutPreItemRec.aspx?MainKey=" & k)
        Assert.Equal("M1", d.Value("mtOutPreItemCargoNo"))
        Assert.Matches("id=""BtnSave""[^>]*disabled", d.Html)
        Dim c As String = Code("M")
        ' As with receipts, FatherKey=1 adds the item to main row 1.
        d.Open("JXCOutPreItemRec.aspx?FatherKey=1")
        d.Post("BtnSave", PageDriver.Fields("mtOutPreItemCargoNo", c))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from MMSOutPreItem where OutPreItemCargoNo=@p0 and OutPreMainID=1", c)))
    End Sub

    <Fact>
    Public Sub JXCOutPreItemRecDoesNotSaveAnItemOfAnOrderConfirmedWhileItWasOpen()
        Dim d = PageDriver.Login()
        Dim m As Integer = NewMain("MMSOutPreMain", "OutPreMainID")
        Dim k As Integer = CInt(PageDriver.Scalar("insert into MMSOutPreItem (OutPreMainID, OutPreItemCargoNo, OutPreItemQty) values (@p0, 'M1', 2) returning OutPreItemID", m))
        ' Here the lock comes from PreConfirmFlag on the order, set after the item form is open;
        ' quantity 2 must remain.
        d.Open("JXCOutPreItemRec.aspx?MainKey=" & k)
        PageDriver.Scalar("update MMSOutPreMain set PreConfirmFlag=1 where OutPreMainID=@p0", m)
        d.Post("BtnSave", PageDriver.Fields("nmOutPreItemQty", "5"))
        Assert.Equal(2D, CDec(PageDriver.Scalar("select OutPreItemQty from MMSOutPreItem where OutPreItemID=@p0", k)))
    End Sub
End Class
