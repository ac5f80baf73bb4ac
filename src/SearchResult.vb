''' <summary>
''' One track found by TrackDatabase.executeSearch. The figures are those of GpxResult, which
''' writes them into the database; this class reads them back under the names the track window
''' uses.
''' </summary>
Public Class SearchResult
    Inherits GpxResult

    Public Property filename As String
    Public Property lastModified As Date
    Public Property speed_Avg As Double
    ''' <summary>
    ''' The stored shape type; 0 when the database holds none.
    ''' </summary>
    Public Shadows Property shapeType As Double

    Public Property trackName As String
        Get
            Return name
        End Get
        Set(value As String)
            name = value
        End Set
    End Property

    ''' <summary>
    ''' Seconds between two logged points of the file.
    ''' </summary>
    Public Property loggingInterval As Integer
        Get
            Return trackInterval
        End Get
        Set(value As Integer)
            trackInterval = value
        End Set
    End Property

    ''' <summary>
    ''' Dates are UTC, as they are stored.
    ''' </summary>
    Public Property trackStartDate As Date
        Get
            Return startTimeUTC
        End Get
        Set(value As Date)
            startTimeUTC = value
        End Set
    End Property

    Public Property trackEndDate As Date
        Get
            Return endTimeUTC
        End Get
        Set(value As Date)
            endTimeUTC = value
        End Set
    End Property

    Public Property ascent As Double
        Get
            Return totalAscent
        End Get
        Set(value As Double)
            totalAscent = value
        End Set
    End Property

    Public Property descent As Double
        Get
            Return totalDescent
        End Get
        Set(value As Double)
            totalDescent = value
        End Set
    End Property

    Public Property speed_Max As Double
        Get
            Return vMax
        End Get
        Set(value As Double)
            vMax = value
        End Set
    End Property

    Public Property angle As Double
        Get
            Return direction
        End Get
        Set(value As Double)
            direction = value
        End Set
    End Property

    Public Property _startPoint As coordinate
        Get
            Return point_Start
        End Get
        Set(value As coordinate)
            point_Start = value
        End Set
    End Property

    Public Property _endPoint As coordinate
        Get
            Return point_End
        End Get
        Set(value As coordinate)
            point_End = value
        End Set
    End Property

    Public Property _trackArea As Area
        Get
            Return coveredArea
        End Get
        Set(value As Area)
            coveredArea = value
        End Set
    End Property

    ''' <summary>
    ''' Whole seconds from the start to the end date.
    ''' </summary>
    Public ReadOnly Property duration_Seconds As Double
        Get
            Return duration
        End Get
    End Property

End Class
