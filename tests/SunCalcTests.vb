''' <summary>
''' SunCalc: the position of the sun that "Show position of the sun" draws on the map.
''' </summary>
Public Class SunCalcTests

    Private Shared Function position(utc As Date, lat As Double, lng As Double) As (azimuth As Double, altitude As Double)
        Dim calc As New SunCalc
        Dim az, alt As Double
        calc.getPosition(calc.toDays(utc), lat, lng, az, alt)
        Return (az * 180 / Math.PI, alt * 180 / Math.PI)
    End Function

    <Fact>
    Public Sub AtSolarNoonTheSunStandsDueSouthAtItsHighest()
        ' London at the June solstice: 90 - 51.5 + 23.44 degrees above the horizon.
        Dim noon = position(New Date(2024, 6, 21, 12, 2, 0, DateTimeKind.Utc), 51.5074, -0.1278)
        Assert.InRange(noon.altitude, 61.5, 62.5)
        Assert.InRange(noon.azimuth, -2.0, 2.0)
    End Sub

    <Fact>
    Public Sub TheAzimuthCountsFromSouthTowardsWest()
        ' London on a June afternoon (15:00 UTC): the sun stands in the south-west, about 60 degrees
        ' west of south; in the morning (09:00 UTC) east of south.
        Dim afternoon = position(New Date(2024, 6, 21, 15, 0, 0, DateTimeKind.Utc), 51.5074, -0.1278)
        Dim morning = position(New Date(2024, 6, 21, 9, 0, 0, DateTimeKind.Utc), 51.5074, -0.1278)
        Assert.InRange(afternoon.azimuth, 50.0, 70.0)
        Assert.InRange(morning.azimuth, -70.0, -50.0)
        Assert.True(afternoon.altitude > 0 AndAlso morning.altitude > 0)
    End Sub

    <Fact>
    Public Sub AtMidnightTheSunIsBelowTheHorizon()
        Dim night = position(New Date(2024, 12, 21, 0, 0, 0, DateTimeKind.Utc), 51.5074, -0.1278)
        Assert.True(night.altitude < -50)
    End Sub
End Class
