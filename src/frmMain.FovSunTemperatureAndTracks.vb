' Handles the main form's photo actions: it works out and draws the field of view, estimates
' exposure values, shows the sun's position, loads GPX tracks and temperatures, and covers a few
' window and settings handlers. Most marker handlers read their photo from mnuMarkerContext.Tag,
' while others use mapData.currentPhoto. Slow GPX work runs on two BackgroundWorkers.
' bgTrackLoader gets its inputs in a Parameters object and returns either coordinates keyed by
' track index or the exception it caught. bgTemperatureLookup reads form fields, and its
' completion either shows a message or stores the value for the overlay that boxPreview_Paint
' draws. Local EXIF times are converted to UTC through a TimeService time zone before the sun and
' track lookups.
Imports System.IO
Imports System.ComponentModel
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ' When the temperature is being loaded in this gpx-file, the following variables will be set

    ' variable indicating if the temperature could be loaded for this preview-picture

    Private Property showTemperatureDialog As Boolean
    ' to measure height within a photo

#End Region

#Region "track data"

#End Region

#Region "Browse for a file"

    Private Sub cmdLocatePhotoFile_Click(sender As Object, e As EventArgs) Handles cmdLocatePhotoFile.Click
        ' The context menu's Tag carries the photo of the marker it was opened on, and several
        ' handlers below read it the same way.
        Dim selectedPhoto As PhotoInfo = mnuMarkerContext.Tag
        ' Only an existing file can be shown; otherwise the user gets an information box instead
        ' of an Explorer window.
        If IO.File.Exists(selectedPhoto.FileName) Then
            Try
                ' explorer.exe with the /select switch opens the containing folder with the file
                ' highlighted; a failure to start the process is reported, not thrown.
                Process.Start("explorer.exe", "/select,""""" & selectedPhoto.FileName & """")
            Catch ex As Exception
                MsgBox("An error occured while selecting the photo: " & ex.Message, vbCritical+vbOKOnly, "Error while opening photo")
            End Try
        Else
            MsgBox("The file was not found on your system", vbInformation+vbOKOnly, "File not found")
        End If
    End Sub

#End Region

#Region "Load a directory from clipboard"

    ''' <summary>
    '''     runBatchForFolder gets executed and than the result gets processed
    ''' </summary>
    Private Sub mnuLoadDirectoryClipboard_Click(sender As Object, e As EventArgs) Handles mnuLoadDirectoryClipboard.Click
        Dim directoryname As String = String.Empty
        Try
            directoryname = Clipboard.GetText()
            ' Double quotes are removed so a path copied with surrounding quotes still passes
            ' Directory.Exists; empty or non-path clipboard text simply fails that check.
            directoryname = directoryname.Replace("""", "")
            If Directory.Exists(directoryname) Then
                ' Any exception raised while processing the folder lands in the Catch below and is
                ' shown with its message.
                runBatchForFolder(directoryname)
            Else
                MsgBox("The clipboard doesn't contain a valid directory name",
                                vbInformation + vbOKOnly, "No valid directory")
            End If
        Catch ex As Exception
            MsgBox("An error occured while loading the directory: " & ex.Message, vbCritical + vbOKOnly,
                            "Unable to delete address cache database")
        End Try
    End Sub

#End Region

    ' ===========================================================================================================================================================
    ' Error Handling

#Region "Error handler"

#End Region

#Region "Reset all settings"

    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        If _
            MsgBox("Are you sure you want to reset all settings?", vbQuestion + vbOKCancel + vbAbortRetryIgnore + vbDefaultButton3,
                   "Reset all settings?") = MsgBoxResult.Yes Then
            ' Restores the user settings to their default values.
            My.Settings.Reset()
        End If
    End Sub

#End Region

#Region "Resize"

    Private Sub frmMain_Move(sender As Object, e As EventArgs) Handles Me.Move
        ' Move also fires while the form is still being set up, and this guard keeps those early
        ' positions out of the saved settings.
        If Not formIsLoaded Then Exit Sub

        If formIsLoaded Then
            ' Is the form minimized?
            If Not Me.WindowState = FormWindowState.Normal Then
                ' When the window is minimized or maximized, Top and Left don't describe the
                ' normal window, so RestoreBounds supplies the position the window returns to and
                ' the stored values stay the normal-state position.
                My.Settings.applicationTop = Me.RestoreBounds.Location.Y
                My.Settings.applicationLeft = Me.RestoreBounds.Location.X
            Else
                My.Settings.applicationTop = Me.Top
                My.Settings.applicationLeft = Me.Left
            End If
        End If
    End Sub

#End Region

#Region "Taggle fullscreen"

#End Region

#Region "Field of view"

    Private Function calculateFov(myPhoto As PhotoInfo) As Double
        ' A setting value of 1 selects the EXIF-based formula, and every other value falls back to
        ' the fixed-sensor formula.
        If My.Settings.FOV_calculation_method = 1 Then
            Return calculateFovFromExif(myPhoto)
        Else
            Return calculateFovFromDatabase(myPhoto)
        End If
    End Function

    ''' <summary>
    ''' Uses a fixed sensor of 23.5 x 15.6 mm and the lens focal length in FOV = 2*atan(size /
    ''' (2*f)), converted from radians to degrees and rounded to one decimal.
    ''' </summary>
    Private Function calculateFovFromDatabase(myPhoto As PhotoInfo) As Double
        ' Check for devices http://www.filmdev.net/sensoren.htm
        Const ccd_width As Double = 23.5
        Const ccd_height As Double = 15.6

        Dim FOV As Double

        ' Landscape photos use the sensor width, while portrait or square photos use the height.
        ' Example: f = 50 mm in landscape gives 2*atan(23.5/100) ≈ 26.4°, and in portrait
        ' 2*atan(15.6/100) ≈ 17.7°.
        If myPhoto.exifWidth > myPhoto.exifHeight Then
            ' A focal length of 0 makes the quotient Infinity, Atan then returns π/2, and the
            ' result becomes 180°.
            FOV = 2*Math.Atan(ccd_width/(2*myPhoto.focalLength))*180/Math.PI
        Else
            FOV = 2*Math.Atan(ccd_height/(2*myPhoto.focalLength))*180/Math.PI
        End If

        Return Math.Round(FOV, 1)
    End Function

    ''' <summary>
    ''' Derives the angle from the focal length and its 35 mm equivalent in the EXIF, taking
    ''' orientation into account; it returns 0 when focal length, width or height is missing.
    ''' </summary>
    Private Function calculateFovFromExif(myPhoto As PhotoInfo) As Double
        Dim FOV As Double

        ' All three values are divisors below, so a zero in any of them skips the calculation and
        ' yields 0.
        If Not myPhoto.focalLength = 0R AndAlso Not myPhoto.height = 0 AndAlso Not myPhoto.width = 0 Then
            Dim AspectRatio As Double
            Dim CropFactor As Double
            Dim NikonCropFactor As Double
            Dim HistoricFocus As Double
            ' -----------
            CropFactor = myPhoto.focalLength35/myPhoto.focalLength
            ' HistoricFocus is 35 divided by the crop factor (35 / 1.5 ≈ 23.33 in the example) and
            ' serves as the effective sensor dimension in the angle formula.
            HistoricFocus = 35/CropFactor
            ' -----------
            AspectRatio = Math.Round(myPhoto.width/myPhoto.height, 2, MidpointRounding.AwayFromZero)
            ' -----------
            If myPhoto.width > myPhoto.height Then
                ' Landscape images use the full value. Example: 6000 x 4000 at f = 18 gives
                ' 2*atan(11.67/18) ≈ 65.9°.
                NikonCropFactor = HistoricFocus
            Else
                ' Portrait images divide by height/width, so a 4000 x 6000 photo gets 23.33 / 1.5
                ' ≈ 15.56 and an angle of 2*atan(7.78/18) ≈ 46.7°.
                NikonCropFactor = HistoricFocus/(myPhoto.height/myPhoto.width)
            End If
            ' -----------
            FOV = Math.Round(2*Math.Atan((0.5*NikonCropFactor)/myPhoto.focalLength)*180/Math.PI, 1)
        Else
            ' Zero signals that no angle could be derived from this photo's EXIF.
            FOV = 0
        End If

        Return FOV
    End Function

#End Region

#Region "Exposure Value"

    ''' <summary>
    ''' Computes EV = log2(N² / t) from aperture N and exposure time t in seconds, then shows it
    ''' with a matching scene description; an exposure text that can't be parsed ends with an
    ''' information box instead.
    ''' </summary>
    Private Sub showEV(photo As PhotoInfo)
        Dim ExposureTime As String()
        ' -1 marks "not parsed"; a real exposure time is never negative, so the check below can
        ' rely on it.
        Dim ExposureTimeSeconds As Double = -1
        '
        ' A lot of cameras save their exposure-time using this formula: 1/<exposure-time> = exposure-time. This is the time in seconds a photo is exposed.
        ' Other cameras only save this time as a double (~ 0.02859468)
        '
        If photo.exposure.Contains("/") Then
            ' Fraction
            ExposureTime = photo.exposure.Split("/")
            ' Only a two-part fraction with numeric parts is accepted, so "1/250" works while
            ' "1/2/3" or "1/x" leaves the marker at -1.
            If ExposureTime.Count = 2 And IsNumeric(ExposureTime(0)) And IsNumeric(ExposureTime(1)) Then
                ' The division itself converts both string parts to numbers, so "1/250" becomes
                ' 0.004 seconds.
                ExposureTimeSeconds = ExposureTime(0)/ExposureTime(1)
            End If
        Else
            ' Double
            If IsNumeric(photo.exposure) Then
                ' The numeric string is converted implicitly, for example "0.5" becomes 0.5
                ' seconds.
                ExposureTimeSeconds = photo.exposure
            End If
        End If

        ' Past this check the value is in seconds. For aperture 8 and "1/250", the EV below is
        ' log2(64 / 0.004) = log2(16000) ≈ 13.97, displayed as 14.0 while the description uses
        ' band 13.
        If ExposureTimeSeconds = -1 Then
            MsgBox("The program could not evaluate the EV value for this scene/photo", vbInformation, Nothing)
            Exit Sub
        End If
        ' ------------------
        Dim exposureValue As Double = Math.Log(Math.Pow(photo.aperture, 2)/ExposureTimeSeconds)/Math.Log(2)
        ' Round exposure value down to nearest integer
        Dim exposureDescription As String = getExposureText(exposureValue)
        ' ------------------
        MsgBox(
            String.Format("The Exposure Value (EV) for this photo is:{0}EV:{1:0.0}{0}{0}Description:{0}{2}", vbNewLine,
                          exposureValue, exposureDescription), vbInformation+vbOKOnly, "Photo Scene Exposure Value")
    End Sub

    ''' <summary>
    ''' Maps an EV to a typical lighting scene by its whole-number part; values below -6, or 20 and
    ''' above, return "Unknown".
    ''' </summary>
    Private Function getExposureText(EV As Double) As String
        ' Int rounds toward negative infinity, so 13.97 becomes 13 and -0.5 becomes -1, placing
        ' each EV in the band it lies in.
        EV = Int(EV)

        Select Case EV
            Case -6
                Return "Landscape lit by starlight only"
            Case -5
                Return "Landscape lit by crescent moon"
            Case -4
                Return "Meteors (open shutter), close-up lit by full moon,landscape lit by half moon"
            Case -3
                Return "Landscape lit by full moon"
            Case -2
                Return "Snowscape lit by full moon"
            Case -1
                Return "Subject lit by dim or indirect artificial light"
            Case 0
                Return "Subject lit by weak artificial light"
            Case 1
                Return "Distant view of city skyline or floodlit buildings"
            Case 2
                Return "Lightning (open shutter), lunar eclipse"
            Case 3
                Return "Fireworks (open shutter), Christmas lights"
            Case 4
                Return "Subjects by candle light, floodlit buildings and structures, subject under bright street lighting"
            Case 5
                Return "Domestic interiors at night, subject lit by campfire or bonfire"
            Case 6
                Return "Brightly lit domestic interiors at night, computer screens, fairgrounds and amusement parks"
            Case 7
                Return "Brightly lit streets, indoor sports, stage shows, circuses, interior of dense forest"
            Case 8
                Return "Brightly lit shop windows, bonfires, floodlit sports, bright fluorescent lighting"
            Case 9
                Return "Skylines 10 minutes after sunset, neon lights, stage lighting, spotlighting"
            Case 10
                Return "Skylines immediately after sunset, subjects in deep shade"
            Case 11
                Return "Sunsets, subject in open shade"
            Case 12
                Return "Subject in heavy overcast (sun location not visible)"
            Case 13
                Return "Subject in bright daylight (no shadows, sun makes bright area in clouds)"
            Case 14
                Return "Subject in weak, hazy sun (soft shadows, sun visible through clouds), full moon (as subject)"
            Case 15
                Return "Bright or strong hazy sun (distinct, sharp shadows)"
            Case 16
                Return "Subject in bright sunlight on light sand or snow"
            Case 17
                Return "White buildings or subjects in bright sunlight"
            Case 18
                Return "Subject lit by high pressure mercury vapor lamp"
            Case 19
                Return "Subject lit by high intensity xenon arc lamp"
            Case Else
                Return "Unknown"
        End Select
    End Function

#End Region

#Region "Angle of view"

    ''' <summary>
    ''' Uses the same formula as the FOV methods but unrounded and with an integer sensor width; 36
    ''' mm at a 50 mm focal length gives 2*atan(0.36) ≈ 39.6°.
    ''' </summary>
    Private Function getAngleOfView(sensorwidth As Integer, focal_length As Double) As Double
        Return (2*Math.Atan(sensorwidth/(2*focal_length)))*(180/Math.PI)
    End Function

    Private Sub ShowAngleOfViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuShowAngleOfView.Click
        ' Works on the photo currently selected on the map rather than the context-menu photo, and
        ' does nothing when none is selected.
        If Not mapData.currentPhoto Is Nothing Then showFovForPhoto(mapData.currentPhoto)
    End Sub

#End Region

#Region "Warning"

    Private Sub clearWarning()
        lblWarning.Visible = False
    End Sub

    ''' <summary>
    ''' Builds the warning label text from the photo's state; with no warnings the label is hidden.
    ''' </summary>
    Private Sub setWarning(photo As PhotoInfo)
        Dim warnings As New List(Of String)

        ' When the file has no real direction, a non-negative defaultDirection setting counts as a
        ' custom default, and a negative one means no direction at all.
        If Not photo.hasRealDirection Then
            If My.Settings.defaultDirection >= 0 Then
                warnings.Add("Uses custom default-direction")
            Else
                warnings.Add("No direction available")
            End If
        End If

        If warnings.Count > 0 Then
            ' Several warnings are joined with " | " into a single line of text.
            lblWarning.Text = String.Join(" | ", warnings.ToArray)
            lblWarning.Visible = True
        Else
            clearWarning()
        End If
    End Sub

    ''' <summary>
    ''' The empty body makes calls to this overload do nothing, and the attribute flags each call at
    ''' compile time.
    ''' </summary>
    <Obsolete("This function is obsolete, use setWarning instead")>
    Private Sub setWarning(hasDirection As Boolean, hasFov As Boolean, Optional autoFov As Boolean = True)
    End Sub

#End Region

#Region "Calculate and display field of view for one photo"

    ''' <summary>
    ''' Launched from context-menu
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuShowFieldOfView_Click(sender As Object, e As EventArgs) Handles mnuShowFieldOfView.Click
        Dim myPhoto As PhotoInfo = mnuMarkerContext.Tag
        ' A context menu without a photo in its Tag does nothing.
        If Not myPhoto Is Nothing Then
            showFovForPhoto(myPhoto)
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the photo's FOV with the current method setting, then either draws the cone on
    ''' the map or explains why it can't.
    ''' </summary>
    Private Sub showFovForPhoto(selectedPhoto As PhotoInfo)
        ' Show field-of-view
        selectedPhoto.calculate_FieldOfView(My.Settings.FOV_calculation_method)
        Dim hasFov As Boolean = selectedPhoto.hasFov
        Dim hasdirection As Boolean = selectedPhoto.hasDirection

        ' Drawing needs both an angle and a direction; fovGUID records which photo the drawn FOV
        ' belongs to.
        If hasFov And hasdirection Then
            fovGUID = selectedPhoto.guid
            OSM.showFOV(selectedPhoto, selectedPhoto.getDirection(), selectedPhoto.FOV)
            setWarning(selectedPhoto)
        Else
            Dim reason As New StringBuilder
            ' Reasons are collected line by line so both problems can be listed in one message.
            If Not selectedPhoto.hasDirection Then
                reason.AppendLine("- Your photo does not contain a direction and you did't specify a default-direction.")
            End If
            ' The FOV reason is added only when the photo supplies a non-empty explanation.
            If Not selectedPhoto.hasFov AndAlso Not selectedPhoto.invalidFovReason = String.Empty Then
                reason.AppendLine("- " & selectedPhoto.invalidFovReason)
            End If

            ' Any previously drawn FOV is removed so the map doesn't keep a cone that no longer
            ' applies.
            OSM.hideFOV()
            If _
                MsgBox(
                    String.Format(
                        "The Field Of View cannot be displayed. Reason:{0}{0}{1}{0}{2}",
                        vbNewLine, reason.ToString, "You might consider changing the calculation-method for the Field Of View under the settings dialog. Do you want to do this now?"), _
                    vbInformation+vbOKCancel+vbAbortRetryIgnore+
                    vbDefaultButton3, "Unable to display FOV") = MsgBoxResult.Yes Then
                ' Opens the settings dialog on the page named "Field-Of-View" when the user
                ' agrees.
                showSettings("Field-Of-View")
            End If
        End If
    End Sub

#End Region

#Region "Exposure Value (EV)"

    Private Sub mnuDoEV_Click(sender As Object, e As EventArgs) Handles mnuDoEV.Click
        Dim myPhoto As PhotoInfo = mnuMarkerContext.Tag
        If Not myPhoto Is Nothing Then
            showEV(myPhoto)
        End If
    End Sub

#End Region

#Region "Tools: measure height - supplementing on directories"

    ''' <summary>
    ''' Returns True when the given vertical position lies within letterHeight pixels of either
    ''' height-measuring point, where a point counts only if its X is above 0. Example: point A at Y
    ''' 100, position 110 and height 20 give a distance of 10 &lt; 20, so True.
    ''' </summary>
    Private Function letterCrossesMeasuringLines(positionToCheck As Integer, letterHeight As Integer) As Boolean
        ' Max minus Min is the absolute vertical distance, whichever of the two values is larger.
        If heightMeasurementPointA.X > 0 AndAlso Math.Max(heightMeasurementPointA.Y, positionToCheck) - Math.Min(heightMeasurementPointA.Y, positionToCheck) < letterHeight Then Return True
        If heightMeasurementPointB.X > 0 AndAlso Math.Max(heightMeasurementPointB.Y, positionToCheck) - Math.Min(heightMeasurementPointB.Y, positionToCheck) < letterHeight Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Draws the message in yellow 20-point Verdana on a black box sized to the measured text,
    ''' anchored at the top-left corner of the painted control.
    ''' </summary>
    Private Sub drawTemperature(e As System.Windows.Forms.PaintEventArgs, message As String)
        Dim font As Font
        font = New Font("Verdana", 20.0F)

        ' Calculate width of text in Pixels
        Dim strSize As SizeF = e.Graphics.MeasureString(message, font)
        ' The SizeF is converted to whole pixels for the rectangle, which starts at (0, 0) like
        ' the text.
        Dim stringSizeRectangle As Rectangle = New Rectangle(0, 0, strSize.Width, strSize.Height)
        ' Draw rectangle behind text
        e.Graphics.FillRectangle(Brushes.Black, stringSizeRectangle)
        ' Draw text
        e.Graphics.DrawString(message, font, Brushes.Yellow, New Point(0, 0))
        ' The font is created on every paint and disposed here, so each repaint releases its GDI
        ' resources.
        font.Dispose()
    End Sub

    Private Sub boxPreview_Paint(sender As Object, e As PaintEventArgs) Handles boxPreview.Paint
        ' The overlay needs both a loaded temperature and the menu option; the Invalidate calls in
        ' this file make this handler run again after either changes.
        If (temperatureIsAvailable) And (mnuShowTemperature.Checked) Then
            Dim temperature As Unit
            ' previewTemperature is wrapped in Unit to produce the displayed text.
            temperature = New Unit(previewTemperature)
            drawTemperature(e, temperature.getTemperatureConversion(1))
        End If
    End Sub

#End Region

#Region "Module: set active marker"

    ''' <summary>
    ''' Makes sure the given photo is the selected one before measuring. It returns True if it
    ''' already is, or after the user agrees to select it, and False if the user declines.
    ''' </summary>
    Private Function checkIfActiveMarker(photo As PhotoInfo) As Boolean
        ' AndAlso keeps guid from being read on a missing current photo.
        If Not mapData.currentPhoto Is Nothing AndAlso photo.guid = mapData.currentPhoto.guid Then
            Return True
        Else
            If MsgBox(
                "You are trying to perform measurements on a photo that is not selected. The measurements won't be visible on the preview image. Do you want to select this photo first?", vbQuestion + vbYesNo,
                "Measurements on inactive photo") = MsgBoxResult.Yes Then
                ' Switching the selection makes later measurements appear on the preview.
                setActivePhoto(photo)
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Private Function isToolAlreadyActive(currentState As Boolean) As Boolean
        ' Returns False for any argument.
        Return False
    End Function

#End Region

#Region "Convert to UTC Time"

    ''' <summary>
    ''' Reads a wall-clock time as local to the given zone and returns it in UTC; for example, 14:00
    ''' in a zone at UTC+2 without daylight saving gives 12:00 UTC.
    ''' </summary>
    Private Function convertToUTC(localTime As Date, timezone As TimeZoneInfo) As Date
        ' ConvertTimeToUtc throws an ArgumentException when a Local or Utc Kind doesn't match the
        ' zone, so the Kind is cleared first and the value is read purely as a time in that zone.
        localTime = DateTime.SpecifyKind(localTime, DateTimeKind.Unspecified)
        Return TimeZoneInfo.ConvertTimeToUtc(localTime, timezone)
    End Function

#End Region

#Region "Solar Position"

    Private Sub mnuShowSolarPosition_Click(sender As Object, e As EventArgs) Handles mnuShowSunPosition.Click
        ' Show where the sun shines on this photo
        Dim selectedPhoto As PhotoInfo = mnuMarkerContext.Tag
        ' Works as a toggle: if the sun beam is already shown for this photo, it is removed and
        ' nothing else happens.
        If OSM.isSunPosition(selectedPhoto) Then
            OSM.hideSunBeam()
            Exit Sub
        End If
        Dim timezone As TimeZoneInfo
        ' The time zone is looked up from the photo's date, and if none is found the handler ends
        ' without a message.
        timezone = TimeService.getTimeZone(selectedPhoto.exifDate)

        If Not timezone Is Nothing Then
            Dim exifTime As Date
            Dim utcTime As Date
            exifTime = selectedPhoto.exifDate
            utcTime = convertToUTC(exifTime, timezone)
            Dim mySunCalc As SunCalc
            mySunCalc = New SunCalc
            Dim days As Double
            Dim azimuth As Double
            Dim altitude As Double
            ' Converts the UTC time into the day value that getPosition works with.
            days = mySunCalc.toDays(utcTime)
            ' Missing coordinates fall back to 0 through GetValueOrDefault, and getPosition fills
            ' in azimuth and altitude.
            mySunCalc.getPosition(days, selectedPhoto.latitude.GetValueOrDefault(), selectedPhoto.longitude.GetValueOrDefault(), azimuth, altitude)
            ' getPosition returns radians, the azimuth counted from the south; they are converted
            ' to degrees, the azimuth to a compass bearing, for display and for the beam.
            azimuth = azimuth*180/Math.PI + 180
            altitude = altitude*180/Math.PI
            ' Ten degrees below the horizon is the cutoff, so at -10° or higher the beam is still
            ' drawn.
            If altitude < -10 Then
                OSM.hideSunBeam()
                Tools.showMessage("This photo was taken after the sunset. Therefore the position of the sun cannot be displayed.")
                Exit Sub
            End If
            ' The beam is drawn from the photo's location in the compass direction of the sun.
            OSM.showSunBeam(selectedPhoto, azimuth)
            ' Show the position of the sun
            Dim message As New StringBuilder
            message.AppendLine("Solar information:")
            message.AppendLine(String.Format("Azimith: {0:0.0}°", azimuth))
            message.AppendLine(String.Format("Altitude: {0:0.0}°", altitude))
            ' Both times are listed so the user can check the time-zone conversion.
            message.AppendLine(String.Format("Photo Time: {0}", exifTime))
            message.AppendLine(String.Format("UTC Time: {0}", utcTime))
            message.AppendLine(String.Format("Coordinates: {0} - {1}", selectedPhoto.latitude, selectedPhoto.longitude))
            MsgBox(message.ToString(), vbInformation, "Solar Information")
        End If
    End Sub

#End Region

#Region "Calculate track data"

    ''' <summary>
    ''' Old way to calculate track data, to be replaced soon by the new versions
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <param name="utcTime"></param>
    ''' <param name="matchingTrackOnly"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function calcTrackData_OLD(filename As String, utcTime As Date, matchingTrackOnly As Boolean) As String()
        Dim trackPoints As gpxTrackCollection
        ' Filtering by time and by matchingTrackOnly happens in GpxReader.getFilteredTrackPoints.
        trackPoints = calcTrackPoints(filename, utcTime, matchingTrackOnly, 200)

        Dim result As String()
        ' Starts as a one-element array holding Nothing, which is returned when no tracks are
        ' found.
        result = New String(0) {}

        Dim totalAmountOfPoints As Integer
        totalAmountOfPoints = 0

        If Not trackPoints Is Nothing AndAlso trackPoints.count > 0 Then

            ' One encoded string per track, in track order.
            ReDim result(trackPoints.count - 1)

            Dim i As Integer
            ' First add all trackpoints
            For i = 0 To trackPoints.count - 1
                ' The total point count across all tracks is the base for sharing out the point
                ' budget below.
                totalAmountOfPoints = totalAmountOfPoints + trackPoints.getTrack(i).points
            Next

            For i = 0 To trackPoints.count - 1
                Dim maxPoints As Integer
                ' Each track gets a share of 1000 points in proportion to its size, so tracks of
                ' 300 and 900 points get 250 and 750; assigning to Integer rounds the quotient.
                maxPoints = ((trackPoints.getTrack(i).points/totalAmountOfPoints)*1000)
                ' Small tracks keep at least 10 points so they stay visible.
                If maxPoints < 10 Then maxPoints = 10

                ' The track is thinned to maxPoints and encoded as a string.
                result(i) = trackPoints.getTrack(i).filterTrack(maxPoints).encode
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Returns each track's thinned coordinate path keyed by its 0-based index in the collection;
    ''' an empty dictionary means no track was found.
    ''' </summary>
    Private Function calcTrackData(filename As String, utcTime As Date, matchingTrackOnly As Boolean) As Dictionary(Of Integer, List(Of coordinate))
        Dim trackPoints As gpxTrackCollection
        trackPoints = calcTrackPoints(filename, utcTime, matchingTrackOnly, 200)

        Dim result As Dictionary(Of Integer, List(Of coordinate)) = New Dictionary(Of Integer, List(Of coordinate))
        Dim totalAmountOfPoints As Integer

        If Not trackPoints Is Nothing AndAlso trackPoints.count > 0 Then
            Dim i As Integer
            ' First add all trackpoints
            For i = 0 To trackPoints.count - 1
                totalAmountOfPoints = totalAmountOfPoints + trackPoints.getTrack(i).points
            Next

            For i = 0 To trackPoints.count - 1
                Dim maxPoints As Integer
                ' Uses the same 1000-point budget. A track of 5 points among 10,000 computes 0.5,
                ' which rounds to 0 under banker's rounding and is then lifted to 10.
                maxPoints = ((trackPoints.getTrack(i).points/totalAmountOfPoints)*1000)
                If maxPoints < 10 Then maxPoints = 10

                Dim trackPath As List(Of coordinate) = trackPoints.getTrack(i).filterTrack(maxPoints).getPathPoints

                result.Add(i, trackPath)
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Opens the GPX file with a new GpxReader on each call and returns its tracks filtered by the
    ''' UTC time and the matchingTrackOnly flag.
    ''' </summary>
    Private Function calcTrackPoints(filename As String, utcTime As Date, matchingTrackOnly As Boolean, numberOfPoints As Integer) As gpxTrackCollection
        Dim gpxReader As GpxReader
        gpxReader = New GpxReader(filename)

        Return gpxReader.getFilteredTrackPoints(utcTime, matchingTrackOnly)
    End Function

#End Region

#Region "Show the GPX-track on the map or globe"

    Private Sub mnuShowGpxTrack_Click(sender As Object, e As EventArgs) Handles mnuShowGpxTrack.Click
        ' With track integration switched off, the handler stops before touching the context-menu
        ' photo.
        If Not My.Settings.gpx_track_integration_enabled Then
            ' GPX Tracks are disabled
            MsgBox(
                "Unable to automatically find the GPX Track: Track Integration is not set up. You can change this setting from the settings menu", vbInformation+vbOKOnly, "Track Integration disabled")
            Exit Sub
        End If

        Dim selectedPhoto As PhotoInfo = mnuMarkerContext.Tag
        openTrackLog(selectedPhoto)
    End Sub

    ''' <summary>
    ''' Shows the shared open-file dialog limited to .gpx files and returns the chosen path, or
    ''' Nothing when cancelled.
    ''' </summary>
    Private Function askGpxFile() As String
        With dlgOpen
            .Title = "Select a GPX tracklog file"
            .Filter = "(*.GPX  GPX Files)|*.gpx"
            .FileName = "*.GPX"
            .CheckFileExists = True
            .CheckPathExists = True
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Return .FileName
            Else
                Return Nothing
            End If
        End With
    End Function

    ''' <summary>
    ''' With integration on, Tools.getGpxFilename searches by file name and EXIF date; otherwise, or
    ''' when nothing is found, this method lets the user pick a file, but only when allowDialogbox
    ''' is True. It returns Nothing when no file is chosen.
    ''' </summary>
    Private Function getMatchingGpxTrackFile(photo As PhotoInfo, allowDialogbox As Boolean) As String
        Dim filename As String = Nothing

        If My.Settings.gpx_track_integration_enabled Then
            filename = Tools.getGpxFilename(photo.FileName, photo.exifDate, allowDialogbox)
            If filename Is Nothing AndAlso allowDialogbox Then
                ' The program couldn't automatically load the gpx-track
                If MsgBox(
                    "Photo GPX Extract couldn't automatically find the GPX track that belongs to this photo. Do you want to select a GPX track yourself?", _
                    vbOKCancel+vbQuestion+vbAbortRetryIgnore+vbDefaultButton3) =
                    MsgBoxResult.Yes Then
                    filename = askGpxFile()
                End If
            End If
        Else
            If allowDialogbox AndAlso
               MsgBox(
                    "Track Integration is not enabled: Photo GPS Extract can't automatically find the corresponding GPX file. Do you want to specify a GPX file yourself?", _
                    vbOKCancel+vbQuestion+vbAbortRetryIgnore+vbDefaultButton3) =
               MsgBoxResult.Yes Then
                filename = askGpxFile()
            End If
        End If
        Return filename
    End Function

    ''' <summary>
    ''' Loads the GPX track for the context-menu photo on bgTrackLoader and leaves drawing to its
    ''' completion handler.
    ''' </summary>
    Private Sub mnuShowMapTrack_Click(sender As Object, e As EventArgs) Handles mnuShowMapTrack.Click
        Dim selectedPhoto As PhotoInfo = mnuMarkerContext.Tag
        ' RunWorkerAsync throws while the worker is busy, so a second request is refused here.
        If bgTrackLoader.IsBusy Then
            MsgBox("There is already a track being loaded. Please wait until the track is fully loaded.", vbInformation, "Track already loaded")
            Exit Sub
        Else
            ' Start with loading the track data
            Dim filename As String
            filename = getMatchingGpxTrackFile(selectedPhoto, True)

            ' A Nothing from the picker, or a path that no longer exists, stops here without a
            ' message.
            If Not filename Is Nothing AndAlso IO.File.Exists(filename) Then
                ' Let's load all the data
                gpxTrackFilename = filename

                Dim arguments As Parameters
                ' Parameters carries the inputs to the worker thread, so DoWork reads them from
                ' e.Argument instead of from controls.
                arguments = New Parameters

                arguments.addString("gpxTrackFilename", filename)
                arguments.addBoolean("loadAllGpxTracks", My.Settings.loadAllGpxTracks)
                If My.Settings.loadAllGpxTracks Then
                    ' When all tracks are wanted no time is needed, and Date.MinValue fills the
                    ' slot so DoWork can read it either way.
                    arguments.addDate("gpxTrackUtcTime", Date.MinValue)
                    bgTrackLoader.RunWorkerAsync(arguments)
                Else
                    Dim tz As TimeZoneInfo
                    tz = TimeService.getTimeZone(selectedPhoto.exifDate)
                    ' Without a time zone the UTC time can't be computed, so the load doesn't
                    ' start.
                    If Not tz Is Nothing Then
                        Dim exifDate As Date
                        exifDate = selectedPhoto.exifDate

                        ' The UTC time is also kept in a form field next to gpxTrackFilename.
                        gpxTrackUtcTime = convertToUTC(exifDate, tz)

                        arguments.addDate("gpxTrackUtcTime", convertToUTC(exifDate, tz))
                        bgTrackLoader.RunWorkerAsync(arguments)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region "Delete tracks"

    Private Sub mnuClearTrack_Click(sender As Object, e As EventArgs) Handles mnuClearTrack.Click
        OSM.deleteTrackData()
    End Sub

#End Region

#Region "Change the map Type"

    Private Sub mnuMapType_Click(sender As Object, e As EventArgs)
    End Sub

#End Region

#Region "Find the temperature"

    Private Sub mnuFindTemperature_Click(sender As Object, e As EventArgs) Handles mnuFindTemperature.Click
        Dim myPhoto As PhotoInfo = mnuMarkerContext.Tag
        If Not myPhoto Is Nothing Then
            requestPictureTemperature(myPhoto, True)
        End If
    End Sub

#Region "Threading for different blocking-processes"

    ''' <summary>
    ''' Runs on the worker thread and reads the file name, UTC date and position from form fields,
    ''' which must be set before the worker starts and stay unchanged while it runs.
    ''' </summary>
    Private Sub temperatureThread_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgTemperatureLookup.DoWork
        Dim gpxreader As GpxReader
        gpxreader = New GpxReader(temperatureFinderFilename)

        ' Waiting for (thereabouts 5 - 10 seconds)
        e.Result = gpxreader.getTemperature(temperatureFinderUtcDate, temperatureFinderPosition)
    End Sub

    ''' <summary>
    '''     (one photo)
    ''' </summary>
    Private Sub temperatureThread_RunWorkerCompleted _
        (sender As Object, e As RunWorkerCompletedEventArgs) Handles bgTemperatureLookup.RunWorkerCompleted
        ' The error has to be checked first, because reading e.Result after DoWork threw raises an
        ' exception.
        If Not e.Error Is Nothing Then
            If showTemperatureDialog = True Then
                Tools.showMessage(String.Format("An error occured while searching the temperature: {0}", e.Error.Message))
            End If
            Exit Sub
        End If

        Dim temp As Double
        ' The result is parsed from its text form, so any non-numeric result is handled like "not
        ' found".
        If Double.TryParse(e.Result.ToString, temp) Then
            ' Double.MinValue is treated as the value meaning no temperature was found.
            If temp > Double.MinValue Then
                ' The photo is looked up again by its GUID and updated only if it is still in
                ' mapData.
                If Not mapData.getPhoto(temperatureFinderGUID) Is Nothing Then
                    mapData.getPhoto(temperatureFinderGUID).setTemperature(temp)
                End If
                ' showTemperatureDialog picks the output: a message box, or otherwise the value
                ' goes to the preview overlay.
                If showTemperatureDialog = True Then
                    Dim temperatureConverter As Unit
                    temperatureConverter = New Unit(temp)

                    MsgBox(String.Format("The recorded temperature for this photo was {0}",
                                         temperatureConverter.getTemperatureConversion(1)), vbInformation+vbOKOnly,
                           "Temperature Finder")
                Else
                    ' The tooltip (form - preview) is updated
                    previewTemperature = temp
                    temperatureIsAvailable = True
                    ' Invalidate makes boxPreview repaint, so boxPreview_Paint draws the new
                    ' value.
                    boxPreview.Invalidate()
                End If
            Else
                ' Unable to load the temperature
                If showTemperatureDialog = True Then Tools.showMessage("Photo GPS Extract was unable to find the temperature for this photo.")
            End If
        Else
            If showTemperatureDialog = True Then Tools.showMessage("Photo GPS Extract was unable to find the temperature for this photo.")
        End If
    End Sub

#End Region

#Region "Threading: read track data from gpx-file for building-up the map-track"

    ''' <summary>
    ''' Runs on the worker thread, where matchingTrackOnly is the inverse of loadAllGpxTracks.
    ''' </summary>
    Private Sub bgTrackLoader_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgTrackLoader.DoWork
        Dim arguments As Parameters
        arguments = e.Argument
        Try
            Dim results As Dictionary(Of Integer, List(Of coordinate))
            results =
                calcTrackData(arguments.getString("gpxTrackFilename"), arguments.getDate("gpxTrackUtcTime"), Not arguments.getBoolean("loadAllGpxTracks"))

            e.Result = results
        Catch ex As Exception
            ' The exception is passed on as the result instead of propagating, so the completion
            ' handler tells success from failure by the result's type.
            e.Result = ex
        End Try
    End Sub

    Private Sub bgTrackLoader_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgTrackLoader.RunWorkerCompleted
        ' A dictionary means the read succeeded, and an Exception means it failed.
        If TypeOf e.Result Is Dictionary(Of Integer, List(Of coordinate)) Then
            Dim output As Dictionary(Of Integer, List(Of coordinate))
            output = e.Result

            ' An empty dictionary means no track matched, and the message depends on whether all
            ' tracks were already requested.
            If output.Count > 0 Then
                OSM.showTrackData(output)
            Else
                ' With all tracks already requested, there is no setting left to suggest.
                If My.Settings.loadAllGpxTracks Then
                    MessageBox.Show("The program couldn't find a matching track.", "No data available",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    If _
                        MsgBox(
                            "The program couldn't find a matching track." & vbNewLine & vbNewLine & "You can consider activate the option 'Display every track from the GPX'. Do you want to go to the settings right now?",
                            vbOKCancel+vbQuestion+vbAbortRetryIgnore+vbDefaultButton3, "Set all tracks") = MsgBoxResult.Yes Then
                        ' Opens the settings dialog on the "GPX Tracks" page.
                        showSettings("GPX Tracks")
                    End If
                End If
            End If

        ElseIf TypeOf e.Result Is Exception Then
            Dim errorMessage As Exception
            errorMessage = e.Result
            MsgBox(String.Format("An error occured while reading the GPX track: {0}", errorMessage.Message), vbExclamation, "GPX Track error")
        End If
    End Sub

#End Region

#End Region

#Region "Warning button - click"

    Private Sub lblWarning_Click_1() Handles lblWarning.Click
        If Not mapData.currentPhoto Is Nothing Then
            ' The explanation is offered only when the label text mentions a field warning, in any
            ' letter case.
            If lblWarning.Text.ToUpper.Contains("FIELD") Then
                MsgBox(String.Format("Reason why the FOV cannot be displayed: {0}{1}", vbNewLine, mapData.currentPhoto.invalidFovReason), vbInformation, "FOV information")
            End If
        End If
    End Sub

#End Region

#Region "Tools: PhotoGPSLocator - Version to use with Photo GPS Extract"

    Private Sub mnuPositionLocatorTool_Click(sender As Object, e As EventArgs) Handles mnuPositionLocatorTool.Click
        ' Create a PhotoPositionLocator-tool via the PGE-interface
        ' The standalone version uses photoInfo and gpxreader

        Dim photo As PhotoInfo = mnuMarkerContext.Tag

        ' The locator form gets the marker's photo only when its file still exists on disk.
        If IO.File.Exists(photo.FileName) Then
            Dim photoGPSTool As frmPositionLocator
            photoGPSTool = New frmPositionLocator
            photoGPSTool.currentPhoto = photo
            ' ShowDialog blocks this form until the locator window closes.
            photoGPSTool.ShowDialog()
        Else
            MessageBox.Show("The specified photo file could not be found on your computer", "File not found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick any image file and opens the locator for it, provided the photo has GPS
    ''' coordinates.
    ''' </summary>
    Private Sub showPhotoGpsLocationTool()
        Try
            With dlgOpen
                .Filter = "(Image Files)|" & Tools.getFileDialogExtensions()
                .FileName = "*.jpg"
                .Title = "Select a photo"

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' RETHROW makes read errors surface as exceptions, which the Catch below
                    ' reports.
                    Dim selectedPhoto As PhotoInfo = PhotoInfo.readFromFile(.FileName, PhotoInfo.exceptionHandler.RETHROW, False)
                    If selectedPhoto.hasValidCoordinates Then
                        ' Open the window
                        Dim photoGPSTool As frmPositionLocator
                        photoGPSTool = New frmPositionLocator
                        photoGPSTool.currentPhoto = selectedPhoto
                        photoGPSTool.ShowDialog()
                    Else
                        MessageBox.Show("The specified photo does not contain any GPS coordinates", "Unable to continue",
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("An error occured while reading the file: " & ex.Message, "File error",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuPhotoGPXlocatorStandAlone_Click(sender As Object, e As EventArgs) Handles mnuPhotoGPXlocatorStandAlone.Click
        showPhotoGpsLocationTool()
    End Sub

#End Region

    Private Sub mnuShowTemperature_Click(sender As Object, e As EventArgs) Handles mnuShowTemperature.Click
        ' The check mark is flipped here and stored in the settings so the choice persists.
        mnuShowTemperature.Checked = Not mnuShowTemperature.Checked
        My.Settings.usePreviewTemperature = mnuShowTemperature.Checked
        If mnuShowTemperature.Checked Then
            ' Turning the option on starts a temperature lookup for the selected photo.
            requestPictureTemperature(mapData.currentPhoto, True)
        Else
            ' Turning it off clears the flag and repaints, so the overlay disappears at once.
            temperatureIsAvailable = False
            boxPreview.Invalidate()
        End If
    End Sub
End Class
