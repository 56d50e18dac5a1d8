' Stand-in for the art-pack site of the editor's 16colors browser (see PackServer.vb).
'   mono SixteenColorsService.exe [port] [data folder]      (port 80, data beside the exe)
' with the machine's hosts file naming 127.0.0.1 for api.sixteencolors.net and sixteencolors.net.
Public Module Program
    Public Sub Main(ByVal args() As String)
        Dim nPort As Integer = If(args.Length > 0, CInt(args(0)), 80)
        Dim sData As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        Dim server As New PackServer(sData)
        server.Start(nPort)
        Console.WriteLine("Art-pack service on 127.0.0.1:" & server.Port & " serving " & sData)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
