' A stand-in for the Nominatim search and the update server (see WebServer.vb).
' Usage: mono WebServices.exe [port] [folder] [places file]
'   port        default 8090
'   folder      the files served by every path but /search, default www beside this program
'   places file name;latitude;longitude a line, default places.txt beside this program
Module Program
    Sub Main(args As String())
        Dim appPath As String = AppDomain.CurrentDomain.BaseDirectory
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8090)
        Dim folder As String = If(args.Length > 1, args(1), IO.Path.Combine(appPath, "www"))
        Dim places As String = If(args.Length > 2, args(2), IO.Path.Combine(appPath, "places.txt"))

        Dim server As New WebServer(port, folder, places)
        server.Start()
        Console.WriteLine("Listening on http://127.0.0.1:{0}/ (files of {1}, places of {2})", port, folder, places)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
