' Truck orders: the order and its cargo items, the quantities the cars sign and unload, the
' monthly report engine and the list handler, the appointment stand-in.
Public Class TruckOrderTests
    Private Shared Function NewId(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function

    <Fact>
    Public Sub OrderRecSavesAnOrderWithItsPartsAndOpensItAgain()
        Dim d = PageDriver.Login()
        d.Open("TMS/TMSOrderRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtSubOderBillCode", "SUB-1", "mtCustomerNo", "C-TRK1", "txtShipper", "嘉兴仓库路1号",
                                            "txtConsignee", "上海浦东2号", "nmCargoItemWT", "12.5", "nmCargoItemQty", "10", "mtLoadCityNo", "JX"))
        Assert.Contains("新增成功", d.Html)
        Dim o As Integer = CInt(Regex.Match(d.Url, "MainKey=(\d+)").Groups(1).Value)
        Assert.Equal("SUB-1", d.Value("txtSubOderBillCode"))
        Assert.Equal("嘉兴仓库路1号", d.Value("txtShipper"))
        Assert.Equal("12.5", d.Value("nmCargoItemWT"))
        Assert.StartsWith("TO", d.Value("txtOrderBillCode"))
        Assert.Equal(182, CInt(PageDriver.Scalar("select OBLInnerType from SvcOrderBill where OrderBillID=@p0", o)))
        Assert.Equal("C-TRK1", CStr(PageDriver.Scalar("select c.CustomerNo from SvcOrderBill b join SvcOrderCustomer c on b.OrderCustomerID=c.OrderCustomerID where b.OrderBillID=@p0", o)))
        Assert.Equal(1, CInt(PageDriver.Scalar("select OrderNode1Flag from SvcOrderNode where OrderBillID=@p0", o)))
        d.Post("BtnSave", PageDriver.Fields("txtConsignee", "上海浦东3号"))
        d.Open("TMS/TMSOrderRec.aspx?MainKey=" & o)
        Assert.Equal("上海浦东3号", d.Value("txtConsignee"))
        Assert.Equal("SUB-1", d.Value("txtSubOderBillCode"))
    End Sub
End Class
