' Handles menu, link and drag-drop events on a measuring form that positions measuring lines over
' a photo, loads that photo from the clipboard or a dropped JPG, overlays the sun's position and
' reports shadow length and speed. Each line-move command reads the line stored in
' conLineOptions.Tag, places it at an offset from its paired line taken from getTheOtherLine,
' clamps the result to 0..1 of the frame and then repaints imgPreview and calls
' recalculateInputsIfAllowed. Sun events from frmSun update lastAzimuth and lastAltitude, which
' updateSunPosition and the shadow report reuse later. Image loading always hands off to bgLoader.
Imports System.IO
Imports System.Text

Partial Public Class frmPhysicalmeasuring
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects one of the form's panels; the values are fixed at 0 to 2.
    ''' </summary>
    Public Enum panels
        ' Panels
        FOV = 0
        MARKER_MEASUREMENT = 1
        REFERENCE_OBJECT = 2
    End Enum
    ''' <summary>
    ''' Orientation in which lines are measured, with NONE as a third state.
    ''' </summary>
    Private Enum viewModes
        HORIZONTAL = 0
        VERTICAL = 1
        NONE = 2
    End Enum
    ''' <summary>
    ''' Identifies the four measuring lines, two per orientation, followed by the horizon line.
    ''' </summary>
    Private Enum MarkerID
        ' Measuring lines
        HORIZONTAL_1 = 0
        HORIZONTAL_2 = 1
        VERTICAL_1 = 2
        VERTICAL_2 = 3
        ' Horizon
        HORIZON = 4
    End Enum

    ''' <summary>
    ''' The entered value is relative to the paired line, not to the photo's edge. For example, with
    ''' the other line at 0.30, an input of 25 gives 0.55, and an input of -50 gives -0.20, which is
    ''' clamped to 0.
    ''' </summary>
    Private Sub mnuMoveLinePercentage_Click(sender As Object, e As EventArgs) Handles mnuMoveLinePercentage.Click
        Dim theLine As MeasuringLine = DirectCast(conLineOptions.Tag, MeasuringLine)
        Dim newValueString As String
        ' The prompt is prefilled with this line's absolute position in percent, rounded to one
        ' decimal. The value it expects, though, is relative to the other line.
        newValueString = InputBox("Set the relative percentage of the photo you want to set this line to (-100 to +100)",
                            "Set Line Position", Math.Round(theLine.percentage * 100, 1).ToString)

        ' Cancelling the InputBox returns an empty string, so nothing changes.
        If newValueString = String.Empty Then Exit Sub

        Dim newValueDouble As Double
        If (Double.TryParse(newValueString, newValueDouble) AndAlso newValueDouble >= -100 AndAlso newValueDouble <= 100) Then
            Dim setPercentage As Double = getTheOtherLine(theLine).percentage + newValueDouble / 100
            ' Txt object must stay within the photo's frame
            setPercentage = Math.Max(setPercentage, 0)
            setPercentage = Math.Min(setPercentage, 1)
            ' Apply the new percentage
            theLine.percentage = setPercentage
            ' And update the UI
            imgPreview.Invalidate()
            recalculateInputsIfAllowed()
        Else
            MessageBox.Show("Specify a valid relative percentage between -100 and +100 %", "Invalid Percentage", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Divides by the full field of view in degrees, so the full FOV maps to 1.0. For example, 15°
    ''' with fovX 60 gives 0.25. A zero FOV would give Infinity or NaN, since Double division does
    ''' not throw.
    ''' </summary>
    Private Function degreesToPercentage(degrees As Double, isHorizontal As Boolean) As Double
        If isHorizontal Then
            Dim fovX As Double = getFovX()
            Return degrees / fovX
        Else
            Dim fovY As Double = getFovY()
            Return degrees / fovY
        End If
    End Function

    ''' <summary>
    ''' Inverse of degreesToPercentage: 0.5 with fovX 60 gives 30°.
    ''' </summary>
    Private Function percentageToDegrees(percentage As Double, isHorizontal As Boolean) As Double
        If isHorizontal Then
            Dim fovX As Double = getFovX()
            Return percentage * fovX
        Else
            Dim fovY As Double = getFovY()
            Return percentage * fovY
        End If
    End Function

    ''' <summary>
    ''' The offset is converted to degrees relative to the other line and then back to a fraction of
    ''' the photo. For example, with fovX 60 and the other line at 0.5, the other line sits at 30°;
    ''' an input of 15 gives 45°, which is 0.75.
    ''' </summary>
    Private Sub mnuMoveLineDegrees_Click(sender As Object, e As EventArgs) Handles mnuMoveLineDegrees.Click
        Dim theLine As MeasuringLine = DirectCast(conLineOptions.Tag, MeasuringLine)
        Dim newValueString As String
        newValueString = InputBox("Set the number of degrees you want to set this line to (-180 to -180)",
                            "Set Line Position", "0")

        If newValueString = String.Empty Then Exit Sub

        Dim newValueDouble As Double
        ' optHorizontal picks whether the horizontal or vertical FOV is used for both conversions.
        If (Double.TryParse(newValueString, newValueDouble) AndAlso newValueDouble >= -180 AndAlso newValueDouble <= 180) Then
            Dim theOtherLine As MeasuringLine = getTheOtherLine(theLine)
            Dim theOtherPercentage As Double = theOtherLine.percentage
            Dim theOtherDegrees = percentageToDegrees(theOtherLine.percentage, optHorizontal.Checked)
            ' Convert degrees back to a percentage
            Dim newDegrees = theOtherDegrees + newValueDouble
            Dim newPercentage = degreesToPercentage(newDegrees, optHorizontal.Checked)
            ' Txt object must stay within the photo's frame
            newPercentage = Math.Max(newPercentage, 0)
            newPercentage = Math.Min(newPercentage, 1)
            ' Apply the new percentage
            theLine.percentage = newPercentage
            ' And update the UI
            imgPreview.Invalidate()
            recalculateInputsIfAllowed()
        Else
            MessageBox.Show("Specify a valid percentage between -180 and +180", "Invalid Percentage", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub mnuMoveLineDistance_Click(sender As Object, e As EventArgs) Handles mnuMoveLineDistance.Click
        ' Checking validMarkerOptions first means the later getValue calls on the crop fields and
        ' the Unit built from inpDistance receive checked input.
        If Not validMarkerOptions() Then Exit Sub
        Dim theLine As MeasuringLine = DirectCast(conLineOptions.Tag, MeasuringLine)
        Dim newValueString As String
        newValueString = InputBox($"Set the distance ({lblMeasuringUnit.Text}) you want to move this line from the other line",
                            "Set Line Position", "0")

        If newValueString Is Nothing Then
            Tools.showMessage("The entered value is not valid. Please specify a valid decimal number, optionally followed by the unit (m, km, ft, yd, mi)")
        Else
            Dim newValueDouble As Double
            Dim newUnit As String = String.Empty
            ' Fields are valid, so we can safely do the bounds check
            Dim horCrop As Double = getValue(inpHorizontalCrop)
            Dim verCrop As Double = getValue(inpVerticalCrop)

            ' trySplitDistance separates the number from an optional unit suffix. Without a
            ' suffix, the unit shown in lblMeasuringUnit is used.
            If trySplitDistance(newValueString, newValueDouble, newUnit) Then
                ' Conversion successful
                If newUnit = String.Empty Then newUnit = lblMeasuringUnit.Text
                ' We have the distance number. Convert it to the base unit
                Dim distance As New Unit(inpDistance.Text, lblLinkDistance.Text)
                ' Distance to the subject, converted into the Unit class's base unit so it can be
                ' compared with toMove.baseValue.
                Dim distanceM As Double = distance.baseValue

                Dim toMove As New Unit(newValueDouble.ToString, newUnit)

                Dim angleToMove As Double
                ' Convert the relative distance to a relative percentage
                ' Get the angle that represents the imaged width
                If optHorizontal.Checked Then
                    Dim fovX As Double = getFovX()
                    ' Computes the real-world width covered by the cropped frame at that distance:
                    ' crop fraction × 2 × tan(FOV/2) × distance. For example, a crop of 100, fovX
                    ' 90 and 10 m give 1 × 2 × 1 × 10 = 20 m.
                    angleToMove = horCrop / 100 * Math.Tan(((fovX / 2) * Math.PI) / 180) * distanceM * 2
                Else
                    Dim fovY As Double = getFovY()
                    angleToMove = verCrop / 100 * Math.Tan(((fovY / 2) * Math.PI) / 180) * distanceM * 2
                End If

                ' Get the part of the photo that represents the difference
                Dim relativeDistance As Double = 1 / angleToMove * toMove.baseValue

                Dim theOtherLine As MeasuringLine = getTheOtherLine(theLine)
                ' Txt object must stay within the photo's frame
                Dim newPercentage = theOtherLine.percentage + relativeDistance
                newPercentage = Math.Max(newPercentage, 0)
                newPercentage = Math.Min(newPercentage, 1)
                ' Apply the new percentage
                theLine.percentage = newPercentage
                ' And update the UI
                imgPreview.Invalidate()
                recalculateInputsIfAllowed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only a successful tryLoadClipboardImage starts the load. The flag and the visible
    ''' save-default link mark the photo as lacking file metadata.
    ''' </summary>
    Private Sub loadImageFromClipboard()
        If tryLoadClipboardImage() Then
            Try
                ' tryLoadClipboardImage has put the new image in clipboardImage.
                ' Set the "loaded from clipboard" flag
                loadedFromClipboard = True
                lnkSaveDefault.Visible = True
                ' A BackgroundWorker throws if it is started while running, so a request made
                ' during a load is dropped.
                If Not bgLoader.IsBusy Then
                    bgLoader.RunWorkerAsync()
                End If
            Catch ex As Exception
                MessageBox.Show("An error occured while reading the image from the clipboard: " & ex.Message, "Clipboard Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Else
            MessageBox.Show("The clipboard currently doesn't have any image data", "No data available", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub LoadImageFromClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuLoadPhotoFromClipboard.Click
        loadImageFromClipboard()
    End Sub

    ''' <summary>
    ''' Only "m" and "km" count as metric; any other distance unit label is treated as imperial.
    ''' </summary>
    Private Function isUsingMetric() As Boolean
        Return lblLinkDistance.Text = "m" OrElse lblLinkDistance.Text = "km"
    End Function

    ''' <summary>
    ''' Toggling this box shows or hides the speed button and asks for a reference speed, which is
    ''' always stored in km/h in activeCalculationSpeed.
    ''' </summary>
    Private Sub chkEnableSpeed_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableSpeed.CheckedChanged
        cmdCalculateSpeed.Visible = chkEnableSpeed.Checked
        If chkEnableSpeed.Checked Then
            ' Determine the unit of speed
            Dim unit As String = String.Empty
            If isUsingMetric() Then
                unit = "km/h"
            Else
                unit = "mph"
            End If
            ' Ask the speed that the user wants to use. Set a default speed
            If defaultSpeed Is Nothing Then defaultSpeed = "10"
            Dim userInput As String = InputBox($"Enter the reference speed for the calculations ({unit})", "Set speed", defaultSpeed)
            ' Cancelling leaves the box checked without changing the active speed.
            If userInput <> String.Empty Then
                Dim newValueDouble As Double
                If Double.TryParse(userInput, newValueDouble) AndAlso newValueDouble > 0 AndAlso newValueDouble < 10000 Then
                    defaultSpeed = newValueDouble.ToString
                    ' Set the speed
                    Select Case unit
                        Case "km/h"
                            activeCalculationSpeed = newValueDouble
                        Case "mph"
                            ' Converts mph to km/h: 50 mph becomes 80.4672 km/h.
                            activeCalculationSpeed = newValueDouble * 1.609344
                    End Select
                    lblSpeedCalculations.Text = String.Empty
                    lblSpeedCalculations.Visible = True
                    recalculateInputsIfAllowed()
                Else
                    MessageBox.Show("Please set a valid speed of between 0 and 10,000 km/h", "Invalid Speed Set", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lblSpeedCalculations.Visible = False
                    ' Unchecking re-raises this handler with Checked False, which hides the label
                    ' and the speed button.
                    chkEnableSpeed.Checked = False
                End If
            End If
        Else
            lblSpeedCalculations.Visible = False
        End If

    End Sub

    Private Function tryLoadClipboardImage() As Boolean
        Try
            ' Clipboard access can throw when another process holds the clipboard. Returning False
            ' lets the form open without an error. Under Mono, ContainsImage answers True for any
            ' clipboard another program owns, and GetImage then returns Nothing. An image read
            ' here replaces the previous one in clipboardImage.
            If Not Clipboard.ContainsImage() Then Return False
            Dim image As Image = Clipboard.GetImage()
            If image Is Nothing Then Return False
            ' The previous clipboard image is disposed before the reference is replaced, so only
            ' one copy is held.
            clipboardImage?.Dispose()
            clipboardImage = image
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Without a file name, the form tries the clipboard on first display. The check here reads the
    ''' clipboard once, and loadImageFromClipboard reads it again, replacing the image read here.
    ''' </summary>
    Private Sub frmPhysicalmeasuring_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If filename = String.Empty Then
            If tryLoadClipboardImage() Then
                loadImageFromClipboard()
            End If
        Else
            formIsLoaded = True
        End If
    End Sub

    Private Sub mnuSun_Click(sender As Object, e As EventArgs) Handles mnuSun.Click
        If inputsAreValid() Then
            ' A closed sun window is recreated and given the photo, the horizon setting, the
            ' horizontal FOV and the direction. An open one is only shown again, without its
            ' parameters being passed again.
            If frmSun Is Nothing OrElse frmSun.IsDisposed Then
                frmSun = New frmSunCalculator
                With frmSun
                    .photo = currentPhoto
                    .showHorizon = mnuShowHorizon.Checked
                    ' Set FOV and direction
                    .updateParameters(getValue(inpHorizontalFOV), getValue(inpDirection))
                    .Show(Me)
                End With
            Else
                frmSun.Show(Me)
            End If
        Else
            MessageBox.Show("Unable to open the sun simulator: there are some invalid inputs", "No data available", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    ''' <summary>
    ''' Keeps the menu check, the horizon overlay and the sun window's horizon setting in sync.
    ''' Refresh after Invalidate repaints immediately instead of waiting for the message queue.
    ''' </summary>
    Private Sub frmSun_changeHorizonPreference(visible As Boolean) Handles frmSun.changeHorizonPreference
        mnuShowHorizon.Checked = visible
        virtualHorizon.visible = visible
        imgPreview.Invalidate()
        imgPreview.Refresh()
    End Sub
    Private Sub frmSun_hideSunPosition() Handles frmSun.hideSunPosition
        sunTop.visible = False
        sunLeft.visible = False
        lblSun.Visible = False
        imgPreview.Invalidate()
        imgPreview.Refresh()
    End Sub

    ''' <summary>
    ''' Replays the last sun position after FOV, direction or rotation changes, but only while the
    ''' sun is shown, so a hidden sun stays hidden.
    ''' </summary>
    Private Sub updateSunPosition()
        If sunTop.visible AndAlso sunLeft.visible Then
            frmSun_setSunPosition(lastAzimuth, lastAltitude)
        End If
    End Sub

    ''' <summary>
    ''' Maps the sun's azimuth and altitude to fractions of the photo, measured from the left edge
    ''' and from the top.
    ''' </summary>
    Private Sub frmSun_setSunPosition(azimuth As Double, altitude As Double) Handles frmSun.setSunPosition
        If inputsAreValid() Then
            Dim direction As Double = getValue(inpDirection)
            Dim FOV As Double
            ' The FOV used for the left edge follows the landscape checkbox, while the conversion
            ' to a fraction below always uses getFovX.
            If cbLandscape.Checked Then
                FOV = getValue(inpHorizontalFOV)
            Else
                FOV = getValue(inpVerticalFOV)
            End If
            ' Store the current azimuth and altitude so they can be replicated when e.g. changing FOV or directions or rotating a photo
            lastAzimuth = azimuth
            lastAltitude = altitude
            ' Place the sun on the photo
            sunTop.visible = True
            sunLeft.visible = True
            Dim horizonPercentage As Double = virtualHorizon.percentage
            Dim left As Double
            Dim leftDegrees As Double

            ' Get the left most angle of the field of view
            leftDegrees = direction - 0.5 * FOV
            left = azimuth - leftDegrees
            ' Wraps the angle into 0..360 so azimuths across north still work. For example,
            ' direction 0 with FOV 20 gives a left edge of -10; an azimuth of 350 then gives 360,
            ' which wraps to 0.
            If left < 0 Then left += 360
            If left >= 360 Then left -= 360
            ' Now we have the difference between the sun and the left/far side of the image. Use the FOV to calculate how much that
            ' is on the photo (as a percentage)
            lblSun.Visible = True
            sunLeft.percentage = degreesToPercentage(left, True)
            ' Measures altitude upward from the horizon line. For example, with the horizon at
            ' 0.6, an altitude of 12 and fovY 40: 0.6 - 0.3 = 0.3.
            Dim sunDistance As Double = horizonPercentage - altitude / getFovY()
            sunTop.percentage = sunDistance

            Dim sunOutput As New StringBuilder
            sunOutput.AppendLine($"Sun Azimuth: {azimuth:0.0}°   Altitude: {altitude:0.00}°")
            ' The markers are still placed when off-frame, and the label gives a warning instead.
            If sunLeft.percentage < 0 OrElse sunLeft.percentage > 1 OrElse sunTop.percentage < 0 OrElse sunTop.percentage > 1 Then
                sunOutput.AppendLine("!!! Sun is currently not visible !!")
            End If
            lblSun.Text = sunOutput.ToString

            ' Update the window content
            imgPreview.Invalidate()
            imgPreview.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Reports the shadow length of the reference object for the last sun altitude received from
    ''' frmSun.
    ''' </summary>
    Private Sub mnuShowShadow_Click(sender As Object, e As EventArgs) Handles mnuShowShadow.Click
        If Not validReferenceOptions() Then
            Exit Sub
        Else
            ' We have values for the reference object width, height, shadow length and distance. Up and far we go.
            Dim refWidth As New Unit(inpReferenceWidth.Text, lblLinkObjectSize.Text)
            Dim refWidthPixelSize As Double = refWidth.baseValue
            Dim refHeight As New Unit(inpReferenceHeight.Text, lblLinkObjectSize.Text)
            Dim refHeightPixelSize As Double = refHeight.baseValue
            Dim refDistance As New Unit(inpReferenceDistance.Text, lblLinkDistanceReference.Text)
            Dim refDistancePixelSize As Double = refDistance.baseValue

            ' Height / tan(altitude): 2 m at 45° gives 2 m. At an altitude of 0, Double division
            ' gives Infinity rather than an error, and the result is only shown when the altitude
            ' is above 0.
            Dim shadowLength As Double = refHeightPixelSize / Math.Tan(lastAltitude * Math.PI / 180)
            Dim shadow As New Unit(shadowLength)
            ' Converts the base-unit shadow length into the reference distance unit with two
            ' decimals.
            shadowLength = shadow.toNamedUnit(lblLinkDistanceReference.Text, 2)

            If lastAltitude > 0 Then
                MessageBox.Show($"At the current sun altitude ({lastAltitude:0.0}°), an object {inpReferenceHeight.Text} {lblLinkObjectSize.Text} in height will cause a shadow" &
                                $" of {shadowLength:0.00} {lblLinkDistanceReference.Text}.", "Shadow Length", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("The sun is currently below the horizon and can't cause any shadows.", "No sun", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub lnkSaveDefault_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSaveDefault.LinkClicked
        mnuSetDefault_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Saves the current FOV and crop fields into My.Settings as defaults, and only when the dialog
    ''' returns Yes.
    ''' </summary>
    Private Sub mnuSetDefault_Click(sender As Object, e As EventArgs) Handles mnuSetDefault.Click
        Dim boxToSet As TextBox = CType(conSetDefault.Tag, TextBox)
        Dim result As MsgBoxResult = MsgBox("Set these fields as the default values for pictures without EXIF?", vbOKCancel Or vbAbortRetryIgnore Or vbQuestion Or vbDefaultButton3, "Set fields as default")
        If result = MsgBoxResult.Yes Then
            With My.Settings
                .physDefaultFovX = inpHorizontalFOV.Text
                .physDefaultFovY = inpVerticalFOV.Text
                .physDefaultCropX = inpHorizontalCrop.Text
                .physDefaultCropY = inpVerticalCrop.Text
            End With
        End If
    End Sub

    Private Sub cmdCalculateSpeed_Click(sender As Object, e As EventArgs) Handles cmdCalculateSpeed.Click
        ' Reuses an open speed calculator. Only a new instance receives the distance unit, the
        ' last speed and the metric flag.
        If frmSpeedCalculator Is Nothing OrElse frmSpeedCalculator.IsDisposed Then
            frmSpeedCalculator = New frmCalculateSpeed
            ' Pass parameters (unit, speed, metric/imperial)
            With frmSpeedCalculator
                ' Update distance unit
                .defaultUnit = lblLinkDistance.Text
                If defaultSpeed Is Nothing Then
                    .defaultSpeed = "10"
                Else
                    .defaultSpeed = defaultSpeed
                End If
                .isMetric = isUsingMetric()
                .Show(Me)
            End With
        Else
            frmSpeedCalculator.Activate()
        End If
    End Sub

    Private Sub frmPhysicalmeasuring_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        ' Accepts any drag. The file type is checked only on drop.
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub frmPhysicalmeasuring_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop
        Dim files() As String = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
        ' Exactly one file is accepted, and only with a .JPG extension. ToUpper makes the check
        ' case-insensitive, so other image types are ignored.
        If files IsNot Nothing AndAlso files.Count = 1 Then
            ' Load the one dragged file
            If Path.GetExtension(files(0)).ToUpper = ".JPG" Then
                filename = files(0)
                ' Set a flag that we loaded an image not from the clipboard, but dragged in
                loadedFromClipboard = False
                If (Not bgLoader.IsBusy) Then
                    bgLoader.RunWorkerAsync()
                End If
            End If
        End If
    End Sub
End Class
