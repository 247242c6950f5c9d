' Runs the WeChat API stand-in (WeiXinApi.vb) on its own: WeiXin [port (8091)] [folder for the messages].
Module Program
    Sub Main(ByVal args As String())
        Dim lPort As Integer = If(args.Length > 0, CInt(args(0)), 8091)
        Dim oApi As New ObneNiaStubs.WeiXinApi(lPort, If(args.Length > 1, args(1), ""))
        oApi.Start()
        Console.WriteLine("WeChat API stand-in on 127.0.0.1:" & lPort)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
