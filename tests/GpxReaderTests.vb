Imports System.Globalization
Imports System.Text

''' <summary>
''' Small GPX files written by the tests: tracks of points with times, heights and (optionally) a
''' Garmin air temperature extension.
''' </summary>
Friend Module GpxTestFiles

    Friend Class TestTrack
        Public name As String
        Public points As New List(Of coordinate)
        Public temperatures As List(Of Double)
    End Class

    ' count points from start, stepMetres apart in direction (degrees), secondsApart apart in time
    Friend Function line(name As String, start As coordinate, direction As Double, stepMetres As Double, count As Integer, startTime As Date, secondsApart As Integer) As TestTrack
        Dim track As New TestTrack With {.name = name}
        For i As Integer = 0 To count - 1
            Dim p As coordinate = start.calculateOffset(stepMetres * i, direction)
            p.timestamp = startTime.AddSeconds(secondsApart * i)
            track.points.Add(p)
        Next
        Return track
    End Function

    ' a circle of the radius (m) around centre, starting and ending north of it
    Friend Function circle(name As String, centre As coordinate, radius As Double, count As Integer, startTime As Date, secondsApart As Integer) As TestTrack
        Dim track As New TestTrack With {.name = name}
        For i As Integer = 0 To count - 1
            Dim p As coordinate = centre.calculateOffset(radius, 360.0 * i / (count - 1))
            p.timestamp = startTime.AddSeconds(secondsApart * i)
            track.points.Add(p)
        Next
        Return track
    End Function

    Friend Sub write(filename As String, ParamArray tracks As TestTrack())
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Dim sb As New StringBuilder
        sb.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        sb.AppendLine("<gpx version=""1.1"" creator=""test"" xmlns=""http://www.topografix.com/GPX/1/1"" xmlns:gpxtpx=""http://www.garmin.com/xmlschemas/TrackPointExtension/v1"">")
        For Each track In tracks
            sb.AppendLine("<trk>" & If(track.name Is Nothing, "", "<name>" & track.name & "</name>") & "<trkseg>")
            For i As Integer = 0 To track.points.Count - 1
                Dim p As coordinate = track.points(i)
                sb.AppendFormat(inv, "<trkpt lat=""{0}"" lon=""{1}""><ele>{2}</ele><time>{3:yyyy-MM-ddTHH:mm:ssZ}</time>", p.latitude, p.longitude, 100 + i, p.timestamp)
                If track.temperatures IsNot Nothing Then
                    sb.AppendFormat(inv, "<extensions><gpxtpx:TrackPointExtension><gpxtpx:atemp>{0}</gpxtpx:atemp></gpxtpx:TrackPointExtension></extensions>", track.temperatures(i))
                End If
                sb.AppendLine("</trkpt>")
            Next
            sb.AppendLine("</trkseg></trk>")
        Next
        sb.AppendLine("</gpx>")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(filename))
        IO.File.WriteAllText(filename, sb.ToString)
    End Sub

End Module

''' <summary>
''' GpxReader on a GPX file of two tracks of one day: a morning walk north with temperatures and an
''' unnamed afternoon walk east.
''' </summary>
Public Class GpxReaderTests
    Implements IDisposable

    Private ReadOnly file As String = Path.Combine(Path.GetTempPath(), "pge-gpxreader-" & Guid.NewGuid.ToString("N"), "2021.05.01.gpx")
    Private ReadOnly start As New coordinate(50.0, 5.0)
    Private ReadOnly morning As Date = New Date(2021, 5, 1, 8, 0, 0, DateTimeKind.Utc)
    Private ReadOnly afternoon As Date = New Date(2021, 5, 1, 14, 0, 0, DateTimeKind.Utc)

    Public Sub New()
        ' 11 points 100 m and 60 s apart: 1 km north in 10 minutes, 10.0 to 20.0 degrees
        Dim walk As TestTrack = line("Morning Walk", start, 0, 100, 11, morning, 60)
        walk.temperatures = Enumerable.Range(0, 11).Select(Function(i) 10.0 + i).ToList
        write(file, walk, line(Nothing, start, 90, 100, 11, afternoon, 60))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Path.GetDirectoryName(file), True)
    End Sub

    <Fact>
    Public Sub FilteredTrackPointsAreTheTrackAroundThePhotoTime()
        Dim reader As New GpxReader(file)

        Dim matching As gpxTrackCollection = reader.getFilteredTrackPoints(afternoon.AddMinutes(5), True)
        Assert.Equal(1, matching.count)
        Assert.Equal("Track 2", matching.getTrack(0).name)
        Assert.Equal(11, matching.getTrack(0).points)

        Assert.Equal(0, reader.getFilteredTrackPoints(afternoon.AddHours(2), True).count)
        Assert.Equal(2, reader.getFilteredTrackPoints(Date.MinValue, False).count)
    End Sub

    <Fact>
    Public Sub TemperatureIsTheOneOfTheNearestPointInTime()
        Dim reader As New GpxReader(file)
        ' 3:20 after the start lies nearest to the point of minute 3 (13 degrees)
        Assert.Equal(13.0, reader.getTemperature(morning.AddSeconds(200), start))
        ' the afternoon track carries no temperature, and no track covers the evening
        Assert.Equal(Double.MinValue, reader.getTemperature(afternoon.AddMinutes(5), start))
        Assert.Equal(Double.MinValue, reader.getTemperature(morning.AddHours(12), start))
    End Sub

    <Fact>
    Public Sub TrackByNameReturnsItsPoints()
        Dim reader As New GpxReader(file)
        Dim points As List(Of wptType) = reader.readTrackByName("morning walk")
        Assert.Equal(11, points.Count)
        Assert.Equal(50.0, points(0).lat, 6)
        Assert.Equal(110.0, points(10).ele)
        Assert.Empty(reader.readTrackByName("Evening Walk"))
    End Sub

    <Fact>
    Public Sub RoutePointsMatchWithinToleranceAndOrder()
        Dim reader As New GpxReader(file)
        Dim result As New SearchResult With {.loggingInterval = 60}
        Dim south As coordinate = start.calculateOffset(300, 0)
        Dim north As coordinate = start.calculateOffset(800, 0)
        Dim aside As coordinate = start.calculateOffset(500, 0).calculateOffset(150, 90)

        Assert.True(reader.trackMatchesPoint("Morning Walk", result, {south, north}.ToList, 60, 20, True, False, False))
        ' in reverse order only without exactOrder
        Assert.False(reader.trackMatchesPoint("Morning Walk", result, {north, south}.ToList, 60, 20, True, False, False))
        Assert.True(reader.trackMatchesPoint("Morning Walk", result, {north, south}.ToList, 60, 20, False, False, False))
        ' 150 m beside the track fails a tolerance of 100 m
        Assert.False(reader.trackMatchesPoint("Morning Walk", result, {aside}.ToList, 60, 100, False, False, False))
        ' the first point must be the start
        Assert.False(reader.trackMatchesPoint("Morning Walk", result, {north}.ToList, 60, 20, False, True, False))
    End Sub

    <Fact>
    Public Sub InterpolationMatchesBetweenCheckedPoints()
        Dim reader As New GpxReader(file)
        Dim result As New SearchResult With {.loggingInterval = 60}
        ' checking every 5 minutes looks at the points 0, 500 and 1000 m north only
        Dim between As coordinate = start.calculateOffset(250, 0)
        Assert.False(reader.trackMatchesPoint("Morning Walk", result, {between}.ToList, 300, 50, False, False, False))
        Assert.True(reader.trackMatchesPointAdvanced("Morning Walk", result, {between}.ToList, 300, 50, False, False, False))
    End Sub

End Class
