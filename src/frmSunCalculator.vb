''' <summary>
''' Works out where the sun stood for the photo's place and time (TimeService, SunCalc, as frmMain's
''' "Show position of the sun" does) and lets the measuring tool mark it on the photo.
''' </summary>
Public Class frmSunCalculator
    Public Event setSunPosition(azimuth As Double, altitude As Double)
    Public Event hideSunPosition()
    Public Event changeHorizonPreference(visible As Boolean)

    Public Property photo As PhotoInfo
    Public Property showHorizon As Boolean

    Private timeZone As TimeZoneInfo
    Private formIsLoaded As Boolean
    Private horizonChangedFromSoftware As Boolean

    ''' <summary>
    ''' Compass bearing (degrees from north) and altitude (degrees) of the sun. SunCalc counts its
    ''' azimuth from the south, in radians.
    ''' </summary>
    Friend Shared Sub getSunPosition(utcTime As Date, latitude As Double, longitude As Double, ByRef azimuth As Double, ByRef altitude As Double)
        Dim mySunCalc As New SunCalc
        mySunCalc.getPosition(mySunCalc.toDays(utcTime), latitude, longitude, azimuth, altitude)
        azimuth = azimuth * 180 / Math.PI + 180
        altitude = altitude * 180 / Math.PI
    End Sub

    Public Sub updateParameters(horizontalFov As Double, direction As Double)
        lblView.Text = String.Format("Photo direction: {0:0.0}°   Horizontal FOV: {1:0.0}°", direction, horizontalFov)
        ' The measuring tool places the sun with its own direction and FOV: send it again.
        If formIsLoaded Then calculate()
    End Sub

    Public Sub changedHorizonPreference(visible As Boolean)
        horizonChangedFromSoftware = True
        chkShowHorizon.Checked = visible
        horizonChangedFromSoftware = False
    End Sub

    Private Sub frmSunCalculator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim photoTime As Date = Date.Now
        If photo IsNot Nothing Then
            If photo.hasValidDate() Then photoTime = photo.exifDate
            If photo.latitude.HasValue Then inpLatitude.Text = photo.latitude.Value.ToString()
            If photo.longitude.HasValue Then inpLongitude.Text = photo.longitude.Value.ToString()
        End If
        dtpTime.Value = photoTime
        timeZone = TimeService.getTimeZone(photoTime)
        ' No zone chosen: the time is read as UTC.
        If timeZone Is Nothing Then timeZone = TimeZoneInfo.Utc
        lblTimeZone.Text = "Time zone: " & timeZone.DisplayName
        changedHorizonPreference(showHorizon)
        formIsLoaded = True
        calculate()
    End Sub

    Private Sub calculate()
        Dim location As coordinate = Nothing
        If Not coordinate.tryParse(inpLatitude.Text, inpLongitude.Text, location) Then
            lblAzimuth.Text = "Enter the latitude and longitude of the photo"
            lblAltitude.Text = String.Empty
            lblUtc.Text = String.Empty
            If chkShowSun.Checked Then RaiseEvent hideSunPosition()
            Exit Sub
        End If
        Dim utcTime As Date = TimeService.convertToUTC(dtpTime.Value, timeZone)
        Dim azimuth, altitude As Double
        getSunPosition(utcTime, location.latitude, location.longitude, azimuth, altitude)
        lblUtc.Text = "UTC time: " & utcTime.ToString("yyyy-MM-dd HH:mm:ss")
        lblAzimuth.Text = String.Format("Azimuth: {0:0.0}°", azimuth)
        lblAltitude.Text = String.Format("Altitude: {0:0.0}°", altitude) & If(altitude < 0, "  (below the horizon)", String.Empty)
        If chkShowSun.Checked Then RaiseEvent setSunPosition(azimuth, altitude)
    End Sub

    Private Sub inputs_Changed(sender As Object, e As EventArgs) Handles dtpTime.ValueChanged, inpLatitude.TextChanged, inpLongitude.TextChanged
        If formIsLoaded Then calculate()
    End Sub

    Private Sub chkShowSun_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowSun.CheckedChanged
        If chkShowSun.Checked Then
            If formIsLoaded Then calculate()
        Else
            RaiseEvent hideSunPosition()
        End If
    End Sub

    Private Sub chkShowHorizon_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowHorizon.CheckedChanged
        If Not horizonChangedFromSoftware Then RaiseEvent changeHorizonPreference(chkShowHorizon.Checked)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmSunCalculator_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RaiseEvent hideSunPosition()
    End Sub
End Class
