' Runs the SMTP stand-in (SmtpSink.vb) on its own: SmtpSink [port (2525)] [folder for the mails].
Module Program
    Sub Main(ByVal args As String())
        Dim lPort As Integer = If(args.Length > 0, CInt(args(0)), 2525)
        Dim oSink As New ObneNiaStubs.SmtpSink(lPort, If(args.Length > 1, args(1), ""))
        oSink.Start()
        Console.WriteLine("SMTP stand-in on 127.0.0.1:" & lPort)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
