' Stored list-button code, the e-invoice call, print templates and the pick-up notice PDF, and the handheld
' order scan pages, driven through the running site.
Public Class ScriptPrintTests
    Private Shared ReadOnly Rnd As New Random()

    ''' <summary>Posts an Ajax request (MethodPara XML) to sysBRIVEVIOOperate and gives its answer.</summary>
    Private Shared Function Ajax(ByVal strBody As String) As String
        Using oClient As New HttpClient()
            Dim strUrl As String = If(Environment.GetEnvironmentVariable("OBNENIA_URL"), "http://127.0.0.1:8080/") & "sysBRIVEVIOOperate.aspx"
            Return oClient.PostAsync(strUrl, New StringContent(strBody, Text.Encoding.UTF8, "text/xml")).Result.Content.ReadAsStringAsync().Result
        End Using
    End Function

    ''' <summary>Saves a list button with the given server code through SysFormListBtnRec; gives its FormListBtnID.</summary>
    Private Shared Function SaveButton(ByVal d As PageDriver, ByVal strInnerIdx As String, ByVal strCode As String) As Integer
        Dim n As String = "btn" & Rnd.Next(100000, 999999)
        d.Open("SysFormListBtnRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("nmFormListIndex", "9001", "nmInnerIdx", strInnerIdx, "txtBtnName", n, "txtServerBody", strCode))
        Return CInt(PageDriver.Scalar("select FormListBtnID from SysFormListBtn where BtnName=@p0", n))
    End Function

    <Fact>
    Public Sub ListButtonCodeRunsOnThePostedParameters()
        Dim d = PageDriver.Login()
        Dim id = SaveButton(d, "0", "objInfo(0).AddRetPara(""Total"", CStr(Val(objPara(0)) * Val(objPara(1))) & objPara(2))")
        Dim strAns = Ajax("<MethodPara><OPType>" & id & "</OPType><Para1 Value=""2.5""/><Para2 Value=""3""/><Para3 Value=""件""/></MethodPara>")
        Assert.Contains("<IsOK>1</IsOK>", strAns)
        Assert.Contains("<RetPara Name=""Total"" Value=""7.5件"" />", strAns)
    End Sub

    <Fact>
    Public Sub ListButtonCodeIsFoundByItsInnerIndexAndItsFaultsAreAnswered()
        Dim d = PageDriver.Login()
        Dim lInner As Integer = Rnd.Next(800000, 899999)
        SaveButton(d, lInner.ToString(), "If Val(objPara(0)) < 0 Then Return False" & vbCrLf & "objInfo(0).AddRetPara(""Sq"", CStr(Val(objPara(0)) ^ 2))" & vbCrLf & "If Val(objPara(0)) = 0 Then Throw New ArgumentException(""zero"")")
        Assert.Contains("<RetPara Name=""Sq"" Value=""16"" />", Ajax("<MethodPara><OPType>" & lInner & "</OPType><AjaxType>1</AjaxType><Para1 Value=""4""/></MethodPara>"))
        Assert.Contains("执行动态代码错误!", Ajax("<MethodPara><OPType>" & lInner & "</OPType><AjaxType>1</AjaxType><Para1 Value=""-1""/></MethodPara>"))
        Assert.Contains("错误：zero", Ajax("<MethodPara><OPType>" & lInner & "</OPType><AjaxType>1</AjaxType><Para1 Value=""0""/></MethodPara>"))
        Dim idBad = SaveButton(d, "0", "Dim x As = 1")
        Assert.Contains("执行动态代码错误!", Ajax("<MethodPara><OPType>" & idBad & "</OPType></MethodPara>"))
    End Sub

    ''' <summary>A new invoice of buyer strBuyer with the given fee lines (print name, quantity, unit price); gives its InvoiceID.</summary>
    Private Shared Function NewInvoice(ByVal strBuyer As String, ParamArray aLines() As Object) As Integer
        Dim id = CInt(PageDriver.Scalar("insert into SvcInvoice (ObjectName, InvoiceDate, InvoiceCode) values (@p0, '2024-03-05', @p1) returning InvoiceID", strBuyer, "INV" & Rnd.Next(100000, 999999)))
        For i = 0 To aLines.Length - 1 Step 3
            PageDriver.Scalar("insert into SvcInvoiceFee (InvoiceID, PrintFeeName, Unit, UnitPrice, FeeAmount) values (@p0, @p1, @p2, @p3, @p2 * @p3)", id, aLines(i), CDec(aLines(i + 1)), CDec(aLines(i + 2)))
        Next
        Return id
    End Function

    <Fact>
    Public Sub InvoiceIsIssuedThroughTheEInvoiceServiceAndItsAnswerKept()
        Dim strBuyer = "购方" & Rnd.Next(100000, 999999)
        Dim id = NewInvoice(strBuyer, "运费", 2D, 50.25D, "装卸费", 1D, 20D)
        Dim strAns = Ajax("<MethodPara><OPType>-1</OPType><Para1 Value=""" & id & """/></MethodPara>")
        Assert.Contains("<IsOK>1</IsOK>", strAns)
        Dim strNo = Regex.Match(strAns, "<RetPara Name=""InvoiceNo"" Value=""(\d{8})"" />").Groups(1).Value
        Assert.NotEqual("", strNo)
        Dim strSent = PageDriver.Received("EInvoice").Last(Function(s) s.Contains(strBuyer))
        Assert.Contains("<ItemName>*运输服务*运费</ItemName><Quantity>2</Quantity><UnitPrice>50.25</UnitPrice><Amount>100.5</Amount>", strSent)
        Assert.Contains("<ItemName>装卸费</ItemName>", strSent)
        Assert.Equal(1, CInt(PageDriver.Scalar("select ServiceTransFlag from SvcInvoice where InvoiceID=@p0", id)))
        Dim strKept = CStr(PageDriver.Scalar("select SaveJosn from SvcInvoice where InvoiceID=@p0", id))
        Assert.Contains("""invoiceNo"":""" & strNo & """", strKept)
        Assert.Contains("""totalAmount"":120.5", strKept)
    End Sub

    <Fact>
    Public Sub InvoiceTheServiceRefusesStaysUnissuedWithItsReason()
        Dim id = NewInvoice("购方" & Rnd.Next(100000, 999999))
        Dim strAns = Ajax("<MethodPara><OPType>-1</OPType><Para1 Value=""" & id & """/></MethodPara>")
        Assert.Contains("<IsOK>0</IsOK>", strAns)
        Assert.Contains("<RetPara Name=""ErrMsg"" Value=""开票金额必须大于零"" />", strAns)
        Assert.Null(PageDriver.Scalar("select ServiceTransFlag from SvcInvoice where InvoiceID=@p0", id))
    End Sub
End Class
