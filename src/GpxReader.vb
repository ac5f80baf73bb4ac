Imports System.Globalization
Imports System.Xml

''' <summary>
''' Reads the tracks of one GPX file (version 1.0 or 1.1) into the GPX classes of Class1.vb. The
''' file is read once, on first use. Point times are UTC.
''' </summary>
Public Class GpxReader

    ''' <summary>
    ''' Below 1 km/h (in m/s) a step counts as standing still and adds no moving time.
    ''' </summary>
    Private Const MIN_MOVING_SPEED As Double = 1.0 / 3.6
    ''' <summary>
    ''' A track is a loop when it ends closer to its start than this share of its length.
    ''' </summary>
    Private Const LOOP_RATIO As Double = 0.1

    Private ReadOnly filename As String
    Private tracks As List(Of KeyValuePair(Of String, List(Of wptType)))

    Public Sub New(filename As String)
        Me.filename = filename
    End Sub

    ''' <summary>
    ''' Tracks in file order, all segments of a track joined. A track without a name is called
    ''' "Track n" (n counts from 1), the name the database stores and readTrackByName finds.
    ''' </summary>
    Private Function getTracks() As List(Of KeyValuePair(Of String, List(Of wptType)))
        If tracks Is Nothing Then
            Dim result As New List(Of KeyValuePair(Of String, List(Of wptType)))
            Dim doc As XDocument = XDocument.Load(filename)
            For Each trk As XElement In doc.Root.Elements.Where(Function(x) x.Name.LocalName = "trk")
                Dim nameElement As XElement = trk.Elements.FirstOrDefault(Function(x) x.Name.LocalName = "name")
                Dim name As String = If(nameElement Is Nothing, "", nameElement.Value.Trim)
                If name.Length = 0 Then name = String.Format("Track {0}", result.Count + 1)
                Dim points As New List(Of wptType)
                For Each trkpt As XElement In trk.Descendants.Where(Function(x) x.Name.LocalName = "trkpt")
                    points.Add(readPoint(trkpt))
                Next
                result.Add(New KeyValuePair(Of String, List(Of wptType))(name, points))
            Next
            tracks = result
        End If
        Return tracks
    End Function

    Private Shared Function readPoint(trkpt As XElement) As wptType
        Dim point As New wptType
        point.lat = Double.Parse(trkpt.Attribute("lat").Value, CultureInfo.InvariantCulture)
        point.lon = Double.Parse(trkpt.Attribute("lon").Value, CultureInfo.InvariantCulture)
        For Each child As XElement In trkpt.Elements
            Select Case child.Name.LocalName
                Case "ele"
                    point.ele = Double.Parse(child.Value, CultureInfo.InvariantCulture)
                    point.eleSpecified = True
                Case "time"
                    point.time = XmlConvert.ToDateTime(child.Value.Trim, XmlDateTimeSerializationMode.Utc)
                    point.timeSpecified = True
                Case "extensions"
                    Dim doc As New XmlDocument
                    point.extensions = New extensionsType With {
                        .Any = child.Elements.Select(Function(x) CType(doc.ReadNode(x.CreateReader), XmlElement)).ToArray}
            End Select
        Next
        Return point
    End Function

    ''' <summary>
    ''' The temperature (°C) an extension of the point carries: Garmin's atemp, or an element
    ''' named temp or temperature. Double.MinValue when there is none.
    ''' </summary>
    Private Shared Function getPointTemperature(point As wptType) As Double
        If point.extensions IsNot Nothing AndAlso point.extensions.Any IsNot Nothing Then
            For Each ext As XmlElement In point.extensions.Any
                For Each node As XmlNode In ext.SelectNodes("descendant-or-self::*")
                    If {"atemp", "temp", "temperature"}.Contains(node.LocalName.ToLower) Then
                        Dim value As Double
                        If Double.TryParse(node.InnerText, NumberStyles.Float, CultureInfo.InvariantCulture, value) Then Return value
                    End If
                Next
            Next
        End If
        Return Double.MinValue
    End Function

    ''' <summary>
    ''' All tracks of the file, or with matchingTrackOnly only the track whose time span holds
    ''' utcTime (an empty collection when none does).
    ''' </summary>
    Public Function getFilteredTrackPoints(utcTime As Date, matchingTrackOnly As Boolean) As gpxTrackCollection
        Dim allTracks As New gpxTrackCollection
        For Each trk In getTracks()
            Dim track As New gpxTrack(trk.Key)
            For Each p As wptType In trk.Value
                track.addCoordinate(p.lat, p.lon, p.time)
            Next
            allTracks.addTrack(track)
        Next
        If Not matchingTrackOnly Then Return allTracks

        Dim result As New gpxTrackCollection
        Dim matchingTrack As gpxTrack = allTracks.getTrackForTimestamp(utcTime)
        If matchingTrack IsNot Nothing Then result.addTrack(matchingTrack)
        Return result
    End Function

    ''' <summary>
    ''' The temperature of the point nearest in time to utcDate, among the points of the tracks
    ''' whose time span holds utcDate; equal times go to the point nearest to position.
    ''' Double.MinValue when no such point carries a temperature.
    ''' </summary>
    Public Function getTemperature(utcDate As Date, position As coordinate) As Double
        Dim candidates = From trk In getTracks()
                         Let timed = trk.Value.Where(Function(p) p.timeSpecified).ToList
                         Where timed.Count > 0 AndAlso timed.First.time <= utcDate AndAlso utcDate <= timed.Last.time
                         From p In timed
                         Let temperature = getPointTemperature(p)
                         Where temperature > Double.MinValue
                         Order By Math.Abs((p.time - utcDate).TotalSeconds), New coordinate(p.lat, p.lon).distanceTo(position)
                         Select temperature
        Return If(candidates.Any, candidates.First, Double.MinValue)
    End Function

    ''' <summary>
    ''' The points of the first track with that name (case and surrounding spaces ignored), or an
    ''' empty list.
    ''' </summary>
    Public Function readTrackByName(trackName As String) As List(Of wptType)
        For Each trk In getTracks()
            If trk.Key.Trim.ToUpper = trackName.Trim.ToUpper Then Return trk.Value
        Next
        Return New List(Of wptType)
    End Function

    ''' <summary>
    ''' True when the track passes within tolerance (metres) of every route point: in the given order
    ''' when exactOrder, and starting at the first route point when firstPointIsStart. Only every
    ''' scanningInterval seconds of the track is checked (never finer than it was logged), unless
    ''' useNoAlgorithms asks for every point.
    ''' </summary>
    Public Function trackMatchesPoint(trackName As String, result As SearchResult, routePoints As List(Of coordinate), scanningInterval As Integer, tolerance As Double, exactOrder As Boolean, firstPointIsStart As Boolean, useNoAlgorithms As Boolean) As Boolean
        Dim points As List(Of coordinate) = getScanPoints(trackName, result.loggingInterval, scanningInterval, useNoAlgorithms)
        Return matchesRoutePoints(points, routePoints, tolerance, exactOrder, firstPointIsStart, False)
    End Function

    ''' <summary>
    ''' As trackMatchesPoint, but measures the distance to the straight line between two checked
    ''' points, so a route point between them matches even with a long interval.
    ''' </summary>
    Public Function trackMatchesPointAdvanced(trackName As String, result As SearchResult, routePoints As List(Of coordinate), scanningInterval As Integer, tolerance As Double, exactOrder As Boolean, firstPointIsStart As Boolean, useNoAlgorithms As Boolean) As Boolean
        Dim points As List(Of coordinate) = getScanPoints(trackName, result.loggingInterval, scanningInterval, useNoAlgorithms)
        Return matchesRoutePoints(points, routePoints, tolerance, exactOrder, firstPointIsStart, True)
    End Function

    ''' <summary>
    ''' Every n-th point of the track, n = scanningInterval / loggingInterval (at least 1), and the
    ''' last point.
    ''' </summary>
    Private Function getScanPoints(trackName As String, loggingInterval As Integer, scanningInterval As Integer, useNoAlgorithms As Boolean) As List(Of coordinate)
        Dim points As List(Of wptType) = readTrackByName(trackName)
        Dim stepSize As Integer = 1
        If Not useNoAlgorithms AndAlso loggingInterval > 0 Then stepSize = Math.Max(1, scanningInterval \ loggingInterval)
        Dim result As New List(Of coordinate)
        For i As Integer = 0 To points.Count - 1
            If i Mod stepSize = 0 OrElse i = points.Count - 1 Then result.Add(New coordinate(points(i).lat, points(i).lon))
        Next
        Return result
    End Function

    Private Shared Function matchesRoutePoints(track As List(Of coordinate), routePoints As List(Of coordinate), tolerance As Double, exactOrder As Boolean, firstPointIsStart As Boolean, interpolate As Boolean) As Boolean
        If track.Count = 0 Then Return False
        If firstPointIsStart AndAlso track(0).distanceTo(routePoints(0)) * 1000 > tolerance Then Return False

        Dim firstIndex As Integer = 0
        For Each routePoint As coordinate In routePoints
            Dim found As Integer = -1
            For i As Integer = If(exactOrder, firstIndex, 0) To track.Count - 1
                Dim distance As Double
                If interpolate Then
                    distance = distanceToSegment(routePoint, track(i), track(Math.Min(i + 1, track.Count - 1)))
                Else
                    distance = track(i).distanceTo(routePoint) * 1000
                End If
                If distance <= tolerance Then
                    found = i
                    Exit For
                End If
            Next
            If found < 0 Then Return False
            firstIndex = found
        Next
        Return True
    End Function

    ''' <summary>
    ''' Metres from p to the line from a to b, on a flat projection around p (good enough for the
    ''' short steps between logged points).
    ''' </summary>
    Private Shared Function distanceToSegment(p As coordinate, a As coordinate, b As coordinate) As Double
        Dim metresPerDegree As Double = 6376500 * Math.PI / 180
        Dim cosLat As Double = Math.Cos(p.latitude * Math.PI / 180)
        Dim ax As Double = (a.longitude - p.longitude) * cosLat * metresPerDegree
        Dim ay As Double = (a.latitude - p.latitude) * metresPerDegree
        Dim dx As Double = (b.longitude - p.longitude) * cosLat * metresPerDegree - ax
        Dim dy As Double = (b.latitude - p.latitude) * metresPerDegree - ay
        Dim t As Double = 0
        If dx * dx + dy * dy > 0 Then t = Math.Max(0, Math.Min(1, -(ax * dx + ay * dy) / (dx * dx + dy * dy)))
        Return Math.Sqrt((ax + t * dx) ^ 2 + (ay + t * dy) ^ 2)
    End Function

    ''' <summary>
    ''' Fills result with the figures of every track of the file, its last write time (UTC) and
    ''' logging interval; a file that can't be read leaves its error text in result.err. The
    ''' database keeps UTC only, so useLocalTime changes nothing.
    ''' </summary>
    Public Sub readFileProperties(useLocalTime As Boolean, result As gpxImportResult)
        Try
            result.lastModified = IO.File.GetLastWriteTimeUtc(filename)
            For Each trk In getTracks()
                result.tracks.Add(calculateTrackFigures(trk.Key, trk.Value))
            Next
            ' The finest interval of its tracks; -1 when no track has times.
            Dim intervals = result.tracks.Select(Function(t) t.trackInterval).Where(Function(i) i > 0).ToList
            result.loggingInterval = If(intervals.Count > 0, intervals.Min, -1)
        Catch ex As Exception
            result.err = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The figures of one track: UTC start and end, distance (km, two decimals), area, ascent and
    ''' descent (m), top speed and moving time (km/h, s), direction from start to end (degrees),
    ''' loop, and the most common step between two points (s).
    ''' </summary>
    Friend Shared Function calculateTrackFigures(name As String, points As List(Of wptType)) As GpxResult
        Dim track As New GpxResult With {.name = name}
        If points.Count = 0 Then Return track

        Dim path As List(Of coordinate) = points.Select(Function(p) New coordinate(p.lat, p.lon, p.time)).ToList
        track.point_Start = path.First
        track.point_End = path.Last
        track.coveredArea = Area.fromCoordinates(path)
        track.startTimeUTC = points.First.time
        track.endTimeUTC = points.Last.time
        track.distance = Math.Round(New gpxTrack(name, path).length, 2)

        Dim steps As New List(Of Integer)
        For i As Integer = 1 To points.Count - 1
            Dim previous As wptType = points(i - 1)
            Dim current As wptType = points(i)
            If previous.eleSpecified AndAlso current.eleSpecified Then
                If current.ele > previous.ele Then
                    track.totalAscent += current.ele - previous.ele
                Else
                    track.totalDescent += previous.ele - current.ele
                End If
            End If
            Dim seconds As Double = (current.time - previous.time).TotalSeconds
            If seconds > 0 Then
                Dim speed As Double = path(i - 1).speedTo(path(i))
                track.vMax = Math.Max(track.vMax, speed * 3.6)
                If speed >= MIN_MOVING_SPEED Then track.movingTimeSeconds += CLng(seconds)
                steps.Add(CInt(Math.Round(seconds)))
            End If
        Next
        If steps.Count > 0 Then track.trackInterval = steps.GroupBy(Function(s) s).OrderByDescending(Function(g) g.Count).First.Key
        track.direction = track.point_Start.calcBearingWith(track.point_End)
        track.isLoop = track.distance > 0 AndAlso track.point_Start.distanceTo(track.point_End) < track.distance * LOOP_RATIO
        Return track
    End Function

End Class
