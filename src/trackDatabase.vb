' Builds a parameterised SQLite query over the FILES and TRACKS tables from a SearchParameters
' object and turns each matching row into a SearchResult. When route points are requested, it
' narrows those rows further, first with cheap checks on bounding area, start point and minimum
' length, then by opening each remaining track's GPX file in parallel through GpxReader. The
' constructor sets the shared DBfile path that both connection-string properties read, so a
' TrackDatabase must be constructed before searching. The route-point step reads
' bgWorker.CancellationPending, so bgWorker has to be assigned first, and it reports progress
' through the reportProgress event. The final list is sorted newest first.
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.Text
Imports PGE.Area
Imports PGE.coordinate

Public Class TrackDatabase
    ''' <summary>
    ''' Raised from inside Parallel.ForEach, so handlers may run on thread-pool threads rather than
    ''' the caller's thread. userState is a Tuple of (items done, total items).
    ''' </summary>
    Public Event reportProgress(ByVal percentage As Integer, ByVal userState As Object)
    ''' <summary>
    ''' Serialises the shared progress counter and the event raise, so each raise sees a distinct,
    ''' increasing count.
    ''' </summary>
    Private progressLockObject As New Object

    Private Property filename As String = String.Empty

    ''' <summary>
    ''' Shared across instances: every constructor overwrites it, and con and connectionCode read
    ''' it, so the most recently constructed instance decides the database file for all of them.
    ''' </summary>
    Public Shared Property DBfile As String = String.Empty
    Const DIRECTION_TOLERANCE As Integer = 5
    Public Const SHAPE_TOLERANCE As Integer = 5

    Public Property bgWorker As BackgroundWorker

    Public ReadOnly Property con() As String
        Get
            ' Backslashes are doubled before they go into the connection string, so C:\data\x.db
            ' becomes Data Source=C:\\data\\x.db. connectionCode below returns the identical
            ' string.
            Return String.Format("Data Source={0}", DBfile.Replace("\", "\\"))
        End Get
    End Property

    Public ReadOnly Property connectionCode As String
        Get
            Return String.Format("Data Source={0}", DBfile.Replace("\", "\\"))
        End Get
    End Property


    Public Sub New()
        ' The database file name is appended directly to Tools.getAppPath(), with no separator
        ' added here.
        filename = Tools.getAppPath() + "gpx_database.db"
        DBfile = filename
    End Sub

    Private Sub showStatus(sw As Stopwatch, ByVal message As String)
        ' Prints the elapsed time zero-padded to six digits, for example 000042 ms, followed by
        ' the message.
        Debug.print("{0:000000} ms  - {1}", sw.ElapsedMilliseconds, message)
    End Sub

    ''' <summary>
    ''' Convenience overload for callers that do not need the number of SQL matches found before
    ''' route-point refinement.
    ''' </summary>
    Public Function executeSearch(options As SearchParameters) As List(Of SearchResult)
        Dim initialResults As Integer = 0
        Return executeSearch(options, initialResults)
    End Function


    ''' <summary>
    ''' initialResults receives the number of rows the SQL step produced, before any route-point
    ''' refinement. With Nothing for options it stays 0 and an empty list is returned.
    ''' </summary>
    Public Function executeSearch(options As SearchParameters, ByRef initialResults As Integer) As List(Of SearchResult)
        initialResults = 0
        Dim sw As New Stopwatch
        sw.Start()
        showStatus(sw, "starting search: setting search parameters")
        Debug.print("")
        Dim result As New List(Of SearchResult)
        If (options Is Nothing) Then Return result

        ' Each enabled filter below appends its own AND clause and adds the matching named
        ' parameters to the same command, so the query text and its parameters stay paired.
        Using cnn As New SQLite.SQLiteConnection(con)
            cnn.Open()
            Dim sqCmd As New SQLite.SQLiteCommand(cnn)


            ' An implicit join of each track to its file row; DISTANCE>0 excludes zero-length
            ' tracks in every search.
            Dim sqSelect As New StringBuilder("SELECT FILENAME,LASTMODIFIED,LOGGINGINTERVAL,NAME,STARTDATE,DISTANCE,ASCENT,SHAPETYPE,ISLOOP,DIRECTION,ENDDATE,LAT_MIN,LNG_MIN,LAT_MAX,LNG_MAX,STARTX,STARTY,STOPX,STOPY,VMAX,VAVERAGE,VAVERAGEMOVING,DESCENT FROM FILES F, TRACKS T")
            sqSelect.Append(" WHERE (T.FILE=F.ROWID AND DISTANCE>0) ")

            If options.checkDistance Then
                sqSelect.Append(" AND (DISTANCE BETWEEN @DIST_MIN AND @DIST_MAX) ")
                sqCmd.Parameters.AddWithValue("@DIST_MIN", options.minDistance)
                sqCmd.Parameters.AddWithValue("@DIST_MAX", options.maxDistance)
            End If

            If options.checkTrackName Then
                If options.invertTrackName Then
                    ' trackname is used as a LIKE pattern inside %, so the name only has to contain
                    ' it, and % and _ in it act as wildcards.
                    sqSelect.Append(" AND NOT (T.NAME LIKE @NAME) ")
                    sqCmd.Parameters.AddWithValue("@NAME", "%" & options.trackname & "%")
                Else
                    sqSelect.Append(" AND (T.NAME LIKE @NAME) ")
                    sqCmd.Parameters.AddWithValue("@NAME", "%" & options.trackname & "%")
                End If
            End If


            If options.searchDatePeriod Then
                sqSelect.Append(" AND (T.STARTDATE BETWEEN @DATE_MIN AND @DATE_MAX) ")
                sqCmd.Parameters.AddWithValue("@DATE_MIN", options.date1)
                sqCmd.Parameters.AddWithValue("@DATE_MAX", options.date2)
                Debug.print("searching between: {0} and {1}", options.date1.ToString, options.date2.ToString)
            End If

            If options.checkStarthour Then
                ' strftime('%H') yields a two-digit text hour, so the bounds are formatted the
                ' same way to compare as text. An hour of 7 becomes "07", which sorts correctly
                ' below "10"; an unpadded "7" would sort after it.
                sqSelect.Append(" AND (strftime('%H',startDate) between @STARTHOURMIN AND @STARTHOURMAX) ")
                sqCmd.Parameters.AddWithValue("@STARTHOURMIN", String.Format("{0:00}", options.startHour))
                sqCmd.Parameters.AddWithValue("@STARTHOURMAX", String.Format("{0:00}", options.endHour))
            End If

            If options.checkDuration Then
                sqSelect.Append(" AND (T.DURATION BETWEEN @MinDuration AND @MaxDuration) ")
                sqCmd.Parameters.AddWithValue("@MinDuration", options.minTrackDuration)
                sqCmd.Parameters.AddWithValue("@MaxDuration", options.maxTrackDuration)
            End If
            ' RouteTypes.ANY adds no clause. @LOOP is True only for LOOPER, so any other type
            ' searches for non-loops.
            If options.checkRouteType AndAlso options.routeType <> SearchParameters.RouteTypes.ANY Then
                sqSelect.Append(" AND (ISLOOP=@LOOP) ")
                sqCmd.Parameters.AddWithValue("@LOOP", options.routeType = SearchParameters.RouteTypes.LOOPER)
            End If

            If options.searchStartPoint Then
                Dim startPoint As coordinate = options.startLocation
                ' The start box extends calc_vertical_movement(0.1) in latitude and
                ' calc_horizontal_movement(0.1) in longitude on each side of the point; X columns
                ' hold longitude and Y columns hold latitude.
                Dim vert As Double = startPoint.calc_vertical_movement(0.1)
                Dim horz = startPoint.calc_horizontal_movement(0.1)
                sqSelect.Append(" AND (T.STARTX BETWEEN @MINSTARTX AND @MAXSTARTX) AND (T.STARTY BETWEEN @MINSTARTY AND @MAXSTARTY) ")
                sqCmd.Parameters.AddWithValue("@MINSTARTX", startPoint.longitude - horz)
                sqCmd.Parameters.AddWithValue("@MAXSTARTX", startPoint.longitude + horz)
                sqCmd.Parameters.AddWithValue("@MINSTARTY", startPoint.latitude - vert)
                sqCmd.Parameters.AddWithValue("@MAXSTARTY", startPoint.latitude + vert)
            End If

            If options.checkFrom Then
                ' searchRadius is halved and used as the distance on each side, so the square box
                ' is searchRadius wide in total.
                Dim vert As Double = options.fromCoordinate.calc_vertical_movement(options.searchRadius / 2)
                Dim horz = options.fromCoordinate.calc_horizontal_movement(options.searchRadius / 2)
                sqSelect.Append(" AND (T.STARTX BETWEEN @MINFROMX AND @MAXFROMX) AND (T.STARTY BETWEEN @MINFROMY AND @MAXFROMY) ")
                sqCmd.Parameters.AddWithValue("@MINFROMX", options.fromCoordinate.longitude - horz)
                sqCmd.Parameters.AddWithValue("@MAXFROMX", options.fromCoordinate.longitude + horz)
                sqCmd.Parameters.AddWithValue("@MINFROMY", options.fromCoordinate.latitude - vert)
                sqCmd.Parameters.AddWithValue("@MAXFROMY", options.fromCoordinate.latitude + vert)
            End If

            If options.checkTo Then
                Dim vert As Double = options.toCoordinate.calc_vertical_movement(options.searchRadius / 2)
                Dim horz = options.toCoordinate.calc_horizontal_movement(options.searchRadius / 2)
                sqSelect.Append(" AND (T.STOPX BETWEEN @MINSTOPX AND @MAXSTOPX) AND (T.STOPY BETWEEN @MINSTOPY AND @MAXSTOPY) ")
                sqCmd.Parameters.AddWithValue("@MINSTOPX", options.toCoordinate.longitude - horz)
                sqCmd.Parameters.AddWithValue("@MAXSTOPX", options.toCoordinate.longitude + horz)
                sqCmd.Parameters.AddWithValue("@MINSTOPY", options.toCoordinate.latitude - vert)
                sqCmd.Parameters.AddWithValue("@MAXSTOPY", options.toCoordinate.latitude + vert)
            End If

            If options.checkSpeed Then
                ' An unrecognised mode adds no clause, but the @VMIN and @VMAX parameters are
                ' still added below.
                Select Case options.checkSpeedMode
                    Case SearchParameters.SPEEDMODE.AVERAGE
                        sqSelect.Append(" AND (T.VAVERAGE BETWEEN @VMIN AND @VMAX) ")
                    Case SearchParameters.SPEEDMODE.MAXIMUM
                        sqSelect.Append(" AND (T.VMAX BETWEEN @VMIN AND @VMAX) ")
                    Case SearchParameters.SPEEDMODE.MOVING_AVERAGE
                        sqSelect.Append(" AND (T.VAVERAGEMOVING BETWEEN @VMIN AND @VMAX) ")
                    Case Else

                End Select
                sqCmd.Parameters.AddWithValue("@VMIN", options.minSpeed)
                sqCmd.Parameters.AddWithValue("@VMAX", options.maxSpeed)
            End If

            If options.checkRouteBounds Then
                ' COMPLETE_TRACK uses strict comparisons, so the whole track bounding box must lie
                ' strictly inside the bounds. START_ONLY and END_ONLY test a single point with
                ' inclusive BETWEEN. ANY adds nothing.
                Select Case options.routeBoundType
                    Case SearchParameters.routeBoundMethod.COMPLETE_TRACK
                        sqSelect.Append(" AND (LAT_MIN>@LAT_MIN AND LAT_MAX<@LAT_MAX AND LNG_MIN>@LNG_MIN AND LNG_MAX<@LNG_MAX) ")
                        sqCmd.Parameters.AddWithValue("@LAT_MIN", options.routeBounds.getMinLat)
                        sqCmd.Parameters.AddWithValue("@LAT_MAX", options.routeBounds.getMaxLat)
                        sqCmd.Parameters.AddWithValue("@LNG_MIN", options.routeBounds.getMinLon)
                        sqCmd.Parameters.AddWithValue("@LNG_MAX", options.routeBounds.getMaxLon)
                    Case SearchParameters.routeBoundMethod.START_ONLY
                        sqSelect.Append(" AND (T.STARTX BETWEEN @MINBOUNDSTARTX AND @MAXBOUNDSTARTX) AND (T.STARTY BETWEEN @MINBOUNDSTARTY AND @MAXBOUNDSTARTY) ")
                        sqCmd.Parameters.AddWithValue("@MINBOUNDSTARTY", options.routeBounds.getMinLat)
                        sqCmd.Parameters.AddWithValue("@MAXBOUNDSTARTY", options.routeBounds.getMaxLat)
                        sqCmd.Parameters.AddWithValue("@MINBOUNDSTARTX", options.routeBounds.getMinLon)
                        sqCmd.Parameters.AddWithValue("@MAXBOUNDSTARTX", options.routeBounds.getMaxLon)
                    Case SearchParameters.routeBoundMethod.END_ONLY
                        sqSelect.Append(" AND (T.STOPX BETWEEN @MINBOUNDSTOPX AND @MAXBOUNDSTOPX) AND (T.STOPY BETWEEN @MINBOUNDSTOPY AND @MAXBOUNDSTOPY) ")
                        sqCmd.Parameters.AddWithValue("@MINBOUNDSTOPY", options.routeBounds.getMinLat)
                        sqCmd.Parameters.AddWithValue("@MAXBOUNDSTOPY", options.routeBounds.getMaxLat)
                        sqCmd.Parameters.AddWithValue("@MINBOUNDSTOPX", options.routeBounds.getMinLon)
                        sqCmd.Parameters.AddWithValue("@MAXBOUNDSTOPX", options.routeBounds.getMaxLon)

                    Case SearchParameters.routeBoundMethod.ANY

                End Select
            End If

            If options.searchShape Then
                ' Both values are matched within a relative band of plus or minus 5 percent: a
                ' shape of 20 accepts 19 to 21, and a direction of 100 accepts 95 to 105. A value
                ' of 0 gives a band of 0 to 0, so only an exact 0 matches.
                sqSelect.Append(" AND (T.SHAPETYPE BETWEEN @MINSHAPE AND @MAXSHAPE) AND (T.DIRECTION BETWEEN @MINDIRECTION AND @MAXDIRECTION) ")
                sqCmd.Parameters.AddWithValue("@MINSHAPE", options.shape * 0.95)
                sqCmd.Parameters.AddWithValue("@MAXSHAPE", options.shape * 1.05)
                sqCmd.Parameters.AddWithValue("@MINDIRECTION", options.direction * 0.95)
                sqCmd.Parameters.AddWithValue("@MAXDIRECTION", options.direction * 1.05)
            End If
            Dim swSQL As New Stopwatch
            swSQL.Start()
            sqCmd.CommandText = sqSelect.ToString
            sqCmd.Prepare()
            Dim sqReader As SQLite.SQLiteDataReader = sqCmd.ExecuteReader
            Dim aantal As Integer = 0

            ' When route points are searched, a first pass counts the rows into aantal. The reader
            ' is then closed and the command executed again, because the data reader only reads
            ' forward.
            If (options.checkRoutePoints = True OrElse (options.checkSingleRoutePoint)) Then
                While (sqReader.Read = True)
                    aantal += 1
                End While
            End If
            sqReader.Close()
            sqReader = sqCmd.ExecuteReader
            Dim counter As Integer = 0
            Dim stopper As Boolean = False

            sw.Stop()
            ' The stopwatch restarts, so the final status message reports time measured from here
            ' rather than from the start of the search.
            sw.Restart()

            While sqReader.Read And stopper = False
                Dim nuResult As New SearchResult
                With nuResult
                    counter += 1

                    Dim volg As Integer = 1



                    .filename = sqReader("FILENAME").ToString
                    .lastModified = sqReader("LASTMODIFIED")
                    .trackName = sqReader("NAME").ToString
                    .loggingInterval = sqReader("LOGGINGINTERVAL")
                    Dim lat_min As Double = sqReader("LAT_MIN")
                    Dim lat_max As Double = sqReader("LAT_MAX")
                    Dim lng_min As Double = sqReader("LNG_MIN")
                    Dim lng_max As Double = sqReader("LNG_MAX")
                    Dim b As Area = New Area(lat_min, lat_max, lng_min, lng_max)

                    If (volg = 1) Then
                        ' The coordinate constructor receives latitude (the Y column) first and
                        ' longitude (the X column) second.
                        Dim startPoint As coordinate = New coordinate(sqReader("STARTY"), sqReader("STARTX"))
                        Dim endPoint As coordinate = New coordinate(sqReader("STOPY"), sqReader("STOPX"))

                        nuResult._startPoint = startPoint
                        nuResult._endPoint = endPoint
                        Dim startDate As DateTime = sqReader("STARTDATE")
                        Dim endDate As DateTime = sqReader("ENDDATE")
                        .trackStartDate = startDate
                        .trackEndDate = endDate
                        .distance = sqReader("DISTANCE")
                        .ascent = sqReader("ASCENT")
                        nuResult._trackArea = b
                        ' VMAX and VAVERAGEMOVING are converted from km/h with Conversion.fromKMH
                        ' and rounded to one decimal. speed_Avg always holds the moving average,
                        ' whatever checkSpeedMode was.
                        .speed_Max = Math.Round(Conversion.fromKMH(sqReader("VMAX")), 1)
                        .speed_Avg = Math.Round(Conversion.fromKMH(sqReader("VAVERAGEMOVING")), 1)
                        .descent = sqReader("DESCENT")
                        ' SHAPETYPE is the only column here checked for DBNull; a missing value
                        ' becomes 0.
                        If Not IsDBNull(sqReader("SHAPETYPE")) Then .shapeType = sqReader("SHAPETYPE") Else .shapeType = 0

                        .isLoop = sqReader("ISLOOP")
                        .angle = sqReader("DIRECTION")
                        result.Add(nuResult)
                    End If
                End With
            End While
            swSQL.Stop()

            sqReader.Close()
            cnn.Close()
        End Using

        ' Counted before refinement, so callers can compare SQL matches with the number of final
        ' matches.
        initialResults = result.Count

        If options.checkRoutePoints Then

            Dim totalExcluded As Integer = 0

            ' Stays Double.MinValue when there are fewer than two route points, so the length test
            ' below passes every track.
            Dim maxExpectedCircleDistance As Double = Double.MinValue
            Dim points As List(Of coordinate) = options.routePoints
            If points.Count > 1 Then
                ' pointTolerance is in metres (distanceTo is multiplied by 1000 before it is
                ' compared with it), and the returned minimum length is also in metres.
                maxExpectedCircleDistance = calculateLargestDistanceBetweenCircles(points, options.pointTolerance)
            End If

            Debug.print($"Max distance between two points is {maxExpectedCircleDistance}. So our tracks can never be shorter than this")
            Debug.print("Search completed. We had {0} results. We will now refine the search for the first time ...", result.Count)
            Dim searchArea As Area = searchArea.fromCoordinates(points)

            Dim bUseNoAlgorithms As Boolean = options.useNoAlgorithms
            Dim refinedResults As New List(Of SearchResult)


            For Each curResult As SearchResult In result

                'area that track encloses
                Dim areaOfTrack As Area = curResult._trackArea.clone
                ' The track's bounding box is widened by twice the tolerance on a clone, so route
                ' points lying just outside the recorded bounds still count. The cached _trackArea
                ' is left unchanged.
                areaOfTrack.increase(2 * options.pointTolerance)
                ' useNoAlgorithms skips only this area test. The start-point and length tests
                ' below still apply.
                If (bUseNoAlgorithms OrElse (areaOfTrack.containsArea(searchArea))) Then
                    ' With firstPointAlsoStartPoint set, the track's start must lie within
                    ' pointTolerance metres of the first route point.
                    If (options.firstPointAlsoStartPoint = False OrElse (curResult._startPoint.distanceTo(points.Item(0)) * 1000 < options.pointTolerance)) Then    'check if startPoint of route is at first point 
                        Dim curTrackLength As Double = curResult.distance * 1000

                        ' A track shorter than the gap between the farthest circles cannot reach
                        ' both of them. For points 3 km apart with a 200 m tolerance, the limit is
                        ' 3000 - 400 = 2600 m, so a 2.5 km track is excluded.
                        If (curTrackLength > maxExpectedCircleDistance) Then
                            refinedResults.Add(curResult)
                        Else
                            totalExcluded += 1

                        End If
                    End If
                End If
            Next

            Debug.print($"We excluded {totalExcluded} from the search by testing the circles")

            Debug.print("Refining completed. We had {0} results. These files now needs to be checked one by one.", refinedResults.Count)
            Dim total As Integer = refinedResults.Count
            Dim counter As Integer = 0
            Dim results As New List(Of SearchResult)

            Dim searchDictionary As New ConcurrentDictionary(Of String, Boolean)
            ' Each remaining track's GPX file is read in parallel, and matches go into results
            ' under SyncLock because List is not thread-safe. A cancelled item skips the GPX check
            ' but still counts toward progress, so the percentage keeps advancing.
            Parallel.ForEach(refinedResults, Sub(curResult)
                                                 If (bgWorker.CancellationPending = False) Then

                                                     Dim filename As String = curResult.filename
                                                     Dim trackName As String = curResult.trackName
                                                     Try
                                                         Dim gpxReader As New GpxReader(filename)

                                                         ' The interpolating matcher is used only when
                                                         ' algorithms are enabled; otherwise
                                                         ' trackMatchesPoint is called with the same
                                                         ' arguments.
                                                         If options.useInterpolation AndAlso bUseNoAlgorithms = False Then

                                                             If gpxReader.trackMatchesPointAdvanced(trackName, curResult, options.routePoints, options.customScanningInterval, options.pointTolerance, options.pointsInExactOrder, options.firstPointAlsoStartPoint, bUseNoAlgorithms) Then
                                                                 SyncLock results
                                                                     results.Add(curResult)
                                                                 End SyncLock

                                                             End If
                                                         Else
                                                             If gpxReader.trackMatchesPoint(trackName, curResult, options.routePoints, options.customScanningInterval, options.pointTolerance, options.pointsInExactOrder, options.firstPointAlsoStartPoint, bUseNoAlgorithms) Then
                                                                 SyncLock results
                                                                     results.Add(curResult)
                                                                 End SyncLock

                                                             End If
                                                         End If
                                                     Finally
                                                         searchDictionary.TryRemove(filename, Nothing)
                                                     End Try
                                                 End If
                                                 SyncLock progressLockObject
                                                     counter = counter + 1
                                                     If (total > 0) Then
                                                         ' The Double percentage is converted to the event's
                                                         ' Integer parameter: 1 of 3 gives 33.33, which
                                                         ' becomes 33, and 2 of 3 gives 66.67, which becomes
                                                         ' 67.
                                                         Dim percentProgress = 100 * counter / total
                                                         RaiseEvent reportProgress(percentProgress, New Tuple(Of Integer, Integer)(counter, total))
                                                     End If
                                                 End SyncLock
                                             End Sub)
            ' The parallel loop adds matches in no fixed order; the sort below restores a
            ' deterministic order.
            result = results

        End If

        showStatus(sw, "einde query")
        ' Sorts by trackStartDate in descending order, newest first, by comparing y to x.
        result.Sort(Function(x, y) y.trackStartDate.CompareTo(x.trackStartDate))

        Return result


    End Function

    ''' <summary>
    ''' Each route point becomes a circle of radius allowedRadius. The farthest pair of centres
    ''' minus both radii is the shortest distance a track needs to cover to touch those two circles.
    ''' </summary>
    Private Function calculateLargestDistanceBetweenCircles(points As List(Of coordinate), allowedRadius As Double) As Double
        Dim circles As New List(Of Circle)
        For Each p In points
            circles.Add(New Circle(p, allowedRadius))
        Next
        Return FindFurthestCircles(circles) - 2.0 * allowedRadius
    End Function

    ''' <summary>
    ''' Checks every unordered pair once, which is O(n squared). With fewer than two circles the
    ''' loops never run, and Double.MinValue * 1000 overflows to negative infinity.
    ''' calculateLargestDistanceBetweenCircles is only reached with at least two points.
    ''' </summary>
    Public Function FindFurthestCircles(circles As List(Of Circle)) As Double
        Dim maxDist As Double = Double.MinValue

        For i As Integer = 0 To circles.Count - 2
            For j As Integer = i + 1 To circles.Count - 1
                Dim distance As Double = circles(i).center.distanceTo(circles(j).center)

                If distance > maxDist Then
                    maxDist = distance
                End If
            Next
        Next

        ' distanceTo returns kilometres, so the result is scaled to metres to match the tolerance.
        Return maxDist * 1000
    End Function

End Class
