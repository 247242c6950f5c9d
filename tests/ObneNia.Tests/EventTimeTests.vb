' Date boxes that hold the time of an event: the time is saved, and shown again on reopening.
Public Class EventTimeTests
    ''' <summary>
    ''' Runs the SQL through the page driver and returns its single value as Integer.
    ''' </summary>
    Private Shared Function NewId(ByVal sql As String, ParamArray args() As Object) As Integer
        Return CInt(PageDriver.Scalar(sql, args))
    End Function

    <Fact>
    Public Sub EventTimesAreSavedAndShownAgainWithTheTime()
        ' This process row has no order and no driver, and the driver scan page opens it for
        ' driver D2.
        Dim k = NewId("insert into SvcOrderProcess (WorkCode) values ('W-ET') returning OrderProcessID")
        Dim o = NewId("insert into SvcOrderBill (OrderBillCode) values ('OB-ET') returning OrderBillID")
        Dim p = NewId("insert into SvcOrderProcess (OrderBillID, DriverPersonNo, WorkCode) values (@p0, 'D1', 'W-ET') returning OrderProcessID", o)
        Dim r = NewId("insert into WMSRailway (CompensatePersonNo) values ('') returning RailwayID")
        Dim b = NewId("insert into TrkCarBill (CarBillStatus, CarBillFlowNo) values (50, 'CB-ET') returning TrkCarBillID")
        ' The vessel name carries k, so each run's voyage is found by its own name.
        Dim v = "VET" & k
        Dim d = PageDriver.Login()
        Dim driver = "WMSHandle/ScanDriverOPRec.aspx?UID=D2&OrderProcessID=" & k
        ' The reopen targets are functions called only after the save. onSaved reads the URL the
        ' save landed on, and onTrace looks up the trace row that the save made for car bill b.
        Dim onDriver As Func(Of String) = Function() driver
        Dim onSaved As Func(Of String) = Function() d.Url
        Dim onTrace As Func(Of String) = Function() "TMS/TrkTraceCarBillRec.aspx?MainKey=" & NewId("select TrkTraceID from TrkTrace where TrkCarBillID=@p0", b)
        ' page, button, box, time, the stored value (@p0 = key), key, where it shows again, other fields
        Dim cases = New Object()() {
            New Object() {driver, "", "dtBeginDate", "2026-05-06 07:08", "select BeginDate from SvcOrderProcess where OrderProcessID=@p0", k, onDriver, New String() {"ImageButton2.x", "1", "ImageButton2.y", "1"}},
            New Object() {driver, "", "dtOverDate", "2026-05-06 09:10", "select OverDate from SvcOrderProcess where OrderProcessID=@p0", k, onDriver, New String() {"ImageButton3.x", "1", "ImageButton3.y", "1"}},
            New Object() {$"WMSHandle/ScanOrderProcessRec.aspx?UID=D1&OrderBillID={o}&OrderProcessID={p}", "BtnSave", "dtOverDate", "2026-08-09 10:11", "select OverDate from SvcOrderProcess where OrderProcessID=@p0", p, Nothing, New String() {"txtPrcNote", "ok"}},
            New Object() {"TMS/TMSTrainTrackInfo.aspx?RailwayID=" & r, "BtnSave", "dtTraceDate", "2021-12-01 08:30", "select TraceDate from WMSRailway where RailwayID=@p0", r, Nothing, New String() {"txtTraceNote", "已到郑州"}},
            New Object() {"TMS/TrkTraceCarBillRec.aspx?CarBillID=" & b, "BtnSave", "dtShowDate", "2021-11-02 09:15", "select ShowDate from TrkTrace where TrkCarBillID=@p0", b, onTrace, New String() {"txtTraceAddress", "G15", "ctCurrCBLStatus", "50"}},
            New Object() {"TMS/TrkAccidentRec.aspx?OrderBillID=" & o, "BtnSave", "dtAcdHappenDate", "2021-10-09 14:00", "select AcdHappenDate from TrkAccident where OrderBillID=@p0", o, onSaved, New String() {"txtAcdDescription", "压坏两箱"}},
            New Object() {"MTVslvoyageRec.aspx", "BtnSave", "dtETDDate", "2026-12-20 08:30", "select ETDDate from VslvoyagePort where VessleNameE=@p0", v, onSaved, New String() {"txtVessleNameE", v, "txtVoyage", "001E", "dtATDDate", "2026-12-20 08:30"}}}
        For Each c In cases
            ' The initializer adds the date box and its time after the case's other fields. For
            ' the first case that gives ImageButton2.x, 1, ImageButton2.y, 1, dtBeginDate and its
            ' time, and the empty button name with image coordinates posts an image-button click.
            Dim kv As New List(Of String)(DirectCast(c(7), String())) From {CStr(c(2)), CStr(c(3))}
            d.Open(CStr(c(0)))
            d.Post(CStr(c(1)), PageDriver.Fields(kv.ToArray()))
            ' The stored value is compared as a date, so only the instant counts, not its text
            ' form.
            Assert.Equal(CDate(c(3)), CDate(PageDriver.Scalar(CStr(c(4)), c(5))))
            If c(6) IsNot Nothing Then
                d.Open(DirectCast(c(6), Func(Of String))())
                ' The box shows the time with seconds, so 07:08 as posted reads back as 07:08:00.
                Assert.Equal(CStr(c(3)) & ":00", d.Value(CStr(c(2))))
            End If
        Next

        ' a notice sent at 05:06 shows that time on the handheld
        Dim m = NewId("insert into MsgMessage (MakingPersonNo, MakingDate, Substract, Content) values ('admin', '2026-03-04 05:06', 'ET', 'body') returning MessageID")
        ' The message goes to person UET, the same UID the handheld page is opened with.
        Dim t = NewId("insert into MsgToPerson (MessageID, ToPersonNo) values (@p0, 'UET') returning ToPersonID", m)
        d.Open($"WMSHandle/ScanMsgRecvRec.aspx?ToPersonID={t}&MessageID={m}&UID=UET")
        Assert.Equal("2026-03-04 05:06:00", d.Value("dtMakingDate"))
    End Sub
End Class
