' Stand-in for an OSAI CNC: runs the OPENcontrol SOAP service of OpenControlServer standalone.
' mono OpenControlCnc.exe [state-file] [url]   (defaults: OpenControlCnc.state.xml next to the exe, http://127.0.0.1:8080/)
Module Program

    Sub Main(args As String())
        Dim file As String = If(args.Length > 0, args(0), CncState.DefaultFile())
        Dim url As String = If(args.Length > 1, args(1), OpenControlServer.DEFAULT_URL)
        Dim server As New OpenControlServer(CncState.Load(file), url) With {.Log = Console.Out}
        server.Start()
        Console.WriteLine("OPENcontrol CNC stand-in on {0} (state {1}); stop with Ctrl+C", url, file)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
