' Runs the EDI partners' stand-in (EDIPartner.vb): EDIPartner [port (8096)] [folder for what it receives (EDIPartner)].
Module Program
    Sub Main(ByVal args As String())
        Dim lPort As Integer = If(args.Length > 0, CInt(args(0)), 8096)
        Dim oPartner As New ObneNiaStubs.EDIPartner(lPort, If(args.Length > 1, args(1), "EDIPartner"))
        oPartner.Start()
        Console.WriteLine("EDI partners stand-in on 127.0.0.1:" & lPort)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
