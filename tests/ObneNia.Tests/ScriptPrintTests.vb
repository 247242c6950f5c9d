' Stored list-button code, the e-invoice call, print templates and the pick-up notice PDF, and the handheld
' order scan pages, driven through the running site.
Public Class ScriptPrintTests
    ''' <summary>
    ''' One generator shared by every test in the class; its numbers become name and code suffixes,
    ''' so the rows each run inserts can be picked out by exact text in later selects, page text and
    ''' PDF text.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>Posts an Ajax request (MethodPara XML) to sysBRIVEVIOOperate, logged in as a page is unless d is given; gives its answer.</summary>
    Friend Shared Function Ajax(ByVal strBody As String, Optional ByVal d As PageDriver = Nothing) As String
        Return If(d, PageDriver.Login()).PostBody("sysBRIVEVIOOperate.aspx", New StringContent(strBody, Text.Encoding.UTF8, "text/xml"))
    End Function

    ''' <summary>Saves a list button with the given server code through SysFormListBtnRec; gives its FormListBtnID.</summary>
    Private Shared Function SaveButton(ByVal d As PageDriver, ByVal strInnerIdx As String, ByVal strCode As String) As Integer
        ' The random name is the only key the select below uses to find the new button's ID, so it
        ' must differ from every button saved earlier.
        Dim n As String = "btn" & Rnd.Next(100000, 999999)
        d.Open("SysFormListBtnRec.aspx")
        ' nmInnerIdx "0" leaves the button to be found by its FormListBtnID, while a nonzero value
        ' lets the test reach it by that inner index instead.
        d.Post("BtnSave", PageDriver.Fields("nmFormListIndex", "9001", "nmInnerIdx", strInnerIdx, "txtBtnName", n, "txtServerBody", strCode))
        Return CInt(PageDriver.Scalar("select FormListBtnID from SysFormListBtn where BtnName=@p0", n))
    End Function

    <Fact>
    Public Sub ListButtonCodeRunsOnThePostedParameters()
        Dim d = PageDriver.Login()
        ' The stored code reads the posted ParaN values as objPara(N-1): with 2.5, 3 and 件, Val
        ' gives 2.5 * 3 = 7.5, CStr gives "7.5", and appending the third value gives "7.5件".
        Dim id = SaveButton(d, "0", "objInfo(0).AddRetPara(""Total"", CStr(Val(objPara(0)) * Val(objPara(1))) & objPara(2))")
        Dim strAns = Ajax("<MethodPara><OPType>" & id & "</OPType><Para1 Value=""2.5""/><Para2 Value=""3""/><Para3 Value=""件""/></MethodPara>")
        Assert.Contains("<IsOK>1</IsOK>", strAns)
        Assert.Contains("<RetPara Name=""Total"" Value=""7.5件"" />", strAns)
        ' The same request from a driver that has not logged in must not run the stored code, so
        ' the computed value is absent from its answer.
        Assert.DoesNotContain("7.5件", Ajax("<MethodPara><OPType>" & id & "</OPType><Para1 Value=""2.5""/><Para2 Value=""3""/><Para3 Value=""件""/></MethodPara>", New PageDriver()))
    End Sub

    <Fact>
    Public Sub ListButtonCodeIsFoundByItsInnerIndexAndItsFaultsAreAnswered()
        Dim d = PageDriver.Login()
        Dim lInner As Integer = Rnd.Next(800000, 899999)
        ' The three lines give three outcomes: a negative value returns False, zero adds Sq and
        ' then throws, and any other value only adds Sq, e.g. 4 ^ 2 = 16.
        SaveButton(d, lInner.ToString(), "If Val(objPara(0)) < 0 Then Return False" & vbCrLf & "objInfo(0).AddRetPara(""Sq"", CStr(Val(objPara(0)) ^ 2))" & vbCrLf & "If Val(objPara(0)) = 0 Then Throw New ArgumentException(""zero"")")
        ' With AjaxType 1 the OPType holds the random inner index rather than a button ID, and the
        ' page still finds the saved code.
        Assert.Contains("<RetPara Name=""Sq"" Value=""16"" />", Ajax("<MethodPara><OPType>" & lInner & "</OPType><AjaxType>1</AjaxType><Para1 Value=""4""/></MethodPara>"))
        ' Returning False gives the general dynamic-code error text, while the thrown exception on
        ' the next line is answered with its own message, "zero".
        Assert.Contains("执行动态代码错误!", Ajax("<MethodPara><OPType>" & lInner & "</OPType><AjaxType>1</AjaxType><Para1 Value=""-1""/></MethodPara>"))
        Assert.Contains("错误：zero", Ajax("<MethodPara><OPType>" & lInner & "</OPType><AjaxType>1</AjaxType><Para1 Value=""0""/></MethodPara>"))
        ' This code does not compile, and the answer is the same general error text that the False
        ' return gives.
        Dim idBad = SaveButton(d, "0", "Dim x As = 1")
        Assert.Contains("执行动态代码错误!", Ajax("<MethodPara><OPType>" & idBad & "</OPType></MethodPara>"))
    End Sub

    ''' <summary>A new invoice of buyer strBuyer with the given fee lines (print name, quantity, unit price); gives its InvoiceID.</summary>
    Private Shared Function NewInvoice(ByVal strBuyer As String, ParamArray aLines() As Object) As Integer
        ' The insert uses "returning" to hand back the new key in one statement, and the random
        ' InvoiceCode keeps invoices from separate runs apart.
        Dim id = CInt(PageDriver.Scalar("insert into SvcInvoice (ObjectName, InvoiceDate, InvoiceCode) values (@p0, '2024-03-05', @p1) returning InvoiceID", strBuyer, "INV" & Rnd.Next(100000, 999999)))
        ' aLines is read in threes (print name, quantity, unit price); FeeAmount is computed by
        ' the database as quantity times unit price.
        For i = 0 To aLines.Length - 1 Step 3
            PageDriver.Scalar("insert into SvcInvoiceFee (InvoiceID, PrintFeeName, Unit, UnitPrice, FeeAmount) values (@p0, @p1, @p2, @p3, @p2 * @p3)", id, aLines(i), CDec(aLines(i + 1)), CDec(aLines(i + 2)))
        Next
        Return id
    End Function

    <Fact>
    Public Sub InvoiceIsIssuedThroughTheEInvoiceServiceAndItsAnswerKept()
        Dim strBuyer = "购方" & Rnd.Next(100000, 999999)
        ' The lines give 2 × 50.25 = 100.5 and 1 × 20 = 20, so the total expected in the kept
        ' answer is 120.5.
        Dim id = NewInvoice(strBuyer, "运费", 2D, 50.25D, "装卸费", 1D, 20D)
        Dim strAns = Ajax("<MethodPara><OPType>-1</OPType><Para1 Value=""" & id & """/></MethodPara>")
        Assert.Contains("<IsOK>1</IsOK>", strAns)
        ' Groups(1).Value is an empty string when no eight-digit InvoiceNo appears, which is what
        ' the next assert rules out.
        Dim strNo = Regex.Match(strAns, "<RetPara Name=""InvoiceNo"" Value=""(\d{8})"" />").Groups(1).Value
        Assert.NotEqual("", strNo)
        ' The e-invoice service's received requests are searched for the random buyer name, so a
        ' request sent by another test is not picked up.
        Dim strSent = PageDriver.Received("EInvoice").Last(Function(s) s.Contains(strBuyer))
        ' The first fee's name goes out with a category prefix between asterisks and the second
        ' fee's name goes out without one, so the prefix depends on the fee.
        Assert.Contains("<ItemName>*运输服务*运费</ItemName><Quantity>2</Quantity><UnitPrice>50.25</UnitPrice><Amount>100.5</Amount>", strSent)
        Assert.Contains("<ItemName>装卸费</ItemName>", strSent)
        Assert.Equal(1, CInt(PageDriver.Scalar("select ServiceTransFlag from SvcInvoice where InvoiceID=@p0", id)))
        ' SaveJosn keeps the service's JSON answer, which must carry the same invoice number
        ' returned to the caller and the summed amount.
        Dim strKept = CStr(PageDriver.Scalar("select SaveJosn from SvcInvoice where InvoiceID=@p0", id))
        Assert.Contains("""invoiceNo"":""" & strNo & """", strKept)
        Assert.Contains("""totalAmount"":120.5", strKept)
    End Sub

    <Fact>
    Public Sub InvoiceTheServiceRefusesStaysUnissuedWithItsReason()
        ' With no fee lines the invoice totals zero, which the service refuses.
        Dim id = NewInvoice("购方" & Rnd.Next(100000, 999999))
        Dim strAns = Ajax("<MethodPara><OPType>-1</OPType><Para1 Value=""" & id & """/></MethodPara>")
        Assert.Contains("<IsOK>0</IsOK>", strAns)
        Assert.Contains("<RetPara Name=""ErrMsg"" Value=""开票金额必须大于零"" />", strAns)
        ' A refused invoice leaves ServiceTransFlag null rather than setting it to 1.
        Assert.Null(PageDriver.Scalar("select ServiceTransFlag from SvcInvoice where InvoiceID=@p0", id))
    End Sub

    ''' <summary>A car bill (flow number FL+tag, carrier 承运+tag) carrying an order of consignee 收货+tag+n for each n; gives its TrkCarBillID and the OrderBillIDs.</summary>
    Private Shared Function NewCarBill(ByVal strTag As String, ByVal lOrders As Integer) As Integer()
        ' Two objects are made: the carrier C+tag, which the car bill refers to by number and
        ' whose name shows up in print data and PDFs, and the customer K+tag, which each order's
        ' customer row refers to.
        PageDriver.Scalar("insert into MTObject (ObjectNo, ObjectNameC) values (@p0, @p1), (@p2, @p3)", "C" & strTag, "承运" & strTag, "K" & strTag, "客户" & strTag)
        ' Index 0 of the returned array is the car bill and indexes 1 to lOrders are the orders in
        ' creation order, so aIDs(2) is the order whose consignee ends in 2.
        Dim lCar = CInt(PageDriver.Scalar("insert into TrkCarBill (CarBillFlowNo, TruckCarrierNo) values (@p0, @p1) returning TrkCarBillID", "FL" & strTag, "C" & strTag))
        Dim aIDs As New List(Of Integer) From {lCar}
        For n = 1 To lOrders
            ' Each order gets its own shipper row, and the n suffix on every value lets its print
            ' row or PDF page be told apart from the others.
            Dim lShipper = CInt(PageDriver.Scalar("insert into SvcOrderShipper (Shipper, ShipperTel, Consignee, ActConsigneeNo, ConsigneeTel) values (@p0, '021-1', @p1, @p2, @p3) returning OrderShipperID",
                "发货" & strTag & n, "收货" & strTag & n, "RC" & strTag & n, "139" & strTag & n))
            Dim lCustomer = CInt(PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values (@p0) returning OrderCustomerID", "K" & strTag))
            Dim lOrder = CInt(PageDriver.Scalar("insert into SvcOrderBill (OBLInnerType, OrderShipperID, OrderCustomerID, OrderBillCode) values (182, @p0, @p1, @p2) returning OrderBillID", lShipper, lCustomer, "OB" & strTag & n))
            ' TrkTransBill is the link by which the print data and the pick-up notice find the car
            ' bill's orders.
            PageDriver.Scalar("insert into TrkTransBill (TrkCarBillID, OrderBillID) values (@p0, @p1)", lCar, lOrder)
            aIDs.Add(lOrder)
        Next
        Return aIDs.ToArray()
    End Function

    <Fact>
    Public Sub GetDataPrintAnswersThePrintDataOfTheRecordAndCondition()
        Dim strTag = Rnd.Next(100000, 999999).ToString()
        Dim aIDs = NewCarBill(strTag, 2)
        ' The extra SQL condition is URL-escaped, UTF-8 encoded and Base64'd, and on the next line
        ' it is escaped again because Base64 can contain +, / and =.
        Dim strCond = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(Uri.EscapeDataString(" And SvcOrderBill.OrderBillID=" & aIDs(2))))
        Dim d = PageDriver.Login()
        d.Open("GetDataPrint.aspx?PrtType=510&PrtTempletIdx=510&PrtMainKey=" & aIDs(0) & "&PrtAttSQL=" & Uri.EscapeDataString(strCond))
        Assert.Contains("<PrintData PrtType=""510"" PrtTempletIdx=""510"" MainKey=""" & aIDs(0) & """><Row><CarBillFlowNo>FL" & strTag & "</CarBillFlowNo><ObjTruckCarrierNo>承运" & strTag & "</ObjTruckCarrierNo>", d.Html)
        Assert.Contains("<Consignee>收货" & strTag & "2</Consignee>", d.Html)
        Assert.DoesNotContain("收货" & strTag & "1", d.Html)
        ' Without PrtAttSQL every order on the car bill is printed, giving one Row for each of the
        ' two orders.
        d.Open("GetDataPrint.aspx?PrtType=510&PrtTempletIdx=510&PrtMainKey=" & aIDs(0))
        Assert.Equal(2, Regex.Matches(d.Html, "<Row>").Count)
    End Sub

    <Fact>
    Public Sub PickUpNoticeIsAPdfPageForEachOrderOfTheCarBill()
        Dim strTag = Rnd.Next(100000, 999999).ToString()
        Dim aIDs = NewCarBill(strTag, 2)
        Dim aPdf = PageDriver.Login().Download("TMSOrderPickUpNotice.aspx?TrkCarBillID=" & aIDs(0))
        Using oPdf = UglyToad.PdfPig.PdfDocument.Open(aPdf)
            Dim aPages = oPdf.GetPages().Select(Function(p) p.Text).ToList()
            Assert.Equal(2, aPages.Count)
            For n = 1 To 2
                ' Single fails unless exactly one page names this consignee, so each order has its
                ' own page.
                Dim strPage = aPages.Single(Function(t) t.Contains("收货" & strTag & n))
                For Each strText In {"FL" & strTag, "承运" & strTag, "发货" & strTag & n, "RC" & strTag & n, "139" & strTag & n}
                    Assert.Contains(strText, strPage)
                Next
            Next
        End Using
        ' A car bill with no orders has no PDF to send; the page answers without an error.
        PageDriver.Login().Open("TMSOrderPickUpNotice.aspx?TrkCarBillID=0")
    End Sub

    <Fact>
    Public Sub HandheldOrderScanPagesOpenFromTheirLinksAndSaveTheSteps()
        Dim strTag = Rnd.Next(100000, 999999).ToString()
        Dim lCustomer = CInt(PageDriver.Scalar("insert into SvcOrderCustomer (CustomerNo) values (@p0) returning OrderCustomerID", "K" & strTag))
        ' The operate row starts with an empty step-11 note and no step flags; the posts below
        ' fill it in.
        Dim lOper = CInt(PageDriver.Scalar("insert into SvcOrderOperate (Op11Note) values ('') returning OrderOperateID"))
        Dim lTruck = CInt(PageDriver.Scalar("insert into SvcOrderTruck (TrkQtyCount, DeliveryDestination) values (12, @p0) returning OrderTruckID", "目的" & strTag))
        Dim lOrder = CInt(PageDriver.Scalar("insert into SvcOrderBill (OrderBillCode, OrderCustomerID, OrderOperateID, OrderTruckID, ShippingDate) values (@p0, @p1, @p2, @p3, '2024-05-06') returning OrderBillID", "OB" & strTag, lCustomer, lOper, lTruck))
        Dim lPrc = CInt(PageDriver.Scalar("insert into SvcOrderProcess (OrderBillID, WorkCode) values (@p0, @p1) returning OrderProcessID", lOrder, "W" & strTag))
        Dim d = PageDriver.Login()
        ' The UID is the handheld user, and it must later appear as Op11PersonNo on the saved
        ' step.
        d.Open("WMSHandle/HandleMainTMS.aspx?UID=D" & strTag)
        ' The href is taken from HTML, where & is written &amp;, so it is unescaped before being
        ' opened.
        d.Open(Regex.Match(d.Html, "id=""lnkProcess"" href=""([^""]+)""").Groups(1).Value.Replace("&amp;", "&"))
        Assert.Contains("/WMSHandle/ScanOrderProcess.aspx?UID=D" & strTag, d.Url)
        d.Open("WMSHandle/ScanOrderProcess.aspx?UID=D" & strTag & "&OrderBillID=" & lOrder)
        Assert.Equal("OB" & strTag, d.Value("txtOrderBillCode"))
        Assert.Equal("目的" & strTag, d.Value("txtDeliveryDestination"))
        Assert.Equal("12", d.Value("nmTrkQtyCount"))
        ' The page's link to the process record must carry both the process and the order IDs.
        Assert.Contains("/WMSHandle/ScanOrderProcessRec.aspx?OrderProcessID=" & lPrc & "&OrderBillID=" & lOrder, d.Html.Replace("&amp;", "&"))

        d.Open("WMSHandle/ScanOrderOperateList.aspx?UID=D" & strTag & "&OrderBillID=" & lOrder)
        ' The operate record link is an absolute URL found only after HTML-decoding the page.
        Dim strRec = Regex.Match(WebUtility.HtmlDecode(d.Html), "http://[^""]*/WMSHandle/ScanOrderOperateRec\.aspx\?[^""]*").Value
        d.Open(strRec)
        Assert.Equal("K" & strTag, d.Value("mtCustomerNo"))
        ' Posting ImageButton1.x and .y acts as a click on image button 1, which saves step 11
        ' with its note.
        d.Post("", PageDriver.Fields("txtOp11Note", "提" & strTag, "ImageButton1.x", "1", "ImageButton1.y", "1"))
        ' The record is reopened so that the second post goes from a fresh form, acting as a click
        ' on button 3.
        d.Open(strRec)
        d.Post("", PageDriver.Fields("txtOp13Note", "到" & strTag, "ImageButton3.x", "1", "ImageButton3.y", "1"))
        ' Op11Date later than 2000 shows a date was stamped, and step 12 must still be unset,
        ' because only buttons 1 and 3 were clicked.
        Assert.Equal(1L, PageDriver.Scalar("select count(*) from SvcOrderOperate where OrderOperateID=@p0 and Op11Flag=1 and Op11Note=@p1 and Op11PersonNo=@p2 and Op11Date > '2000-01-01' and Op13Flag=1 and Op13Note=@p3 and coalesce(Op12Flag, 0)=0",
            lOper, "提" & strTag, "D" & strTag, "到" & strTag))
        d.Open(strRec)
        Assert.Equal("提" & strTag, d.Value("txtOp11Note"))
        ' Once step 11 is saved, its button is no longer offered and the note shows as saved,
        ' while button 2 still is.
        Assert.DoesNotContain("ImageButton1", d.Html)
        Assert.Contains("ImageButton2", d.Html)
    End Sub

    <Fact>
    Public Sub PickUpNoticeForMailingOfTwoOrdersIsAPdfPageForEach()
        Dim strTag = Rnd.Next(100000, 999999).ToString()
        Dim aIDs = NewCarBill(strTag, 2)
        ' With SendMail=1 the page still answers the PDF, with one page per order.
        Using oPdf = UglyToad.PdfPig.PdfDocument.Open(PageDriver.Login().Download("TMSOrderPickUpNotice.aspx?SendMail=1&TrkCarBillID=" & aIDs(0)))
            Dim aPages = oPdf.GetPages().Select(Function(p) p.Text).ToList()
            Assert.Equal(2, aPages.Count)
            Assert.Contains("发货" & strTag & "1", aPages.Single(Function(t) t.Contains("收货" & strTag & "1")))
            Assert.Contains("发货" & strTag & "2", aPages.Single(Function(t) t.Contains("收货" & strTag & "2")))
        End Using
    End Sub
End Class
