''' <summary>
''' Holds the summary of one parsed track: names, times, distance, climb, speed and endpoints, with
''' some values derived on read. The averages divide distance by either moving seconds or the full
''' UTC span. The shape ratio compares the width and height of the covered area.
''' </summary>
Public Class GpxResult

    Public Property name As String
    Public Property startTime As Date
    Public Property endtime As Date
    ''' <summary>
    ''' Starts at -1 until a caller assigns an interval.
    ''' </summary>
    Public Property trackInterval As Integer = -1

    Public Property startTimeUTC As Date
    Public Property endTimeUTC As Date
    Public Property timeZoneInfo As String
    Public Property distance As Double
    Public Property coveredArea As Area
    Public Property totalAscent As Double
    Public Property totalDescent As Double
    Public Property vMax As Double
    Public Property movingTimeSeconds As Long
    Public Property elevationProfile As String
    Public Property direction As Double
    Public Property isLoop As Boolean
    Public Property point_Start As coordinate
    Public Property point_End As coordinate


    ''' <summary>
    ''' Width over height of the covered area: the northwest corner's distance to the northeast
    ''' corner divided by its distance to the southwest corner, so an area 2 wide and 1 high gives
    ''' 2.0.
    ''' </summary>
    ReadOnly Property shapeType As Double
        Get
            Dim nw = Me.coveredArea.getNW
            Dim sw = Me.coveredArea.getSW
            Dim ne = Me.coveredArea.getNE
            Dim se = Me.coveredArea.getSW

            Dim dx = nw.distanceTo(ne)

            Dim dy = nw.distanceTo(sw)

            Return dx / dy
        End Get
    End Property

    ''' <summary>
    ''' Distance per hour of moving time, rounded to two decimals; for example 5 over 1800 seconds
    ''' gives 3600 * 5 / 1800 = 10.0. Zero moving time returns 0 instead of dividing.
    ''' </summary>
    ReadOnly Property vMovingAverage As Double
        Get
            If Me.movingTimeSeconds = 0 Then Return 0
            Return Math.Round(3600 * Me.distance / Me.movingTimeSeconds, 2)
        End Get
    End Property

    ReadOnly Property vAverage As Double
        Get
            If Me.duration = 0 Then Return 0
            Return Math.Round(3600 * Me.distance / Me.duration, 2)
        End Get
    End Property

    ''' <summary>
    ''' Whole seconds between the UTC start and end, so vAverage includes stopped time.
    ''' </summary>
    ReadOnly Property duration As Long
        Get
            Return DateDiff(DateInterval.Second, Me.startTimeUTC, Me.endTimeUTC)
        End Get
    End Property

End Class
