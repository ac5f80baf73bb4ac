''' <summary>
''' One record of the photo database (filename, date, position and elevation of a photo), also used
''' as one line of feedback of a database scan.
''' </summary>
Public Class dbEntry
    Public Enum scanResults
        FILE_READ = 0
        FILE_ADDED = 1
        FILE_REMOVED = 2
        FILE_SKIPPED_NO_GPS = 3
        FILE_SKIPPED_NO_DATE = 4
    End Enum

    Public Property filename As String
    Public Property exifDate As Date
    Public Property latitude As Double
    Public Property longitude As Double
    Public Property elevation As Double
    Public Property hasCoordinates As Boolean
    ''' <summary>
    ''' Entries read from the database file keep FILE_READ; a scan sets the outcome per file.
    ''' </summary>
    Public Property ScanResultType As scanResults = scanResults.FILE_READ
    Private message As String

    ''' <summary>
    ''' A default date (zero ticks) means the photo has no date.
    ''' </summary>
    Public ReadOnly Property hasDate As Boolean
        Get
            Return exifDate.Ticks > 0
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Sub New(filename As String, result As scanResults, message As String)
        Me.filename = filename
        Me.ScanResultType = result
        Me.message = message
    End Sub

    Public Function clone() As dbEntry
        Return DirectCast(Me.MemberwiseClone(), dbEntry)
    End Function

    Public Function getCoordinate() As coordinate
        Return New coordinate(latitude, longitude)
    End Function

    ''' <summary>
    ''' text of the status column of the importer
    ''' </summary>
    Public Function getTypeAsString() As String
        Dim result As String
        Select Case ScanResultType
            Case scanResults.FILE_ADDED
                result = "Added"
            Case scanResults.FILE_REMOVED
                result = "Removed"
            Case scanResults.FILE_SKIPPED_NO_GPS
                result = "No GPS data"
            Case scanResults.FILE_SKIPPED_NO_DATE
                result = "No date"
            Case Else
                result = "Read"
        End Select
        If Not String.IsNullOrEmpty(message) Then
            result &= " (" & message & ")"
        End If
        Return result
    End Function

    Public Shared Function getListOfFilenames(entries As List(Of dbEntry)) As List(Of String)
        Return (From entry As dbEntry In entries Select entry.filename).ToList
    End Function
End Class
