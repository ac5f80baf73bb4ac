Imports System.Threading

''' <summary>
''' The batch engine on a folder made here: photos with and without GPS, upper- and lower-case
''' extensions, a subfolder, an unreadable .jpg and a text file. Map files saved and loaded again.
''' </summary>
Public Class BatchExtractionTests
    Implements IDisposable

    Private ReadOnly folder As String

    Public Sub New()
        folder = Path.Combine(Path.GetTempPath(), "pge_batch_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        Dim data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "BatchExtraction")
        File.Copy(Path.Combine(data, "gps.jpg"), Path.Combine(folder, "a.jpg"))
        File.Copy(Path.Combine(data, "gps.jpg"), Path.Combine(folder, "B.JPG"))
        File.Copy(Path.Combine(data, "nogps.jpg"), Path.Combine(folder, "c.jpg"))
        File.Copy(Path.Combine(data, "gps.jpg"), Path.Combine(folder, "sub", "d.JPEG"))
        File.WriteAllText(Path.Combine(folder, "broken.jpg"), "not a photo")
        File.WriteAllText(Path.Combine(folder, "notes.txt"), "not a photo")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    Private Class Outcome
        Public completed As List(Of PhotoInfo)
        Public errors As List(Of String)
        Public withoutCoordinates As List(Of PhotoInfo)
        Public percentages As New List(Of Integer)
        Public eventsOffUiThread As Boolean
    End Class

    ''' <summary>
    ''' A message loop of its own: posts are queued and run by the thread that pumps them, as a
    ''' form's message loop does.
    ''' </summary>
    Private Class LoopContext
        Inherits SynchronizationContext
        Public ReadOnly queue As New System.Collections.Concurrent.BlockingCollection(Of Action)
        Public Overrides Sub Post(d As SendOrPostCallback, state As Object)
            queue.Add(Sub() d(state))
        End Sub
    End Class

    ''' <summary>
    ''' Runs the engine as the forms do: started on the thread whose message loop then delivers
    ''' the events.
    ''' </summary>
    Private Shared Function runEngine(engine As BatchExtractorEngine) As Outcome
        Dim result As New Outcome
        Dim failure As Exception = Nothing
        Dim finished As Boolean = False
        Dim uiThread As Integer = Thread.CurrentThread.ManagedThreadId
        Dim previous = SynchronizationContext.Current
        Dim context As New LoopContext
        AddHandler engine.percentage_changed, Sub(percentage As Integer, message As String)
                                                  result.percentages.Add(percentage)
                                                  If Thread.CurrentThread.ManagedThreadId <> uiThread Then result.eventsOffUiThread = True
                                              End Sub
        AddHandler engine.process_completed, Sub(completed As List(Of PhotoInfo), errors As List(Of String), withoutCoordinates As List(Of PhotoInfo))
                                                 result.completed = completed
                                                 result.errors = errors
                                                 result.withoutCoordinates = withoutCoordinates
                                                 If Thread.CurrentThread.ManagedThreadId <> uiThread Then result.eventsOffUiThread = True
                                                 finished = True
                                             End Sub
        AddHandler engine.process_major_error, Sub(ex As Exception)
                                                   failure = ex
                                                   finished = True
                                               End Sub
        SynchronizationContext.SetSynchronizationContext(context)
        Try
            engine.startExtraction()
            ' nothing may arrive before the loop runs
            Assert.Empty(result.percentages)
            Dim work As Action = Nothing
            Do Until finished OrElse Not context.queue.TryTake(work, 60000)
                work()
            Loop
        Finally
            SynchronizationContext.SetSynchronizationContext(previous)
        End Try
        If failure IsNot Nothing Then Throw New Exception("engine failed", failure)
        Assert.True(finished, "the engine did not finish")
        Return result
    End Function

    Private Shared Function names(photos As List(Of PhotoInfo)) As String()
        Return photos.Select(Function(p) Path.GetFileName(p.FileName)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub MapLoaderReadsFolderWithSubfoldersAndSplitsByLocation()
        Dim engine As New BatchExtractorEngine(folder, True)
        engine.singleResultMode = False
        Dim result = runEngine(engine)

        Assert.Equal({"B.JPG", "a.jpg", "d.JPEG"}, names(result.completed))
        Assert.Equal({"c.jpg"}, names(result.withoutCoordinates))
        Assert.Equal({"broken.jpg"}, result.errors.Select(Function(f) Path.GetFileName(f)).ToArray())
        Dim photo = result.completed.First(Function(p) p.FileName.EndsWith("d.JPEG"))
        Assert.Equal(Path.Combine(folder, "sub", "d.JPEG"), photo.FileName)
        Assert.Equal(-33.8568, photo.latitude.Value, 4)
        Assert.Equal(151.2153, photo.longitude.Value, 4)
        ' listing first (marquee), then 0..100 ending at 100, all on the UI thread
        Assert.Equal(-1, result.percentages.First())
        Assert.All(result.percentages.Skip(1), Sub(p) Assert.InRange(p, 0, 100))
        Assert.Equal(100, result.percentages.Last())
        Assert.False(result.eventsOffUiThread)
        Assert.False(engine.isBusy())
    End Sub

    <Fact>
    Public Sub BatchListReadsTopFolderOnlyAndKeepsPhotosWithoutGps()
        Dim engine As New BatchExtractorEngine(folder, False)
        engine.singleResultMode = True
        Dim result = runEngine(engine)

        Assert.Equal({"B.JPG", "a.jpg", "c.jpg"}, names(result.completed))
        Assert.Empty(result.withoutCoordinates)
        Assert.Single(result.errors)
    End Sub

    <Fact>
    Public Sub FileListExpandsFoldersUnlessInFileListModeAndKeepsInputOrder()
        Dim entries As New List(Of String) From {Path.Combine(folder, "sub"), Path.Combine(folder, "c.jpg"), Path.Combine(folder, "notes.txt")}

        Dim expanding As New BatchExtractorEngine(entries)
        expanding.singleResultMode = True
        Assert.Equal({"d.JPEG", "c.jpg"}, runEngine(expanding).completed.Select(Function(p) Path.GetFileName(p.FileName)).ToArray())

        Dim filesOnly As New BatchExtractorEngine(entries)
        filesOnly.fileListMode = True
        filesOnly.singleResultMode = True
        Assert.Equal({"c.jpg"}, names(runEngine(filesOnly).completed))
    End Sub

    <Fact>
    Public Sub MapFileSavedAndLoadedAgainKeepsThePhotos()
        Dim engine As New BatchExtractorEngine(folder, True)
        engine.singleResultMode = True
        Dim photos = runEngine(engine).completed
        Dim mapFile As String = Path.Combine(folder, "map.PGE9")

        ' written and read as the Batch Extractor and the main window do
        Dim writer As New StreamWriter(mapFile, False, System.Text.Encoding.UTF8)
        Dim serializer As New System.Xml.Serialization.XmlSerializer(photos.GetType)
        serializer.Serialize(writer, photos)
        writer.Close()
        Dim reader As New StreamReader(mapFile, System.Text.Encoding.UTF8)
        Dim loaded = DirectCast(New System.Xml.Serialization.XmlSerializer(GetType(List(Of PhotoInfo))).Deserialize(reader), List(Of PhotoInfo))
        reader.Close()

        Assert.Equal(photos.Count, loaded.Count)
        For i As Integer = 0 To photos.Count - 1
            Assert.Equal(photos(i).FileName, loaded(i).FileName)
            Assert.Equal(photos(i).guid, loaded(i).guid)
            Assert.Equal(photos(i).latitude, loaded(i).latitude)
            Assert.Equal(photos(i).longitude, loaded(i).longitude)
            Assert.Equal(photos(i).elevation, loaded(i).elevation)
            Assert.Equal(photos(i).direction, loaded(i).direction)
            Assert.Equal(photos(i).exifDate, loaded(i).exifDate)
            Assert.Equal(photos(i).hasLocation, loaded(i).hasLocation)
        Next
    End Sub

End Class
