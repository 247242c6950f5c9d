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
End Class
