' Freight orders: a job's change record and status, its containers, voyages, trucking, warehouse receipts and bookings,
' each entered through its page on the running site and read back from the database.
Public Class FreightOrderTests
    Private Shared ReadOnly Rnd As New Random()

    Private Shared Function Q(ByVal sql As String, ParamArray args() As Object) As Object
        Return PageDriver.Scalar(sql, args)
    End Function

    Private Shared Function Code(ByVal head As String) As String
        Return head & Rnd.Next(100000, 999999).ToString()
    End Function

    <Fact>
    Public Sub FMSHBLChangeRecAllowsAClosedJobToChangeAndMakesAReturnedJobLive()
        Dim d = PageDriver.Login()
        Dim j = Code("JOB")
        Dim h = CInt(Q("insert into SvcHBill (MasterCode, MBLCloseFlag, ReturnFlag) values (@p0, 1, 1) returning HBillID", j))
        d.Open("FMSHBLChangeRec.aspx?MainKey=" & h)
        Assert.Equal(j, d.Value("txtMasterCode"))
        d.Post("BtnSave", PageDriver.Fields("txtVessleName", "COSCO"))
        Assert.Contains("请先允许改单", d.Html)
        Assert.Equal("", CStr(If(Q("select coalesce(VessleName,'') from SvcHBill where HBillID=@p0", h), "")))
        d.Post("BtnAllowOrder")
        Assert.Equal(0, CInt(Q("select MBLCloseFlag from SvcHBill where HBillID=@p0 and LatestPersonNo='admin'", h)))
        d.Post("BtnSave", PageDriver.Fields("txtVessleName", "COSCO", "nmPreQty", "12", "mtLoadingPortNo", "CNSHA"))
        Assert.Equal(12D, CDec(Q("select PreQty from SvcHBill where HBillID=@p0 and VessleName='COSCO'", h)))
        Assert.Equal("CNSHA", CStr(Q("select p.LoadingPortNo from SvcHBill h join SvcOrderPort p on p.OrderPortID=h.OrderPortID where h.HBillID=@p0", h)))
        Assert.Equal("1", d.Value("ctReturnFlag"))
        d.Post("BtnLiveOrder")
        Assert.Equal(0, CInt(Q("select ReturnFlag from SvcHBill where HBillID=@p0", h)))
        Assert.Equal("0", d.Value("ctReturnFlag"))
        Assert.Equal("COSCO", d.Value("txtVessleName"))
    End Sub
    <Fact>
    Public Sub FMSJOBStatusTypeSetsAJobsStepsOnlyOnItsOrderAndWithConfirmedPayables()
        Dim d = PageDriver.Login()
        Dim h = CInt(Q("insert into SvcHBill (MasterCode, FinFlag, PlanFlag) values (@p0, 0, 0) returning HBillID", Code("JOB")))
        d.Open("FMSJOBStatusType.aspx?MainKey=" & h)
        d.Post("BtnSave", PageDriver.Fields("ctPlanFlag", "1"))
        Assert.Contains("还没有挂主单", d.Html)
        Dim o = CInt(Q("insert into SvcOrderBill (OrderBillCode) values ('OB') returning OrderBillID"))
        Q("update SvcHBill set OrderBillID=@p1 where HBillID=@p0", h, o)
        d.Post("BtnSave", PageDriver.Fields("ctPlanFlag", "1", "ctFinFlag", "1"))
        Assert.Contains("应付没有相应的条目", d.Html)
        Q("insert into SvcAccount (HBillID, CreditDebitType, ConfirmFlag) values (@p0, 0, 0)", h)
        d.Post("BtnSave", PageDriver.Fields("ctPlanFlag", "1", "ctFinFlag", "1"))
        Assert.Contains("未确认的条目", d.Html)
        Assert.Equal(0, CInt(Q("select PlanFlag from SvcHBill where HBillID=@p0", h)))
        Q("update SvcAccount set ConfirmFlag=1 where HBillID=@p0", h)
        d.Post("BtnSave", PageDriver.Fields("ctPlanFlag", "1", "ctFinFlag", "1"))
        Assert.Equal(6, CInt(Q("select StatusHBillType from SvcHBill where HBillID=@p0 and PlanFlag=1 and FinFlag=1", h)))
        Assert.Equal(6, CInt(Q("select StatusOrderBillType from SvcOrderBill where OrderBillID=@p0", o)))
        d.Open("FMSJOBStatusType.aspx?MainKey=" & h)
        Assert.Equal("6", d.Value("ctStatusHBillType"))
    End Sub

    <Fact>
    Public Sub FMSJOBStatusTypeImHJRefusesToTakeBackTheFinanceStepOfAJobClosedMeanwhile()
        Dim d = PageDriver.Login()
        Dim h = CInt(Q("insert into SvcHBill (MasterCode, FinFlag, MBLCloseFlag, OrderBillID) values (@p0, 1, 0, 1) returning HBillID", Code("JOB")))
        d.Open("FMSJOBStatusTypeImHJ.aspx?MainKey=" & h)
        Q("update SvcHBill set MBLCloseFlag=1 where HBillID=@p0", h)
        d.Post("BtnSave", PageDriver.Fields("ctFinFlag", "0", "ctOverFlag", "1"))
        Assert.Contains("该分单已锁单", d.Html)
        Assert.Equal(0, CInt(Q("select coalesce(OverFlag,0) from SvcHBill where HBillID=@p0 and FinFlag=1", h)))
        Assert.Matches("name=""ctFinFlag""[^>]*disabled", d.Open("FMSJOBStatusTypeImHJ.aspx?MainKey=" & h))
    End Sub
    Private Shared Function ContainerType(ByVal tare As Integer) As String
        Dim t = Code("T")
        Q("insert into MTContainerType (ContainerTypeNo, ConWeight, ConInnerType) values (@p0, @p1, 0)", t, tare)
        Return t
    End Function

    <Fact>
    Public Sub OBLAERecSavesAnAirExportMasterBillWithItsPartsAndRefusesARepeatedOrStaleOne()
        Dim d = PageDriver.Login()
        Dim dr = (Rnd.Next(1000000, 9999999) * 10).ToString()
        d.Open("OBLAERec.aspx")
        Assert.Equal("1", d.Value("cAirSeaType"))
        d.Post("BtnSave", PageDriver.Fields("txtDRCode", dr, "mtLoadingPortNo", "PVG", "txtShipper", "上海某厂", "nmPreWT", "80", "mtVessleNo", "MU551"))
        Dim k = CInt(Q("select OrderBillID from SvcOrderBill where DRCode=@p0 and AirSeaType=1 and ImExType=0 and PreWT=80", dr))
        Assert.Contains("MainKey=" & k, d.Url)
        Assert.Equal("上海某厂", d.Value("txtShipper"))
        Assert.Equal("PVG", d.Value("mtLoadingPortNo"))
        Assert.Equal("航名从改为MU551", CStr(Q("select LogNote from SvcOrderBillLog where OrderBillID=@p0", k)))
        d.Post("BtnSave", PageDriver.Fields("txtCargoName", "配件"))
        Assert.Equal("配件", CStr(Q("select s.CargoName from SvcOrderBill b join SvcOrderShipper s on s.OrderShipperID=b.OrderShipperID where b.OrderBillID=@p0", k)))
        Q("update SvcOrderBill set EditTimeStamp=EditTimeStamp+1 where OrderBillID=@p0", k)
        d.Post("BtnSave", PageDriver.Fields("txtCargoName", "旧页"))
        Assert.Contains("页面过期", d.Html)
        d.Open("OBLAERec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtDRCode", dr))
        Assert.Contains("已存在", d.Html)
        Assert.Equal(1L, CLng(Q("select count(*) from SvcOrderBill where DRCode=@p0", dr)))
    End Sub

    <Fact>
    Public Sub CargoGoodsKeepsOneVoyageOfEachLegOfAnOrder()
        Dim d = PageDriver.Login()
        Dim o = CInt(Q("insert into SvcOrderBill (OrderBillCode) values ('OB') returning OrderBillID"))
        d.Open("CargoGoods.aspx?OrderBillID=" & o)
        d.Post("BtnSave", PageDriver.Fields("txtVessleName", "EVER GIVEN", "txtVoyageNumber", "021E", "ctVoyageType", "0", "dtArriveDate", "2026-07-01"))
        Dim k = CInt(Q("select FlightInfoID from SvcOrderFlightInfo where OrderBillID=@p0 and VoyageType=0 and VoyageNumber='021E'", o))
        Assert.Contains("MainKey=" & k, d.Url)
        Assert.Equal("EVER GIVEN", d.Value("txtVessleName"))
        d.Post("BtnSave", PageDriver.Fields("ctVoyageSituation", "1"))
        Assert.Equal(1, CInt(Q("select VoyageSituation from SvcOrderFlightInfo where FlightInfoID=@p0 and LatestPersonNo='admin'", k)))
        d.Open("CargoGoods.aspx?OrderBillID=" & o)
        d.Post("BtnSave", PageDriver.Fields("txtVoyageNumber", "022E", "ctVoyageType", "0"))
        Assert.Contains("已有此类航程信息", d.Html)
        d.Post("BtnSave", PageDriver.Fields("txtVoyageNumber", "7W", "ctVoyageType", "1"))
        Assert.Equal(2L, CLng(Q("select count(*) from SvcOrderFlightInfo where OrderBillID=@p0", o)))
    End Sub

    <Fact>
    Public Sub FMSJOBSeaOrderDrawsTheSheetsOfSeaImportJobsAndFMSATDlDateRecLetsTheirOrderSail()
        Dim d = PageDriver.Login()
        Dim o = CInt(Q("insert into SvcOrderBill (OrderBillCode) values ('OB') returning OrderBillID"))
        Dim h1 = CInt(Q("insert into SvcHBill (OrderBillID, AirSeaType, ImExType, ChFlag) values (@p0, 0, 1, 0) returning HBillID", o))
        Dim h2 = CInt(Q("insert into SvcHBill (OrderBillID, AirSeaType, ImExType, ChFlag) values (@p0, 0, 1, 0) returning HBillID", o))
        Dim air = CInt(Q("insert into SvcHBill (AirSeaType, ImExType) values (1, 1) returning HBillID"))
        Assert.Contains("不是海运进口数据", d.Open("FMSJOBSeaOrder.aspx?MainKey=" & h1 & "," & air))
        d.Open("FMSATDlDateRec.aspx?MainKey=" & o)
        Assert.Contains("请先将分单进行抽单操作", d.Html)
        d.Open("FMSJOBSeaOrder.aspx?MainKey=" & h1 & "," & h2)
        d.Post("BtnSave", PageDriver.Fields("dtCDDate", "2026-04-02"))
        Assert.Contains("Save Successfully!", d.Html)
        Assert.Equal(2L, CLng(Q("select count(*) from SvcHBill where OrderBillID=@p0 and ChFlag=1 and ChDate='2026-04-02' and ChPerNo='admin'", o)))
        Assert.Contains("已有抽单时间", d.Open("FMSJOBSeaOrder.aspx?MainKey=" & h1))
        d.Open("FMSATDlDateRec.aspx?MainKey=" & o)
        d.Post("BtnSave", PageDriver.Fields("dtATDDate", ""))
        Assert.Contains("日期不能为空", d.Html)
        d.Post("BtnSave", PageDriver.Fields("dtATDDate", "2026-04-05"))
        Assert.Contains("Save Successfully!", d.Html)
        Assert.Equal(New Date(2026, 4, 5), CDate(Q("select ShippingDate from SvcOrderBill where OrderBillID=@p0 and ATDDate='2026-04-05'", o)))
        Assert.Equal(2L, CLng(Q("select count(*) from SvcHBill where OrderBillID=@p0 and ETDDate='2026-04-05'", o)))
        d.Open("FMSATDlDateRec.aspx?type=1&MainKey=" & o)
        Assert.Equal("2026-04-05", d.Value("dtATDDate"))
    End Sub

    <Fact>
    Public Sub FMSTESprocessShowsTheStepsOfAJobLocked()
        Dim d = PageDriver.Login()
        Dim cu = CInt(Q("insert into SvcOrderCustom (CustomRateFlag) values (1) returning OrderCustomID"))
        Dim st = CInt(Q("insert into SvcOrderStock (StockOutFlag, StockOutPerNo) values (1, 'W1') returning OrderStockID"))
        Dim h = CInt(Q("insert into SvcHBill (OrderCustomID, OrderStockID, ChFlag, ChPerNo, StatusHBillType) values (@p0, @p1, 1, 'E7', 2) returning HBillID", cu, st))
        d.Open("FMSTESprocess.aspx?MainKey=" & h)
        Assert.Matches("name=""ctChFlag""[^>]*disabled", d.Html)
        Assert.Matches("name=""mtChPerNo""[^>]*value=""E7""|value=""E7""[^>]*name=""mtChPerNo""", d.Html)
        Assert.Matches("name=""mtStockOutPerNo""[^>]*value=""W1""|value=""W1""[^>]*name=""mtStockOutPerNo""", d.Html)
        Assert.Matches("<option value=""1"" selected=""selected"">是</option>", Regex.Match(d.Html, "name=""ctCustomRateFlag"".*?</select>", RegexOptions.Singleline).Value)
    End Sub
End Class
