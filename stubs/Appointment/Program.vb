' Runs the appointment API stand-in (AppointmentApi.vb): Appointment [port (8093)] [folder for the requests].
Module Program
    Sub Main(ByVal args As String())
        Dim lPort As Integer = If(args.Length > 0, CInt(args(0)), 8093)
        Dim oApi As New ObneNiaStubs.AppointmentApi(lPort, If(args.Length > 1, args(1), ""))
        oApi.Start()
        Console.WriteLine("Appointment API stand-in on 127.0.0.1:" & lPort)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
