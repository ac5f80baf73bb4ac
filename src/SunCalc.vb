''' <summary>
''' Sun position math. All angles are in radians, and day counts are days from the J2000 epoch as
''' returned by toDays.
''' </summary>
Public Class SunCalc
    Private rad As Double = Math.PI / 180

    ' date/time constants and conversions
    Private e As Double = rad * 23.4397 ' obliquity of the Earth
    Private dayMs As Long = 1000 * 60 * 60 * 24
    Private J1970 As Long = 2440588
    Private J2000 As Long = 2451545

    ' general calculations for position

    Public Function rightAscension(l As Double, b As Double) As Double
        Return Math.Atan2(Math.Sin(l) * Math.Cos(e) - Math.Tan(b) * Math.Sin(e), Math.Cos(l))
    End Function


    Public Function declination(l As Double, b As Double) As Double
        Return Math.Asin(Math.Sin(b) * Math.Cos(e) + Math.Cos(b) * Math.Sin(e) * Math.Sin(l))
    End Function

    Public Function azimuth(H As Double, phi As Double, dec As Double) As Double
        Return Math.Atan2(Math.Sin(H), Math.Cos(H) * Math.Sin(phi) - Math.Tan(dec) * Math.Cos(phi))
    End Function

    Public Function altitude(H As Double, phi As Double, dec As Double) As Double
        Return Math.Asin(Math.Sin(phi) * Math.Sin(dec) + Math.Cos(phi) * Math.Cos(dec) * Math.Cos(H))
    End Function

    Public Function solarMeanAnomaly(d As Double) As Double
        Return rad * (357.5291 + 0.98560028 * d)
    End Function

    Public Function eclipticLongitude(M As Double) As Double
        Dim C As Double = rad * (1.9148 * Math.Sin(M) + 0.02 * Math.Sin(2 * M) + 0.0003 * Math.Sin(3 * M)) ' equation of center
        Dim P As Double = rad * 102.9372 ' perihelion of the Earth

        Return M + C + P + Math.PI
    End Function

    ''' <summary>
    ''' The sun's ecliptic latitude is taken as 0, so both calls pass 0 for b.
    ''' </summary>
    Public Sub sunCoords(d As Double, ByRef dec As Double, ByRef ra As Double)
        Dim M As Double = solarMeanAnomaly(d)
        Dim L As Double = eclipticLongitude(M)

        dec = declination(L, 0)
        ra = rightAscension(L, 0)

    End Sub

    Public Function siderealTime(d As Double, lw As Double) As Double
        Return rad * (280.16 + 360.9856235 * d) - lw
    End Function

    ' calculates sun position for a given date and latitude/longitude

    Public Sub getPosition(days As Double, lat As Double, lng As Double, ByRef sunAzimuth As Double, ByRef sunAltitude As Double)
        ' Longitude is negated, so east is negative here; siderealTime subtracts it to get local
        ' sidereal time.
        Dim lw As Double = rad * -lng
        Dim phi As Double = rad * lat
        Dim d As Double = days

        Dim dec As Double
        Dim ra As Double

        sunCoords(d, dec, ra)
        ' Hour angle, which is 0 when the sun crosses the local meridian.
        Dim H As Double = siderealTime(d, lw) - ra

        Debug.print("lw = " & lw)
        Debug.print("phi = " & phi)
        Debug.print("d = " & d)

        Debug.print("C.dec=" & dec)
        Debug.print("C.ra=" & ra)

        Debug.print("H=" & H)

        ' Azimuth is 0 toward south and grows toward west; altitude is 0 at the horizon.
        sunAzimuth = azimuth(H, phi, dec)
        sunAltitude = altitude(H, phi, dec)
        Debug.print("sunAzimuth" & ra)

        Debug.print("Altitude=" & H)

    End Sub

    ''' <summary>
    ''' Days from J2000. OADate 0 falls at Julian day 2415018.5, so an OADate of 36526.5 gives 0.
    ''' </summary>
    Public Function toDays(curDate As DateTime) As Double
        Return curDate.ToOADate + 2415018.5 - J2000
    End Function

    Public Sub New()

    End Sub
End Class
