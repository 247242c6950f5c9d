' Runs the e-invoice service stand-in (EInvoiceService.vb): EInvoice [port (8094)] [folder for the requests].
Module Program
    Sub Main(ByVal args As String())
        Dim lPort As Integer = If(args.Length > 0, CInt(args(0)), 8094)
        Dim oSvc As New ObneNiaStubs.EInvoiceService(lPort, If(args.Length > 1, args(1), ""))
        oSvc.Start()
        Console.WriteLine("e-invoice service stand-in on 127.0.0.1:" & lPort)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
