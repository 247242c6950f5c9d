' Faults of the shared base, controls, settings and views, each seen through a page that uses it.
Public Class BaseFaultsTests
    Private Shared Function Code(ByVal prefix As String) As String
        Return prefix & New Random().Next(100000, 999999)
    End Function

    <Fact>
    Public Sub AnOutSaleEditedWithStatus2IsUpdatedInPlace()
        Dim n = Code("OE"), d = PageDriver.Login()
        d.Open("WMSOutSaleRec.aspx")
        d.Post("BtnSave", PageDriver.Fields("txtOutSaleNote", n))
        Dim k = CInt(PageDriver.Scalar("select OutSaleID from WMSOPOutSale where OutSaleNote=@p0", n))
        d.Post("BtnSave", PageDriver.Fields("txtOutSaleNote", n & "b", "txtCustomerToCode", "T2"))
        Assert.Equal(1L, CLng(PageDriver.Scalar("select count(*) from WMSOPOutSale where OutSaleID=@p0 and OutSaleNote=@p1 and CustomerToCode='T2'", k, n & "b")))
        Assert.Equal(n & "b", d.Value("txtOutSaleNote"))
    End Sub

    <Fact>
    Public Sub AContactOpenedForEditingIsUpdatedNotInsertedAgain()
        Dim d = PageDriver.Login(), obj = Code("O")
        Dim id = CInt(PageDriver.Scalar("insert into TsObjAddress (ObjectNo, AddressName) values (@p0, @p0) returning ObjAddressID", obj))
        d.Open("TsObjAddressReccontact.aspx?OBLID=" & id)
        d.Post("BtnSave", PageDriver.Fields("txtContactName", "李四", "txtContactTel", "021-1"))
        Dim c = CInt(PageDriver.Scalar("select AddressContact from TsObjAddress where ObjAddressID=@p0", id))
        d.Open($"TsObjAddressReccontact.aspx?OBLID={id}&MainKey={c}")
        Assert.Equal("021-1", d.Value("txtContactTel"))
        d.Post("BtnSave", PageDriver.Fields("txtContactTel", "021-2"))
        Assert.Equal("021-2", CStr(PageDriver.Scalar("select ContactTel from TsObjAddressContact where TsObjAddressContactID=@p0 and ContactName='李四'", c)))
    End Sub
End Class
