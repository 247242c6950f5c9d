' Runs the GPS-receiver stand-in (GPSRecv.vb) on its own: GPSRecv [port (8095)]; prints each request.
Module Program
    Sub Main(ByVal args As String())
        Dim oRecv As New ObneNiaStubs.GPSRecv(If(args.Length > 0, CInt(args(0)), 8095))
        oRecv.Start()
        Console.WriteLine("GPS receiver stand-in on 127.0.0.1:" & If(args.Length > 0, args(0), "8095"))
        Dim n As Integer = 0
        Do
            Threading.Thread.Sleep(500)
            SyncLock oRecv.Requests
                Do While n < oRecv.Requests.Count
                    Console.WriteLine(oRecv.Requests(n).ToString()) : n += 1
                Loop
            End SyncLock
        Loop
    End Sub
End Module
