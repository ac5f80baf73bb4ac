''' <summary>
''' The options of one track database search (TrackDatabase.executeSearch). Each check flag turns
''' on the filter that reads the values next to it. Distances in km, speeds in km/h, durations in
''' seconds, pointTolerance in metres, dates UTC.
''' </summary>
Public Class SearchParameters

    ''' <summary>
    ''' Which part of the track must lie in routeBounds. COMPLETE_TRACK is the default.
    ''' </summary>
    Public Enum routeBoundMethod
        COMPLETE_TRACK
        START_ONLY
        END_ONLY
        ANY
    End Enum

    Public Enum RouteTypes
        ANY
        LOOPER
        STRAIGHT_LINE
    End Enum

    Public Enum SPEEDMODE
        AVERAGE
        MAXIMUM
        MOVING_AVERAGE
    End Enum

    Public Property checkDistance As Boolean
    Public Property minDistance As Double
    Public Property maxDistance As Double

    Public Property checkTrackName As Boolean
    Public Property invertTrackName As Boolean
    Public Property trackname As String

    Public Property searchDatePeriod As Boolean
    Public Property date1 As Date
    Public Property date2 As Date

    Public Property checkStarthour As Boolean
    Public Property startHour As Integer
    Public Property endHour As Integer

    Public Property checkDuration As Boolean
    Public Property minTrackDuration As Double
    Public Property maxTrackDuration As Double

    Public Property checkRouteType As Boolean
    Public Property routeType As RouteTypes

    Public Property searchStartPoint As Boolean
    Public Property startLocation As coordinate

    Public Property checkFrom As Boolean
    Public Property fromCoordinate As coordinate
    Public Property checkTo As Boolean
    Public Property toCoordinate As coordinate
    Public Property searchRadius As Double

    Public Property checkSpeed As Boolean
    Public Property checkSpeedMode As SPEEDMODE
    Public Property minSpeed As Double
    Public Property maxSpeed As Double

    Public Property checkRouteBounds As Boolean
    Public Property routeBoundType As routeBoundMethod
    Public Property routeBounds As Area

    Public Property searchShape As Boolean
    Public Property shape As Double
    Public Property direction As Double

    Public Property checkRoutePoints As Boolean
    Public Property checkSingleRoutePoint As Boolean
    Public Property routePoints As List(Of coordinate)
    Public Property pointTolerance As Double
    Public Property pointsInExactOrder As Boolean
    Public Property firstPointAlsoStartPoint As Boolean
    Public Property useInterpolation As Boolean
    Public Property useNoAlgorithms As Boolean
    Public Property customScanningInterval As Integer

End Class
