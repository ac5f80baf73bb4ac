Imports System.Reflection

''' <summary>
''' The debug log that the command line /DEBUG starts beside the program.
''' </summary>
Public Class DebugLogTests

    <Fact>
    Public Sub TheLogHoldsThePrintedLinesOfEveryThread()
        PGE.Debug.doInitialize()
        PGE.Debug.print("loaded {0} photos", 2)
        Dim worker As New Threading.Thread(Sub() PGE.Debug.print("refreshMarker brace{1}.jpg to active=True"))
        worker.Start()
        worker.Join()

        Dim logFile As String = GetType(PGE.Debug).GetMethod("getDebugFile", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        Using reader As New StreamReader(New FileStream(logFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Dim lines As String() = reader.ReadToEnd.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal("* Photo GPS Extract LogFile *", lines(0))
            Assert.EndsWith("loaded 2 photos", lines(1))
            Assert.EndsWith("refreshMarker brace{1}.jpg to active=True", lines(2))
        End Using
    End Sub

End Class
