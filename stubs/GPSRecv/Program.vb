' Runs the GPS-receiver stand-in (GPSRecv.vb): GPSRecv [port (8095)] [folder for the requests].
Module Program
    Sub Main(ByVal args As String())
        Dim lPort As Integer = If(args.Length > 0, CInt(args(0)), 8095)
        Dim oRecv As New ObneNiaStubs.GPSRecv(lPort, If(args.Length > 1, args(1), ""))
        oRecv.Start()
        Console.WriteLine("GPS receiver stand-in on 127.0.0.1:" & lPort)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
