Imports System.ComponentModel
Imports System.Reflection
Imports WebServices

''' <summary>
''' Find Place and the update check against the stand-in of their web services (stubs/WebServices),
''' started here on a free port of 127.0.0.1 with a places file and an update folder of the test.
''' </summary>
Public Class WebServicesTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "pge-web-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly server As WebServer
    Private ReadOnly baseUrl As String

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(dir, "www", "interface"))
        File.WriteAllLines(Path.Combine(dir, "places.txt"), {
            "Frankfurt am Main, Hessen, Deutschland;50.1106444;8.6820917",
            "Frankfurt (Oder), Brandenburg, Deutschland;52.3412273;14.549452",
            "Berlin, Deutschland;52.5173885;13.3951309"})
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        server = New WebServer(port, Path.Combine(dir, "www"), Path.Combine(dir, "places.txt"))
        server.Start()
        baseUrl = "http://127.0.0.1:" & port & "/"
        PGE.My.Settings("nominatimSearchUrl") = baseUrl & "search?format=json&q="
        PGE.My.Settings("updateCheckUrl") = baseUrl & "interface/pge9_last_update.txt"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub FindPlace_ListsEveryPlaceMatchingAllWords()
        Using searcher As New frmFindCity
            Dim several = searcher.SearchAddressWithNominatim("Frankfurt")
            Assert.Equal({"Frankfurt am Main, Hessen, Deutschland", "Frankfurt (Oder), Brandenburg, Deutschland"}, several.Select(Function(r) r.displayName))

            Dim one = searcher.SearchAddressWithNominatim("frankfurt oder").Single()
            Assert.Equal(52.3412273, one.coordinates.latitude, 7)
            Assert.Equal(14.549452, one.coordinates.longitude, 7)

            Assert.Empty(searcher.SearchAddressWithNominatim("Atlantis"))
        End Using
    End Sub

    ' Runs bgUpdateChecker's own DoWork and RunWorkerCompleted handlers against the stand-in and
    ' answers the question a newer version asks with No (twice).
    <Theory>
    <InlineData("20990101", True)>
    <InlineData("20000101", False)>
    Public Sub UpdateCheck_OnlyANewerDateShowsUpdateAvailable(onlineDate As String, expected As Boolean)
        File.WriteAllText(Path.Combine(dir, "www", "interface", "pge9_last_update.txt"), onlineDate)
        Dim asked As New HashSet(Of Form)
        Using main As New frmMain, tmr As New Timer With {.Interval = 100}
            main.mnuUpdatesAreAvailable.Visible = False
            AddHandler tmr.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                        If f IsNot main AndAlso f.Visible AndAlso asked.Add(f) Then
                            f.DialogResult = DialogResult.No
                        End If
                    Next
                End Sub
            tmr.Start()
            Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
            Dim work As New DoWorkEventArgs(Nothing)
            GetType(frmMain).GetMethod("bgUpdateChecker_DoWork", flags).Invoke(main, {main.bgUpdateChecker, work})
            GetType(frmMain).GetMethod("bgUpdateChecker_RunWorkerCompleted", flags).Invoke(main, {main.bgUpdateChecker, New RunWorkerCompletedEventArgs(work.Result, Nothing, False)})

            Assert.Equal(onlineDate, work.Result)
            Assert.Equal(expected, main.mnuUpdatesAreAvailable.Available)
            Assert.Equal(If(expected, 2, 0), asked.Count)
        End Using
    End Sub
End Class
