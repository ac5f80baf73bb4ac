Imports System.Data.SQLite

''' <summary>
''' Writing side of the track database that TrackDatabase searches (same file and connection):
''' creates the FILES and TRACKS tables, writes the tracks of indexed GPX files, counts, deletes
''' and clears them. TRACKS.FILE holds the ROWID of the file in FILES; dates are UTC.
''' </summary>
Public Class gpxDatabase

    Private Const CREATE_TABLES As String =
        "CREATE TABLE IF NOT EXISTS FILES(FILENAME TEXT NOT NULL UNIQUE, LASTMODIFIED DATETIME, LOGGINGINTERVAL INTEGER);" &
        "CREATE TABLE IF NOT EXISTS TRACKS(FILE INTEGER NOT NULL, NAME TEXT, STARTDATE DATETIME, ENDDATE DATETIME, DURATION INTEGER, DISTANCE REAL, ASCENT REAL, DESCENT REAL, SHAPETYPE REAL, ISLOOP BOOLEAN, DIRECTION REAL, LAT_MIN REAL, LNG_MIN REAL, LAT_MAX REAL, LNG_MAX REAL, STARTX REAL, STARTY REAL, STOPX REAL, STOPY REAL, VMAX REAL, VAVERAGE REAL, VAVERAGEMOVING REAL);"

    ''' <summary>
    ''' An open connection to the database file beside the program, with both tables in place.
    ''' </summary>
    Private Shared Function openConnection() As SQLiteConnection
        Dim cnn As New SQLiteConnection(New TrackDatabase().con)
        cnn.Open()
        Using cmd As New SQLiteCommand(CREATE_TABLES, cnn)
            cmd.ExecuteNonQuery()
        End Using
        Return cnn
    End Function

    Public Shared Function GetDistinctFilenameCount() As Integer
        Using cnn As SQLiteConnection = openConnection()
            Using cmd As New SQLiteCommand("SELECT COUNT(DISTINCT FILENAME) FROM FILES", cnn)
                Return Convert.ToInt32(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    Public Shared Sub clearDatabase()
        Using cnn As SQLiteConnection = openConnection()
            Using cmd As New SQLiteCommand("DELETE FROM TRACKS; DELETE FROM FILES", cnn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The indexed files with their last write time (UTC), so an import skips unchanged files.
    ''' </summary>
    Public Shared Function getIndexedFiles() As Dictionary(Of String, Date)
        Dim result As New Dictionary(Of String, Date)
        Using cnn As SQLiteConnection = openConnection()
            Using cmd As New SQLiteCommand("SELECT FILENAME, LASTMODIFIED FROM FILES", cnn)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        result(reader.GetString(0)) = reader.GetDateTime(1)
                    End While
                End Using
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Removes the tracks of the file, then the file itself, from the database.
    ''' </summary>
    Public Sub deleteFile(filename As String)
        Using cnn As SQLiteConnection = openConnection()
            Using cmd As New SQLiteCommand("DELETE FROM TRACKS WHERE FILE IN (SELECT ROWID FROM FILES WHERE FILENAME=@FILENAME); DELETE FROM FILES WHERE FILENAME=@FILENAME", cnn)
                cmd.Parameters.AddWithValue("@FILENAME", filename)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Writes one read GPX file and its tracks. A shape type that can't be computed (a track
    ''' without height or width) is stored as NULL.
    ''' </summary>
    Public Shared Sub writeImportResult(result As gpxImportResult)
        Using cnn As SQLiteConnection = openConnection()
            Using transaction As SQLiteTransaction = cnn.BeginTransaction()
                Dim fileId As Long
                Using cmd As New SQLiteCommand("INSERT INTO FILES(FILENAME, LASTMODIFIED, LOGGINGINTERVAL) VALUES(@FILENAME, @LASTMODIFIED, @LOGGINGINTERVAL); SELECT last_insert_rowid()", cnn, transaction)
                    cmd.Parameters.AddWithValue("@FILENAME", result.filename)
                    cmd.Parameters.AddWithValue("@LASTMODIFIED", DateTime.SpecifyKind(result.lastModified, DateTimeKind.Unspecified))
                    cmd.Parameters.AddWithValue("@LOGGINGINTERVAL", result.loggingInterval)
                    fileId = Convert.ToInt64(cmd.ExecuteScalar())
                End Using

                For Each track As GpxResult In result.tracks.Where(Function(t) t.coveredArea IsNot Nothing)
                    Using cmd As New SQLiteCommand("INSERT INTO TRACKS(FILE, NAME, STARTDATE, ENDDATE, DURATION, DISTANCE, ASCENT, DESCENT, SHAPETYPE, ISLOOP, DIRECTION, LAT_MIN, LNG_MIN, LAT_MAX, LNG_MAX, STARTX, STARTY, STOPX, STOPY, VMAX, VAVERAGE, VAVERAGEMOVING) " &
                                                   "VALUES(@FILE, @NAME, @STARTDATE, @ENDDATE, @DURATION, @DISTANCE, @ASCENT, @DESCENT, @SHAPETYPE, @ISLOOP, @DIRECTION, @LAT_MIN, @LNG_MIN, @LAT_MAX, @LNG_MAX, @STARTX, @STARTY, @STOPX, @STOPY, @VMAX, @VAVERAGE, @VAVERAGEMOVING)", cnn, transaction)
                        Dim shapeType As Double = track.shapeType
                        With cmd.Parameters
                            .AddWithValue("@FILE", fileId)
                            .AddWithValue("@NAME", track.name)
                            .AddWithValue("@STARTDATE", DateTime.SpecifyKind(track.startTimeUTC, DateTimeKind.Unspecified))
                            .AddWithValue("@ENDDATE", DateTime.SpecifyKind(track.endTimeUTC, DateTimeKind.Unspecified))
                            .AddWithValue("@DURATION", track.duration)
                            .AddWithValue("@DISTANCE", track.distance)
                            .AddWithValue("@ASCENT", track.totalAscent)
                            .AddWithValue("@DESCENT", track.totalDescent)
                            .AddWithValue("@SHAPETYPE", If(Double.IsNaN(shapeType) OrElse Double.IsInfinity(shapeType), CObj(DBNull.Value), shapeType))
                            .AddWithValue("@ISLOOP", track.isLoop)
                            .AddWithValue("@DIRECTION", track.direction)
                            .AddWithValue("@LAT_MIN", track.coveredArea.getMinLat)
                            .AddWithValue("@LNG_MIN", track.coveredArea.getMinLon)
                            .AddWithValue("@LAT_MAX", track.coveredArea.getMaxLat)
                            .AddWithValue("@LNG_MAX", track.coveredArea.getMaxLon)
                            .AddWithValue("@STARTX", track.point_Start.longitude)
                            .AddWithValue("@STARTY", track.point_Start.latitude)
                            .AddWithValue("@STOPX", track.point_End.longitude)
                            .AddWithValue("@STOPY", track.point_End.latitude)
                            .AddWithValue("@VMAX", track.vMax)
                            .AddWithValue("@VAVERAGE", track.vAverage)
                            .AddWithValue("@VAVERAGEMOVING", track.vMovingAverage)
                        End With
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                transaction.Commit()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Writes the photos that have a position and a date, in the order of their dates, as one
    ''' track named "Photos" under the file name of the first of them, replacing what that file
    ''' held.
    ''' </summary>
    Public Shared Sub WritePhotoInfoListToDatabase(photos As List(Of PhotoInfo))
        Dim located As List(Of PhotoInfo) = photos.Where(Function(p) p.hasValidCoordinates AndAlso p.exifDate.Ticks > 0).OrderBy(Function(p) p.exifDate).ToList
        If located.Count = 0 Then Return

        Dim points As List(Of wptType) = located.Select(Function(p) New wptType With {.lat = p.getCoordinates.latitude, .lon = p.getCoordinates.longitude, .time = p.exifDate, .timeSpecified = True}).ToList
        Dim result As New gpxImportResult
        result.filename = located.First.FileName
        result.lastModified = IO.File.GetLastWriteTimeUtc(result.filename)
        Call New gpxDatabase().deleteFile(result.filename)
        Dim track As GpxResult = GpxReader.calculateTrackFigures("Photos", points)
        result.tracks.Add(track)
        result.loggingInterval = track.trackInterval
        writeImportResult(result)
    End Sub

End Class
