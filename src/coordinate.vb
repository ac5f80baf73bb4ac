' Represents a latitude/longitude point in decimal degrees with an optional timestamp and name,
' and supplies spherical geometry on it: haversine distance in kilometres, initial bearing, speed,
' offsets given in metres, and box and polygon containment. Text enters through tryConverseDual,
' which passes the string to nine private extractors in turn. Each extractor normalises it with
' cleanValueReference, matches one regex, and converts the captured parts through
' tryParseDecimalDP and convertDegreesMinutesSeconds. It then checks the range and applies the
' N/S/E/W sign. Output goes through several string formatters that differ in culture, separator
' and precision, and through GMap.NET PointLatLng conversions.
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Nothing in the class clamps the properties; only tryParse and the private text extractors reject
''' values outside ±90 and ±180.
''' </summary>
Public Class coordinate
    Public Property latitude As Double
    Public Property longitude As Double
    ''' <summary>
    ''' Left at the default Date value by the constructors that take no timestamp, which
    ''' hasValidTimestamp reports as having no timestamp.
    ''' </summary>
    Public Property timestamp As Date
    ''' <summary>
    ''' Empty unless set through the name constructor or directly; Equals and clone both include it.
    ''' </summary>
    Public Property name As String = ""


    ''' <summary>
    ''' Matches on latitude and longitude only, with exact Double equality, so timestamp and name
    ''' are ignored, unlike in Equals. A Nothing list gives False.
    ''' </summary>
    Public Shared Function isInList(coordinateToCheck As coordinate, list As List(Of coordinate)) As Boolean
        If list IsNot Nothing Then
            For Each loc As coordinate In list
                If loc.latitude = coordinateToCheck.latitude AndAlso loc.longitude = coordinateToCheck.longitude Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' The invariant culture keeps the decimal separator a dot, so 52.5 gives "52.5" whatever the
    ''' regional settings.
    ''' </summary>
    Public Function getLatitudeS() As String
        Dim cult As CultureInfo = CultureInfo.InvariantCulture
        Return latitude.ToString(cult)
    End Function

    Public Function getLongitudeS() As String
        Dim cult As CultureInfo = CultureInfo.InvariantCulture
        Return longitude.ToString(cult)
    End Function

    ''' <summary>
    ''' Northwest gives the upper latitude and lower longitude limits, and Southeast gives the lower
    ''' latitude and upper longitude limits, all inclusive. This requires Northwest.longitude &lt;=
    ''' Southeast.longitude. Example: the box (10, 0)-(0, 10) contains (5, 5) and its corner (10,
    ''' 10).
    ''' </summary>
    Public Shared Function IsCoordinateWithinBounds(bounds As (Northwest As coordinate, Southeast As coordinate), testCoord As coordinate) As Boolean
        ' Extract bounds
        Dim nw As coordinate = bounds.Northwest
        Dim se As coordinate = bounds.Southeast

        ' Check if the point is within the bounds
        Return testCoord.latitude <= nw.latitude AndAlso testCoord.latitude >= se.latitude AndAlso testCoord.longitude >= nw.longitude AndAlso testCoord.longitude <= se.longitude
    End Function

    ''' <summary>
    ''' Ray-casting test with latitude as y and longitude as x. Each edge that straddles the point's
    ''' latitude and crosses it at a smaller longitude flips the result, so an odd number of
    ''' crossings means inside. The ring is closed implicitly from the last vertex to the first, and
    ''' an empty list gives False.
    ''' </summary>
    Public Shared Function IsPointInPolygon(point As coordinate, polygon As List(Of coordinate)) As Boolean
        Dim result As Boolean = False
        ' Starting j at the last index makes the first pass test the closing edge from the last
        ' vertex back to the first.
        Dim j As Integer = polygon.Count - 1

        For i As Integer = 0 To polygon.Count - 1
            Dim pi As coordinate = polygon(i)
            Dim pj As coordinate = polygon(j)

            ' The half-open test (< on one side, >= on the other) counts a vertex lying exactly on
            ' the point's latitude once. It also guarantees that pi and pj differ in latitude, so
            ' the division below never divides by zero.
            If (pi.latitude < point.latitude AndAlso pj.latitude >= point.latitude) _
            OrElse (pj.latitude < point.latitude AndAlso pi.latitude >= point.latitude) Then
                ' Interpolates the edge's longitude at the point's latitude. Example: take the
                ' square (0,0), (0,10), (10,10), (10,0) and the point (5,5). Only the edge from
                ' (10,0) to (0,0) both straddles latitude 5 and lies west of it (longitude 0 < 5).
                ' That is one crossing, so the point is inside.
                If pi.longitude + (point.latitude - pi.latitude) / (pj.latitude - pi.latitude) * (pj.longitude - pi.longitude) < point.longitude Then
                    result = Not result
                End If
            End If
            j = i
        Next

        Return result
    End Function

    ''' <summary>
    ''' distance is in metres and direction is a bearing in degrees clockwise from north, unlike
    ''' distanceTo, which works in kilometres. The result carries no timestamp or name.
    ''' </summary>
    Public Function calculateOffset(distance As Double, direction As Double) As coordinate
        Return CalculateOffsetCoordinate(latitude, longitude, distance, direction)
    End Function

    ''' <summary>
    ''' Spherical destination-point formula on a sphere of radius 6378137 m. Example: from (0, 0),
    ''' going 1000 m at bearing 0 gives an angular distance of about 0.0001568 rad. lat2 is then
    ''' about 0.008983° and the longitude stays 0.
    ''' </summary>
    Private Function CalculateOffsetCoordinate(lat As Double, lon As Double, distance As Double, bearing As Double) As coordinate
        Dim earthRadius As Double = 6378137 ' Earth radius in meters
        Dim lat1 As Double = DegreesToRadians(lat)
        Dim lon1 As Double = DegreesToRadians(lon)
        Dim radiusBearing As Double = DegreesToRadians(bearing)
        Dim lat2 As Double = Math.Asin(Math.Sin(lat1) * Math.Cos(distance / earthRadius) + Math.Cos(lat1) * Math.Sin(distance / earthRadius) * Math.Cos(radiusBearing))
        ' Atan2 keeps the longitude change in the right quadrant; the change is added to the start
        ' longitude.
        Dim lon2 As Double = lon1 + Math.Atan2(Math.Sin(radiusBearing) * Math.Sin(distance / earthRadius) * Math.Cos(lat1), Math.Cos(distance / earthRadius) - Math.Sin(lat1) * Math.Sin(lat2))
        Dim newLat As Double = RadiansToDegrees(lat2)
        Dim newLon As Double = RadiansToDegrees(lon2)
        Return New coordinate(newLat, newLon)
    End Function

    Private Function DegreesToRadians(degrees As Double) As Double
        Return degrees * Math.PI / 180
    End Function

    Private Function RadiansToDegrees(radians As Double) As Double
        Return radians * 180 / Math.PI
    End Function

    ''' <summary>
    ''' Timestamp and name stay at their defaults after conversion from PointLatLng.
    ''' </summary>
    Public Shared Function fromGmapCoordinats(coordinates As GMap.NET.PointLatLng) As coordinate
        Return New coordinate(coordinates.Lat, coordinates.Lng)
    End Function

    Public Function getGmapCoordinates() As GMap.NET.PointLatLng
        Return New GMap.NET.PointLatLng(latitude, longitude)
    End Function

    ''' <summary>
    ''' Latitude is negated and longitude shifted by 180° toward the other side. Example: (52, 4)
    ''' gives (-52, -176); longitude 0 becomes 180 and -10 becomes 170.
    ''' </summary>
    Public Function getAntipode() As coordinate
        Return New coordinate() With {.latitude = -latitude,
                                      .longitude = If(longitude > 0, longitude - 180, longitude + 180)}
    End Function

    ''' <summary>
    ''' Parses with the current culture's number format, then rejects latitude outside -90..90 or
    ''' longitude outside -180..180. On failure location is left unchanged; for example "91" with
    ''' "4" returns False.
    ''' </summary>
    Public Shared Function tryParse(latitude As String, longitude As String, ByRef location As coordinate) As Boolean
        Dim lat As Double
        Dim lon As Double

        If Double.TryParse(latitude, lat) AndAlso Double.TryParse(longitude, lon) AndAlso lat >= -90 AndAlso lat <= 90 AndAlso lon >= -180 AndAlso lon <= 180 Then
            location = New coordinate(lat, lon)
            Return True
        End If

        Return False
    End Function

    Public sub New(latitude As Double, longitude As Double, timestamp As Date)
        Me.latitude = latitude
        Me.longitude = longitude
        Me.timestamp = timestamp
    End Sub

    ''' <summary>
    ''' Leaves timestamp at its default, so hasValidTimestamp returns False for points made this
    ''' way.
    ''' </summary>
    Public Sub New(latitude As Double, longitude As Double)
       Me.latitude = latitude
       Me.longitude = longitude
    End Sub

    Public Sub New(name As String, latitude As Double, longitude As Double)
        Me.name = name
        Me.latitude = latitude
        Me.longitude = longitude
    End Sub

    Public Sub New()

    End Sub

    ''' <summary>
    ''' True only when timestamp differs from the default Date value, whose tick count is zero.
    ''' </summary>
    Public Function hasValidTimestamp() As Boolean
        Return timestamp.Ticks > 0
    End Function

    ''' <summary>
    ''' Average speed in metres per second: distanceTo gives kilometres, which are multiplied by
    ''' 1000 and divided by the absolute time difference in seconds. Example: points 1 km apart with
    ''' timestamps 100 s apart give 10. Identical timestamps give 0 instead of a division by zero.
    ''' </summary>
    Public Function speedTo(coo As coordinate) As Double
        Dim durr As TimeSpan

        ' Subtracting the earlier time from the later keeps the duration positive whichever point
        ' is newer.
        If Date.Compare(timestamp, coo.timestamp) > 0 Then
            durr = timestamp - coo.timestamp
        Else
            durr = coo.timestamp - timestamp
        End If

        Dim distanceM As Double = distanceTo(coo) * 1000

        If durr.TotalMilliseconds = 0 Then
            Return 0
        Else
            Return distanceM / (durr.TotalMilliseconds / 1000)
        End If
    End Function

    ''' <summary>
    ''' True if any two different points lie closer than twice radius, so circles of that radius
    ''' around them would intersect. radius is in kilometres because distanceTo is. Example: two
    ''' points 1.5 km apart overlap with radius 1 but not with radius 0.7. Fewer than two points
    ''' gives False.
    ''' </summary>
    Public Shared Function isOverlap(points As List(Of coordinate), radius As Double) As Boolean
        Dim hasOverlap As Boolean = False

        For i As Integer = 0 To points.Count - 1
            For j As Integer = 0 To points.Count - 1
                If i <> j Then
                    ' Each pair is tested twice, as (i, j) and as (j, i), and the loops run to the
                    ' end even after a hit.
                    If points(i).distanceTo(points(j)) < radius * 2 Then
                        If i <> 0 Or j <> 0 Then
                            hasOverlap = True
                        End If
                    End If
                End If
            Next
        Next

        Return hasOverlap
    End Function

    ''' <summary>
    ''' All four fields must match, including timestamp and name, so two points at the same place
    ''' can be unequal here while isInList treats them as the same.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If TypeOf obj Is coordinate Then
            Dim other As coordinate = obj
            Return other.latitude = latitude And other.longitude = longitude And other.timestamp.Equals(timestamp) And other.name = name
        End If

        Return False
    End Function

    ''' <summary>
    ''' Copies the four value fields into a new instance, so changing the copy leaves the original
    ''' untouched.
    ''' </summary>
    Public Function clone() As coordinate
        Return New coordinate() With {.latitude = latitude,
                                      .longitude = longitude,
                                      .timestamp = timestamp,
                                      .name = name}
    End Function

    ''' <summary>
    ''' Eight decimals, separated by a semicolon. String.Format uses the current culture, so the
    ''' decimal separator follows regional settings, unlike getSystemLocation.
    ''' </summary>
    Public Function getXYstring() As String
        Return String.Format("{0:0.00000000};{1:0.00000000}", latitude, longitude)
    End Function

    ''' <summary>
    ''' Initial great-circle bearing from this point to coo, in degrees clockwise from north. Atan2
    ''' gives -180..180, and adding 360 and then taking Mod 360 maps that into 0..360. Example: from
    ''' (0, 0) to (0, 1), y = sin(1°) and x = 0, so the result is 90, due east.
    ''' </summary>
    Public Function calcBearingWith(coo As coordinate) As Double
        Dim lat1 As Double = Me.latitude * Math.PI / 180.0
        Dim lon1 As Double = Me.longitude * Math.PI / 180.0
        Dim lat2 As Double = coo.latitude * Math.PI / 180.0
        Dim lon2 As Double = coo.longitude * Math.PI / 180.0

        Dim dlon As Double = lon2 - lon1

        Dim y As Double = Math.Sin(dlon) * Math.Cos(lat2)
        Dim x As Double = Math.Cos(lat1) * Math.Sin(lat2) - Math.Sin(lat1) * Math.Cos(lat2) * Math.Cos(dlon)

        Return (Math.Atan2(y, x) * 180 / Math.PI + 360) Mod 360
    End Function

    ''' <summary>
    ''' Haversine great-circle distance in kilometres on a sphere of radius 6376.5 km; a Nothing
    ''' argument gives 0. Example: (0, 0) to (1, 0) is 0.017453 rad, which gives about 111.29 km.
    ''' </summary>
    Public Function distanceTo(locc As coordinate) As Double
        If locc Is Nothing Then
            Return 0
        End If

        Dim lat1 As Double = Me.latitude * Math.PI / 180.0
        Dim lon1 As Double = Me.longitude * Math.PI / 180.0
        Dim lat2 As Double = locc.latitude * Math.PI / 180.0
        Dim lon2 As Double = locc.longitude * Math.PI / 180.0
        Dim dlon As Double = lon2 - lon1

        ' a is the haversine of the central angle, and c = 2·asin(√a) turns it into the angle in
        ' radians.
        Dim a As Double = Math.Pow(Math.Sin((lat2 - lat1) / 2), 2) + Math.Cos(lat1) * Math.Cos(lat2) * Math.Pow(Math.Sin(dlon / 2), 2)
        Dim c As Double = 2 * Math.Asin(Math.Sqrt(a))
        Return 6376.5 * c
    End Function

    ''' <summary>
    ''' Parses with a dot decimal separator and a comma group separator whatever the user's culture.
    ''' Because NumberStyles.Any is used, a comma is read as a thousands separator, not as a decimal
    ''' point. No range check is made, and Nothing is returned if either string fails.
    ''' </summary>
    Public Shared Function fromString(latitude As String, longitude As String) As coordinate
        Dim result As New coordinate
        ' InvariantCulture itself is read-only, so a clone is needed before its NumberFormat can
        ' be changed.
        Dim culture As CultureInfo = CType(CultureInfo.InvariantCulture.Clone(), CultureInfo)
        Dim lat As Double
        Dim lon As Double

        culture.NumberFormat.NumberDecimalSeparator = "."
        culture.NumberFormat.NumberGroupSeparator = ","

        If Double.TryParse(latitude, NumberStyles.Any, culture, lat) AndAlso Double.TryParse(longitude, NumberStyles.Any, culture, lon) Then
            result.latitude = lat
            result.longitude = lon

            Return result
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Turns an east-west distance in kilometres into degrees of longitude by measuring how many
    ''' kilometres one degree of longitude spans at this latitude. Example: at latitude 60 one
    ''' degree is about 55.65 km, so 10 km gives about 0.18°. At a pole the span is 0 km, so the
    ''' division has no finite result.
    ''' </summary>
    Public Function calc_horizontal_movement(distance As Double) As Double
        Dim locc As New coordinate(Me.latitude, Me.longitude + 1)
        Dim distanceForDegreeLongitude As Double = locc.distanceTo(Me)

        Return distance / distanceForDegreeLongitude
    End Function

    ''' <summary>
    ''' Uses a fixed 111 km per degree of latitude whatever the position; for example 5.55 km gives
    ''' 0.05°.
    ''' </summary>
    Public Function calc_vertical_movement(desiredDistance As Double) As Double
        Return desiredDistance / 111.0
    End Function

    ''' <summary>
    ''' Three spaces separate the values, which are formatted with the current culture.
    ''' </summary>
    Public Function getAsString() As String
        Return String.Format("{0}   {1}", latitude, longitude)
    End Function

    ''' <summary>
    ''' Interpolation also uses the current culture, so a comma-decimal culture produces text such
    ''' as "(52,5,4,8)".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return $"({latitude},{longitude})"
    End Function

    ''' <summary>
    ''' Letters before degrees, minutes and seconds, for example "N 52 30 0, E 4 50 0", which gives
    ''' (52.5, 4.8333…). The degree, minute and second marks and the separator between the halves
    ''' are optional. Degrees take no minus sign.
    ''' </summary>
    Private Shared Function tryExtractHourMinutesSecondsLettersBefore(ByVal value As String, ByRef latitude As Double, ByRef longitude As Double) As Boolean
        cleanValueReference(value)

        ' The format of the expression
        Dim pattern As String = "^(?<latLetter>[NS])[ ]*(?<latitudeDegrees>[0-9]+)[ ]*[°]?[ ]*(?<latitudeMinutes>[0-9]+)[ ]*[\']?[ ]*(?<latitudeSeconds>[0-9]+(\.[0-9]+)?)[ ]*[""]?[ ]*[ ]*[;\,]?[ ]*(?<lonLetter>[EW])[ ]*(?<longitudeDegrees>[0-9]+)[ ]*[°]?[ ]*(?<longitudeMinutes>[0-9]+)[ ]*[\']?[ ]*(?<longitudeSeconds>[0-9]+(\.[0-9]+)?)[ ]*[""]?[ ]*$"

        ' Create the regular expression
        Dim regex As Regex = New Regex(pattern)
        ' Attempt to match the input string with the expression
        Dim match As Match = regex.Match(value)

        ' The string is valid if the above is successfull
        If match.Success Then
            ' Extract all values
            Dim latDeg As String = match.Groups("latitudeDegrees").ToString()
            Dim latMin As String = match.Groups("latitudeMinutes").ToString()
            Dim latSec As String = match.Groups("latitudeSeconds").ToString()

            Dim lonDeg As String = match.Groups("longitudeDegrees").ToString()
            Dim lonMin As String = match.Groups("longitudeMinutes").ToString()
            Dim lonSec As String = match.Groups("longitudeSeconds").ToString()

            Dim latLetter As String = match.Groups("latLetter").ToString()
            Dim lonLetter As String = match.Groups("lonLetter").ToString()

            ' Ranges are checked on the unsigned values before the letter sign is applied; both
            ' ranges are symmetric, so the outcome is the same.
            If tryConvertLatitudeDegreesMinutesSeconds(latDeg, latMin, latSec, latitude) _
            AndAlso tryConvertLongitudeDegreesMinutesSeconds(lonDeg, lonMin, lonSec, longitude) Then
                ' S and W make the value negative; N and E leave it as parsed.
                correctLatitudeLetter(latLetter, latitude)
                correctLongitudeLetter(lonLetter, longitude)
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Each letter follows its own seconds, for example "52 30 0 N 4 50 0 E", which gives (52.5,
    ''' 4.8333…).
    ''' </summary>
    Private Shared Function tryExtractHourMinutesSecondsLettersAfter(ByVal value As String, ByRef latitude As Double, ByRef longitude As Double) As Boolean
        cleanValueReference(value)

        ' The format of the expression
        Dim pattern As String = "^(?<latitudeDegrees>[0-9]+)[ ]*[°]?[ ]*(?<latitudeMinutes>[0-9]+)[ ]*[\']?[ ]*(?<latitudeSeconds>[0-9]+(\.[0-9]+)?)[ ]*[""]?[ ]*(?<latLetter>[NS])[ ]*[;\,]?[ ]*(?<longitudeDegrees>[0-9]+)[ ]*[°]?[ ]*(?<longitudeMinutes>[0-9]+)[ ]*[\']?[ ]*(?<longitudeSeconds>[0-9]+(\.[0-9]+)?)[ ]*[""]?[ ]*(?<lonLetter>[EW])[ ]*$"

        ' Create the regular expression
        Dim regex As Regex = New Regex(pattern)
        ' Attempt to match the input string with the expression
        Dim match As Match = regex.Match(value)

        ' The string is valid if the above is successfull
        If match.Success Then
            ' Extract all values
            Dim latDeg As String = match.Groups("latitudeDegrees").ToString()
            Dim latMin As String = match.Groups("latitudeMinutes").ToString()
            Dim latSec As String = match.Groups("latitudeSeconds").ToString()

            Dim lonDeg As String = match.Groups("longitudeDegrees").ToString()
            Dim lonMin As String = match.Groups("longitudeMinutes").ToString()
            Dim lonSec As String = match.Groups("longitudeSeconds").ToString()

            Dim latLetter As String = match.Groups("latLetter").ToString()
            Dim lonLetter As String = match.Groups("lonLetter").ToString()

            If tryConvertLatitudeDegreesMinutesSeconds(latDeg, latMin, latSec, latitude) _
            AndAlso tryConvertLongitudeDegreesMinutesSeconds(lonDeg, lonMin, lonSec, longitude) Then
                correctLatitudeLetter(latLetter, latitude)
                correctLongitudeLetter(lonLetter, longitude)
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Degrees, minutes and seconds without letters; a leading minus on the degrees gives the sign.
    ''' Example: "-33 52 0; 18 25 0" gives about (-33.8667, 18.4167).
    ''' </summary>
    Private Shared Function tryExtractHourMinutesSeconds(ByVal value As String, ByRef latitude As Double, ByRef longitude As Double) As Boolean
        cleanValueReference(value)

        ' The format of the expression
        Dim pattern As String = "^(?<latitudeDegrees>[\-]?[0-9]+)[ ]*[°]?[ ]*(?<latitudeMinutes>[0-9]+)[ ]*[\']?[ ]*(?<latitudeSeconds>[0-9]+(\.[0-9]+)?)[ ]*[""]?[ ]*[ ]*[;\,]?[ ]*(?<longitudeDegrees>[\-]?[0-9]+)[ ]*[°]?[ ]*(?<longitudeMinutes>[0-9]+)[ ]*[\']?[ ]*(?<longitudeSeconds>[0-9]+(\.[0-9]+)?)[ ]*[""]?[ ]*$"

        ' Create the regular expression
        Dim regex As Regex = New Regex(pattern)
        ' Attempt to match the input string with the expression
        Dim match As Match = regex.Match(value)

        ' The string is valid if the above is successfull
        If match.Success Then
            ' Extract all values
            Dim latDeg As String = match.Groups("latitudeDegrees").ToString()
            Dim latMin As String = match.Groups("latitudeMinutes").ToString()
            Dim latSec As String = match.Groups("latitudeSeconds").ToString()

            Dim lonDeg As String = match.Groups("longitudeDegrees").ToString()
            Dim lonMin As String = match.Groups("longitudeMinutes").ToString()
            Dim lonSec As String = match.Groups("longitudeSeconds").ToString()

            Return tryConvertLatitudeDegreesMinutesSeconds(latDeg, latMin, latSec, latitude) _
                AndAlso tryConvertLongitudeDegreesMinutesSeconds(lonDeg, lonMin, lonSec, longitude)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Degrees and decimal minutes without letters, with seconds fixed at "0". At least one blank
    ''' must separate degrees from minutes. Example: "52 30.5, 4 50" gives about (52.5083, 4.8333).
    ''' </summary>
    Private Shared Function tryExtractHourMinutes(ByVal value As String, ByRef latitude As Double, ByRef longitude As Double) As Boolean
        cleanValueReference(value)

        ' The format of the expression
        Dim pattern As String = "^(?<latitudeDegrees>[\-]?[0-9]+)[°]?[ ]+(?<latitudeMinutes>[0-9]+(\.[0-9]+)?)[ ]*[']?[ ]*[;\,]?[ ]*(?<longitudeDegrees>[\-]?[0-9]+)[°]?[ ]+(?<longitudeMinutes>[0-9]+(\.[0-9]+)?)[ ]*[']?$"

        ' Create the regular expression
        Dim regex As Regex = New Regex(pattern)
        ' Attempt to match the input string with the expression
        Dim match As Match = regex.Match(value)

        ' The string is valid if the above is successfull
        If match.Success Then
            ' Extract all values
            Dim latDeg As String = match.Groups("latitudeDegrees").ToString()
            Dim latMin As String = match.Groups("latitudeMinutes").ToString()

            Dim lonDeg As String = match.Groups("longitudeDegrees").ToString()
            Dim lonMin As String = match.Groups("longitudeMinutes").ToString()

            Return tryConvertLatitudeDegreesMinutesSeconds(latDeg, latMin, "0", latitude) _
                AndAlso tryConvertLongitudeDegreesMinutesSeconds(lonDeg, lonMin, "0", longitude)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Letters before degrees and decimal minutes, for example "S 33 52.2 E 18 25.2", which gives
    ''' about (-33.87, 18.42).
    ''' </summary>
    Private Shared Function tryExtractHourMinutesLettersBefore(ByVal value As String, ByRef latitude As Double, ByRef longitude As Double) As Boolean
        cleanValueReference(value)

        ' The format of the expression
        Dim pattern As String = "^(?<latLetter>[NS])[ ]*(?<latitudeDegrees>[\-]?[0-9]+)[°]?[ ]+(?<latitudeMinutes>[0-9]+(\.[0-9]+)?)[ ]*[']?[ ]*[;\,]?[ ]*(?<lonLetter>[EW])[ ]*(?<longitudeDegrees>[\-]?[0-9]+)[°]?[ ]+(?<longitudeMinutes>[0-9]+(\.[0-9]+)?)[ ]*[']?$"

        ' Create the regular expression
        Dim regex As Regex = New Regex(pattern)
        ' Attempt to match the input string with the expression
        Dim match As Match = regex.Match(value)

        ' The string is valid if the above is successfull
        If match.Success Then
            ' Extract all values
            Dim latDeg As String = match.Groups("latitudeDegrees").ToString()
            Dim latMin As String = match.Groups("latitudeMinutes").ToString()

            Dim lonDeg As String = match.Groups("longitudeDegrees").ToString()
            Dim lonMin As String = match.Groups("longitudeMinutes").ToString()

            Dim latLetter As String = match.Groups("latLetter").ToString()
            Dim lonLetter As String = match.Groups("lonLetter").ToString()

            If tryConvertLatitudeDegreesMinutesSeconds(latDeg, latMin, "0", latitude) _
            AndAlso tryConvertLongitudeDegreesMinutesSeconds(lonDeg, lonMin, "0", longitude) Then
                correctLatitudeLetter(latLetter, latitude)
                correctLongitudeLetter(lonLetter, longitude)
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Letters after degrees and decimal minutes, for example "52 30.5N 4 50W", which gives about
    ''' (52.5083, -4.8333).
    ''' </summary>
    Private Shared Function tryExtractHourMinutesLettersAfter(ByVal value As String, ByRef latitude As Double, ByRef longitude As Double) As Boolean
        cleanValueReference(value)

        ' The format of the expression
        Dim pattern As String = "^(?<latitudeDegrees>[\-]?[0-9]+)[°]?[ ]+(?<latitudeMinutes>[0-9]+(\.[0-9]+)?)[ ]*[']?[ ]*[;\,]?[ ]*(?<latLetter>[NS])[ ]*(?<longitudeDegrees>[\-]?[0-9]+)[°]?[ ]+(?<longitudeMinutes>[0-9]+(\.[0-9]+)?)[ ]*[']?[ ]*(?<lonLetter>[EW])[ ]*$"

        ' Create the regular expression
        Dim regex As Regex = New Regex(pattern)
        ' Attempt to match the input string with the expression
        Dim match As Match = regex.Match(value)

        ' The string is valid if the above is successfull
        If match.Success Then
            ' Extract all values
            Dim latDeg As String = match.Groups("latitudeDegrees").ToString()
            Dim latMin As String = match.Groups("latitudeMinutes").ToString()

            Dim lonDeg As String = match.Groups("longitudeDegrees").ToString()
            Dim lonMin As String = match.Groups("longitudeMinutes").ToString()

            Dim latLetter As String = match.Groups("latLetter").ToString()
            Dim lonLetter As String = match.Groups("lonLetter").ToString()

            If tryConvertLatitudeDegreesMinutesSeconds(latDeg, latMin, "0", latitude) _
            AndAlso tryConvertLongitudeDegreesMinutesSeconds(lonDeg, lonMin, "0", longitude) Then
                correctLatitudeLetter(latLetter, latitude)
                correctLongitudeLetter(lonLetter, longitude)
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Parses the three parts and combines them into signed decimal degrees. The result is accepted
    ''' only if minutes are below 60 and it lies within ±90. latitude is already overwritten when
    ''' only these checks fail.
    ''' </summary>
    Private Shared Function tryConvertLatitudeDegreesMinutesSeconds(ByVal latitudeDegrees As String, ByVal latitudeMinutes As String, ByVal latitudeSeconds As String, ByRef latitude As Double) As Boolean
        Dim degrees As Double
        Dim minutes As Double
        Dim seconds As Double

        If tryParseDecimalDP(latitudeDegrees, degrees) AndAlso tryParseDecimalDP(latitudeMinutes, minutes) AndAlso tryParseDecimalDP(latitudeSeconds, seconds) Then
            Dim isValid As Boolean
            latitude = convertDegreesMinutesSeconds(degrees, minutes, seconds, isValid)
            Return isValid AndAlso isValidLatitude(latitude)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Longitude counterpart of the latitude conversion, with the range ±180.
    ''' </summary>
    Private Shared Function tryConvertLongitudeDegreesMinutesSeconds(ByVal longitudeDegrees As String, ByVal longitudeMinutes As String, ByVal longitudeSeconds As String, ByRef longitude As Double) As Boolean
        Dim degrees As Double
        Dim minutes As Double
        Dim seconds As Double

        If tryParseDecimalDP(longitudeDegrees, degrees) AndAlso tryParseDecimalDP(longitudeMinutes, minutes) AndAlso tryParseDecimalDP(longitudeSeconds, seconds) Then
            Dim isValid As Boolean
            longitude = convertDegreesMinutesSeconds(degrees, minutes, seconds, isValid)
            Return isValid AndAlso isValidLongitude(longitude)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Turns every comma into a dot, so "1,000" is later read as 1 and not as one thousand.
    ''' </summary>
    Private Shared Sub alwaysDecimalPoint(ByRef sValue As String)
        sValue = sValue.Replace(",", ".")
    End Sub

    ''' <summary>
    ''' After the comma replacement, "52,5" and "52.5" both give 52.5 under any user culture.
    ''' NumberStyles.Number also accepts a leading sign and surrounding blanks.
    ''' </summary>
    Private Shared Function tryParseDecimalDP(ByVal sValue As String, ByRef value As Double) As Boolean
        ' Setup a format info set up to force the use of a decimal point.
        Dim fi As New NumberFormatInfo
        fi.NumberDecimalSeparator = "."

        ' Ensure sValue is always decimal point.
        alwaysDecimalPoint(sValue)

        Return [Double].TryParse(sValue, System.Globalization.NumberStyles.Number, fi, value)
    End Function

    ''' <summary>
    ''' Parses and checks ±90 in one step; latitude keeps the parsed value even when only the range
    ''' check fails.
    ''' </summary>
    Private Shared Function tryParseLatitude(ByVal sLatitude As String, ByRef latitude As Double) As Boolean
        Return tryParseDecimalDP(sLatitude, latitude) AndAlso isValidLatitude(latitude)
    End Function

    Private Shared Function tryParseLongitude(ByVal sLongitude As String, ByRef longitude As Double) As Boolean
        Return tryParseDecimalDP(sLongitude, longitude) AndAlso isValidLongitude(longitude)
    End Function

    ''' <summary>
    ''' Trimming lets the ^...$ anchors tolerate surrounding blanks, and uppercasing lets lower-case
    ''' compass letters match. Tabs become spaces because the patterns only allow literal spaces.
    ''' Commas followed by a digit become dots, so a comma decimal such as "52,5" reads as 52.5,
    ''' while "52.5, 4.8" keeps its comma as the separator between the values.
    ''' </summary>
    Private Shared Sub cleanValueReference(ByRef value As String)
        value = value.Trim().ToUpper()
        ' A comma right before a digit never stays a separator: "52,4" becomes the single number
        ' 52.4, so no two-value pattern can match it.
        value = Regex.Replace(value, ",(?=[0-9])", ".")
        value = value.Replace(vbTab, " ")
    End Sub

    ''' <summary>
    ''' A plain decimal pair with optional degree marks, separated by blanks, ";" or ",". Example:
    ''' "52.5; -4.8" gives (52.5, -4.8).
    ''' </summary>
    Private Shared Function TryExtractDefaultCoordinates(ByVal value As String, ByRef latitude As Double, ByRef longitude As Double) As Boolean
        cleanValueReference(value)

        ' The format of the expression
        Dim pattern As String = "^(?<latitude>[\-]?[0-9]+(\.[0-9]+)?)[ ]*[°]?[ ]*[;\,]?[ ]*(?<longitude>[\-]?[0-9]+(\.[0-9]+)?)[ ]*[°]?$"

        ' Create the regular expression
        Dim regex As Regex = New Regex(pattern)
        ' Attempt to match the input string with the expression
        Dim match As Match = regex.Match(value)

        ' The string is valid if the above is successfull
        If match.Success Then
            Dim latitudeString As String = match.Groups("latitude").ToString()
            Dim longtitudeString As String = match.Groups("longitude").ToString()

            ' The attempt to parse the values can still fail, so return our built-up result
            Return tryParseLatitude(latitudeString, latitude) AndAlso tryParseLongitude(longtitudeString, longitude)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Letters before plain decimals, for example "S 33.9 E 18.4", which gives (-33.9, 18.4); the
    ''' latitude's sign comes only from its letter.
    ''' </summary>
    Private Shared Function TryExtractDefaultCoordinatesLettersBefore(ByVal value As String, ByRef latitude As Double, ByRef longitude As Double) As Boolean
        cleanValueReference(value)

        ' The format of the expression
        Dim pattern As String = "^(?<latLetter>[NS])[ ]*(?<latitude>[[0-9]+(\.[0-9]+)?)[ ]*[°]?[ ]*[;\,]?[ ]*(?<lonLetter>[EW])[ ]*(?<longitude>[\-]?[0-9]+(\.[0-9]+)?)[ ]*[°]?$"

        ' Create the regular expression
        Dim regex As Regex = New Regex(pattern)
        ' Attempt to match the input string with the expression
        Dim match As Match = regex.Match(value)

        ' The string is valid if the above is successfull
        If match.Success Then
            Dim latitudeString As String = match.Groups("latitude").ToString()
            Dim longtitudeString As String = match.Groups("longitude").ToString()
            Dim latLetterString As String = match.Groups("latLetter").ToString()
            Dim lonLetterString As String = match.Groups("lonLetter").ToString()

            If tryParseLatitude(latitudeString, latitude) AndAlso tryParseLongitude(longtitudeString, longitude) Then
                correctLatitudeLetter(latLetterString, latitude)
                correctLongitudeLetter(lonLetterString, longitude)
                Return True
            End If
        End If

        Return False
    End Function

    Private Shared Sub correctLatitudeLetter(letter As String, ByRef latitude As Double)
        If letter = "S" Then
            latitude = -latitude
        End If
    End Sub

    Private Shared Sub correctLongitudeLetter(letter As String, ByRef longitude As Double)
        If letter = "W" Then
            longitude = -longitude
        End If
    End Sub

    ''' <summary>
    ''' Letters after plain decimals, for example "52.5N 4.8W", which gives (52.5, -4.8). A blank
    ''' between the degree mark and N or S prevents a match.
    ''' </summary>
    Private Shared Function TryExtractDefaultCoordinatesLettersAfter(ByVal value As String, ByRef latitude As Double, ByRef longitude As Double) As Boolean
        cleanValueReference(value)

        ' The format of the expression
        Dim pattern As String = "^(?<latitude>[[0-9]+(\.[0-9]+)?)[ ]*[°]?(?<latLetter>[NS])[ ]*[ ]*[;\,]?[ ]*(?<longitude>[\-]?[0-9]+(\.[0-9]+)?)[ ]*[°]?[ ]*(?<lonLetter>[EW])$"

        ' Create the regular expression
        Dim regex As Regex = New Regex(pattern)
        ' Attempt to match the input string with the expression
        Dim match As Match = regex.Match(value)

        ' The string is valid if the above is successfull
        If match.Success Then
            Dim latitudeString As String = match.Groups("latitude").ToString()
            Dim longtitudeString As String = match.Groups("longitude").ToString()
            Dim latLetterString As String = match.Groups("latLetter").ToString()
            Dim lonLetterString As String = match.Groups("lonLetter").ToString()

            If tryParseLatitude(latitudeString, latitude) AndAlso tryParseLongitude(longtitudeString, longitude) Then
                correctLatitudeLetter(latLetterString, latitude)
                correctLongitudeLetter(lonLetterString, longitude)
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Inclusive bounds, so exactly -90 and 90 pass.
    ''' </summary>
    Private Shared Function isValidLatitude(ByVal latitude As Double) As Boolean
        Return latitude >= -90 AndAlso latitude <= 90
    End Function

    Private Shared Function isValidLongitude(ByVal longitude As Double) As Boolean
        Return longitude >= -180 AndAlso longitude <= 180
    End Function

    ''' <summary>
    ''' Tries nine formats in a fixed order and stops at the first match. The groups are plain
    ''' decimals, then degrees with decimal minutes, then degrees-minutes-seconds, each tried
    ''' without letters, with letters before and with letters after. When the overall result is
    ''' False, latitude and longitude may still hold values from a failed attempt. Example: "52
    ''' 30.5, 4 50" fails the decimal patterns, which need exactly two numbers, and is taken by the
    ''' first degrees-minutes one.
    ''' </summary>
    Public Shared Function tryConverseDual(ByVal value As String, ByRef latitude As Double, ByRef longitude As Double) As Boolean
        Return TryExtractDefaultCoordinates(value, latitude, longitude) _
            OrElse TryExtractDefaultCoordinatesLettersBefore(value, latitude, longitude) _
            OrElse TryExtractDefaultCoordinatesLettersAfter(value, latitude, longitude) _
            OrElse tryExtractHourMinutes(value, latitude, longitude) _
            OrElse tryExtractHourMinutesLettersBefore(value, latitude, longitude) _
            OrElse tryExtractHourMinutesLettersAfter(value, latitude, longitude) _
            OrElse tryExtractHourMinutesSeconds(value, latitude, longitude) _
            OrElse tryExtractHourMinutesSecondsLettersBefore(value, latitude, longitude) _
            OrElse tryExtractHourMinutesSecondsLettersAfter(value, latitude, longitude)
    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing photo or one whose hasValidCoordinates is False; otherwise the
    ''' photo's latitude and longitude are copied, without timestamp or name.
    ''' </summary>
    Public Shared Function fromPhotoInfo(mPhoto As PhotoInfo) As coordinate
        If mPhoto IsNot Nothing Then
            If mPhoto.hasValidCoordinates() Then
                Return New coordinate(mPhoto.latitude.GetValueOrDefault(), mPhoto.longitude.GetValueOrDefault())
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' The sign of degrees applies to the whole value, so (-4, 30, 0) gives -4.5, not -3.5. isValid
    ''' reflects only whether minutes are below 60; callers check the range.
    ''' </summary>
    Public Shared Function convertDegreesMinutesSeconds(ByVal degrees As Double, ByVal minutes As Double, ByVal seconds As Double, ByRef isValid As Boolean) As Double
        ' Calculate the decimal degrees
        Dim r As Double = Math.Abs(degrees) + minutes / 60 + seconds / 3600
        If degrees < 0 Then r = -r
        isValid = (minutes < 60)
        Return r
    End Function

    ''' <summary>
    ''' Eight decimals separated by a space, always with a dot decimal separator, for example
    ''' "52.50000000 4.80000000".
    ''' </summary>
    Public Function getSystemLocation() As String
        Dim numInfo As System.Globalization.NumberFormatInfo = New System.Globalization.NumberFormatInfo With {
            .NumberDecimalSeparator = "."
        }

        Return String.Format(numInfo, "{0:0.00000000} {1:0.00000000}", latitude, longitude)
    End Function

End Class
