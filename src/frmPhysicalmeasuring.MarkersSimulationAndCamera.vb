' Turns the measuring lines, camera settings and reference inputs on the preview photo into
' real-world sizes, angles, distances and travel times. Field-of-view values come from sensor
' size, focal length or a 35-mm equivalent, and every text change feeds back through
' recalculateInputsIfAllowed or check35mmEquivalent. The reference image is sized from the field
' of view and distance, kept centred on oldCenterPoint, and can be animated by a timer. The timer
' moves it at a pixel rate derived from the simulation speed that the frmSimulation events set.
' Shared fields such as oldCenterPoint, heightMeasurementPixelSize, pixelsAwaiting and the
' simulation settings carry state between these handlers.
Imports System.Text
Imports PGE.PhotoInfo
Imports System.Text.RegularExpressions


Partial Public Class frmPhysicalmeasuring
    Inherits Form


#Region "Refresh markers"

    Private Sub refreshMarkers()
        If validMarkerOptions() Then

            ' Crop percentages scale the measured span, so 100 leaves the result unchanged and 50
            ' halves it.
            Dim Apercentage As Double = getValue(inpHorizontalCrop)
            Dim Bpercentage As Double = getValue(inpVerticalCrop)

            Dim distanceUnit = New Unit(inpDistance.Text, lblLinkDistance.Text)
            Dim baseDistance = distanceUnit.baseValue

            If (optHorizontal.Checked) Then
                Dim APos = myLines.getPercentage(2)
                Dim BPos = myLines.getPercentage(3)
                ' Max minus Min gives the unsigned gap, so dragging marker B past marker A still
                ' yields a positive distance.
                Dim markersPercentageDifference = Math.Max(APos, BPos) - Math.Min(APos, BPos)
                Dim fov = getFovX()


                ' Positions are multiplied straight by the field of view, a linear approximation
                ' of the angle, so the delta is the gap times the FOV in degrees.
                Dim a = APos * fov
                Dim b = BPos * fov
                lblHorizonInfo.Text = String.Format("Angle: Δ {0:0.0}°", Math.Abs(a - b))
                'Calculated distance
                Dim cDistance = (Apercentage / 100 * markersPercentageDifference) * (Math.Tan(DegreesToRadians(((getFovX() / 2)))) * baseDistance * 2)

                Dim shownDistance = New Unit(cDistance)

                Dim selectedDistance As Double
                ' A unit text that matches none of these cases leaves selectedDistance at 0.
                Select Case lblMeasuringUnit.Text
                    Case "cm"
                        selectedDistance = shownDistance.toCentimeters(1)
                    Case "m"
                        selectedDistance = shownDistance.toMeters(1)
                    Case "km"
                        selectedDistance = shownDistance.toKilometers(1)
                    Case "ft"
                        selectedDistance = shownDistance.toFeet(1)
                    Case "yd"
                        selectedDistance = shownDistance.toYards(1)
                    Case "mi"
                        selectedDistance = shownDistance.toMiles(1)
                End Select

                ' Only arguments 0, 1 and 4 appear in the format; APos and BPos are passed but not
                ' printed.
                lblMarkerDistance.Text = String.Format("Marker A-B: {0:0.00} {1} (@ {4:0.0} m)", selectedDistance, lblMeasuringUnit.Text, APos, BPos, baseDistance)

                If chkEnableSpeed.Checked Then
                    ' Dividing the speed by 3.6 is the km/h-to-m/s factor, giving seconds for the
                    ' marker span and for the whole camera distance.
                    Dim timeCalculated As Double = cDistance / (activeCalculationSpeed / 3.6)
                    Dim timeLineDistance As Double = baseDistance / (activeCalculationSpeed / 3.6)
                    lblSpeedCalculations.Text = String.Format("Speed calculations:  From marker A to B: {0:0.0} seconds     From camera to distance ({2} {3}): {1:0.0} s", timeCalculated, timeLineDistance, inpDistance.Text, lblLinkDistance.Text)
                End If

            Else
                Dim APos = myLines.getPercentage(0)
                Dim BPos = myLines.getPercentage(1)
                Dim CPos = myLines.getPercentage(4)
                Dim markersPercentageDifference = Math.Max(APos, BPos) - Math.Min(APos, BPos)


                Dim fov = getFovY()
                'vertical, difference between BOTH markers, usually y < 0

                'Angle between the camera and the first marker:
                Dim angleToAPos = -(APos - CPos) * fov
                Dim angleToBPos = -(BPos - CPos) * fov

                lblHorizonInfo.Text = String.Format("To Horizon: {0:0.0}° : {1:0.0}°   (Δ {2:0.0}°)", angleToAPos, angleToBPos, Math.Abs(angleToAPos - angleToBPos))

                ' Same formula as the horizontal case, but using the vertical crop and the
                ' vertical field of view.
                Dim cDistance = (Bpercentage / 100 * markersPercentageDifference) * (Math.Tan(DegreesToRadians(getFovY() / 2)) * baseDistance * 2)

                Dim shownDistance = New Unit(cDistance)
                Dim selectedDistance As Double

                Select Case lblMeasuringUnit.Text
                    Case "cm"
                        selectedDistance = shownDistance.toCentimeters(1)
                    Case "m"
                        selectedDistance = shownDistance.toMeters(1)
                    Case "km"
                        selectedDistance = shownDistance.toKilometers(1)
                    Case "ft"
                        selectedDistance = shownDistance.toFeet(1)
                    Case "yd"
                        selectedDistance = shownDistance.toYards(1)
                    Case "mi"
                        selectedDistance = shownDistance.toMiles(1)
                End Select

                lblMarkerDistance.Text = String.Format("Marker A-B: {0:0.00} {1} (@ {4:0.0} m)", selectedDistance, lblMeasuringUnit.Text, APos, BPos, baseDistance)

                If chkEnableSpeed.Checked Then
                    Dim timeCalculated As Double = cDistance / (activeCalculationSpeed / 3.6)
                    Dim timeLineDistance As Double = baseDistance / (activeCalculationSpeed / 3.6)
                    lblSpeedCalculations.Text = String.Format("Speed calculations:  From marker A to B: {0:0.0} seconds     From camera to distance ({2} {3}): {1:0.0} s", timeCalculated, timeLineDistance, inpDistance.Text, lblLinkDistance.Text)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Width / 2 is floating division and is converted back to Integer when the Point is built, so
    ''' odd sizes round to even; Left 10 and Width 5 give 12.5, which becomes 12.
    ''' </summary>
    Private Function getCenter(box As PictureBox) As Point
        Return New Point(box.Left + box.Width / 2, box.Top + box.Height / 2)
    End Function

    ''' <summary>
    ''' Inverse of getCenter, so repeated get/set pairs can drift by a pixel on odd sizes due to the
    ''' same rounding.
    ''' </summary>
    Private Sub setToCenterPoint(box As PictureBox, center As Point)
        box.Top = center.Y - box.Height / 2
        box.Left = center.X - box.Width / 2
    End Sub

    ''' <summary>
    ''' Writes the reference image's position and size to the debug output, called on entry and exit
    ''' of refreshReferenceObject.
    ''' </summary>
    Private Sub debugReference(message As String)
        Dim texts As New StringBuilder
        texts.AppendLine("debugging refreshReferenceObject :")
        texts.AppendLine(message)
        texts.AppendLine(String.Format("currentLocation: ({0},{1})", imgReference.Left, imgReference.Top))
        texts.AppendLine(String.Format("currentDimensions: ({0},{1})", imgReference.Width, imgReference.Height))

        Debug.print(texts.ToString())
    End Sub

    ''' <summary>
    ''' Resizes the reference image to the pixel size an object of the entered width and height
    ''' would have at the entered distance, keeping it centred on oldCenterPoint.
    ''' </summary>
    Private Sub refreshReferenceObject()
        debugReference("entering procedure")
        If chkDrawReferenceObject.Checked Then
            ' Distance text and unit are joined into one string here, while the size values below
            ' use the two-argument Unit constructor.
            Dim referenceDistanceObject = New Unit(inpReferenceDistance.Text & " " & lblLinkDistanceReference.Text)
            Dim referenceDistance = referenceDistanceObject.baseValue


            Dim referenceWidthObject = New Unit(inpReferenceWidth.Text, lblLinkObjectSize.Text)
            Dim referenceWidth = referenceWidthObject.baseValue
            Dim referenceHeightObject = New Unit(inpReferenceHeight.Text, lblLinkObjectSize.Text)
            Dim referenceHeight = referenceHeightObject.baseValue

            imgReference.Refresh()
            imgReference.Invalidate()
            Dim dimensions = getReferenceDimensions(referenceDistance, referenceWidth, referenceHeight)
            Dim imageDimensions = getImageDimensions()
            'check if the reference objects aren't way too large
            If dimensions.Width < 5 * imageDimensions.Width AndAlso dimensions.Height < 5 * imageDimensions.Height Then
                imgReference.Visible = True
                imgReference.Width = dimensions.Width
                imgReference.Height = dimensions.Height
                ' Resizing around the stored centre keeps the object in place instead of growing
                ' from its top-left corner.
                setToCenterPoint(imgReference, oldCenterPoint)

                '4a. Check new x and y positions, make sure the photo doesn't go off the screen (right, bottom...)
                checkPicReferenceBoundaries(imgReference.Left, imgReference.Top, False)

                ' The centre is stored after the boundary check, so the next resize anchors on the
                ' clamped position.
                oldCenterPoint = getCenter(imgReference)

                If dimensions.Width < 5 OrElse dimensions.Height < 5 Then
                    setInfo(String.Format("The reference object is very small to see ({0}x{1} px)", dimensions.Width, dimensions.Height))
                Else
                    setInfo(String.Empty)
                End If
            Else
                imgReference.Visible = False
                setInfo(String.Format("The reference object is too large to visualize ({0}x{1} px)", dimensions.Width, dimensions.Height))
            End If
        Else
            imgReference.Visible = False
        End If
        debugReference("exiting procedure")
    End Sub

#End Region

    Private Sub chkLink_CheckedChanged(sender As Object, e As EventArgs) Handles chkLink.CheckedChanged
        doBackground()
    End Sub

    ''' <summary>
    ''' When distances are linked, both distance boxes are highlighted and the reference unit copies
    ''' the main distance unit; unlinking only restores the normal background taken from the FOV
    ''' box.
    ''' </summary>
    Private Sub doBackground()
        If chkLink.Checked Then
            inpDistance.BackColor = Color.Khaki
            inpReferenceDistance.BackColor = Color.Khaki
            Me.lblLinkDistanceReference.Text = Me.lblLinkDistance.Text
        Else
            inpDistance.BackColor = inpHorizontalFOV.BackColor
            inpReferenceDistance.BackColor = inpHorizontalFOV.BackColor
        End If
    End Sub

    Private Function sensorDimensionsAreEntered() As Boolean
        ' Empty or unparsable sensor sizes read as 0 through getValue, so both must be positive.
        Return getValue(inpSensorX) > 0 And getValue(inpSensorY) > 0
    End Function


    ''' <summary>
    ''' Fills the FOV boxes from sensor size and focal length, or from the 35-mm equivalent, and
    ''' clears them when neither path succeeds.
    ''' </summary>
    Private Sub cmdCalculateFOV_Click(sender As Object, e As EventArgs) Handles cmdCalculateFOV.Click
        ' Reset first so the crop ratios below are 1 (100 %) unless checkPixelSize replaces the
        ' size.
        heightMeasurementPixelSize = originalImage.Size
        Dim updateFov As Boolean = False
        If validCameraSettings() Then
            Dim focalLength = getValue(inpFocalLength)

            Dim hFOV As Double
            Dim vFOV As Double
            If sensorDimensionsAreEntered() Then
                ' 2·atan(sensor/(2·focal)) in degrees, already rounded to whole degrees; a 36 mm
                ' sensor at 50 mm gives 2·atan(0.36) ≈ 39.6°, shown as 40.
                hFOV = Math.Round(2 * Math.Atan(getValue(inpSensorX) / (2 * focalLength)) * 180 / Math.PI)
                vFOV = Math.Round(2 * Math.Atan(getValue(inpSensorY) / (2 * focalLength)) * 180 / Math.PI)
                Dim ratioX As Double
                Dim ratioY As Double

                ' If the user cancels the pixel-size dialog or reports a cropped and resized
                ' photo, updateFov stays False and the FOV boxes are cleared below.
                If checkPixelSize() Then
                    ' After a cropped answer heightMeasurementPixelSize holds the sensor pixels,
                    ' so a 6000-pixel sensor with a 4000-pixel image gives 1.5 and a crop text of
                    ' 150.
                    ratioX = heightMeasurementPixelSize.Width / originalImage.Width
                    ratioY = heightMeasurementPixelSize.Height / originalImage.Height
                    Me.inpHorizontalFOV.Text = Math.Round(hFOV, 0).ToString()
                    Me.inpVerticalFOV.Text = Math.Round(vFOV, 0).ToString()

                    inpHorizontalCrop.Text = (100 * ratioX).ToString
                    inpVerticalCrop.Text = (100 * ratioY).ToString
                    updateFov = True
                End If

            ElseIf getValue(inp35mmEquivalent) > 0 Then
                ' The crop factor is the 35-mm equivalent over the real focal length; 75 mm
                ' equivalent on 50 mm gives 1.5, so the 36×24 frame shrinks to 24×16 and hFOV is
                ' 2·atan(24/100) ≈ 27°.
                Dim ratio = getValue(inp35mmEquivalent) / getValue(inpFocalLength)
                hFOV = Math.Round(2 * Math.Atan(36 / ratio / (2 * focalLength)) * 180 / Math.PI)
                vFOV = Math.Round(2 * Math.Atan(24 / ratio / (2 * focalLength)) * 180 / Math.PI)
                Me.inpHorizontalFOV.Text = hFOV.ToString()
                Me.inpVerticalFOV.Text = vFOV.ToString()
                updateFov = True
            End If

        End If

        If Not updateFov Then
            inpHorizontalFOV.Text = String.Empty
            inpVerticalFOV.Text = String.Empty
        End If

    End Sub

    ''' <summary>
    ''' Toggles the virtual horizon and its label together and tells an open sun form about the new
    ''' preference before redrawing the preview.
    ''' </summary>
    Private Sub mnuShowHorizon_Click(sender As Object, e As EventArgs) Handles mnuShowHorizon.Click
        Me.mnuShowHorizon.Checked = Not Me.mnuShowHorizon.Checked
        Me.virtualHorizon.visible = Me.mnuShowHorizon.Checked

        lblHorizonInfo.Visible = Me.virtualHorizon.visible

        If frmSun IsNot Nothing AndAlso Not frmSun.IsDisposed Then
            frmSun.changedHorizonPreference(Me.mnuShowHorizon.Checked)
        End If


        imgPreview.Invalidate()
    End Sub

#Region "Simulate moving object"
    Private Sub mnurunanimation_Click(sender As Object, e As EventArgs) Handles mnurunanimation.Click
        launchSimulator()
    End Sub

    ''' <summary>
    ''' Reuses the simulation form while it exists and is not disposed, and only shows it if hidden;
    ''' a new one is created otherwise; the reference object must be enabled first.
    ''' </summary>
    Private Sub launchSimulator()
        If chkDrawReferenceObject.Checked Then
            If frmSimulation IsNot Nothing AndAlso Not frmSimulation.IsDisposed Then

                If Not frmSimulation.Visible Then
                    frmSimulation.Show(Me)
                End If
            Else
                frmSimulation = New frmSimulateMovingObject
                frmSimulation.Show(Me)
            End If
        Else
            MsgBox("Unable to run the simulator because you didn't check activate the Reference Object yet", MsgBoxStyle.Information, "Unable to start simulator")
        End If
    End Sub

    ''' <summary>
    ''' Returns 0×0 when no image is loaded, which callers use as the image bounds.
    ''' </summary>
    Private Function getImageDimensions() As Size
        If imgPreview.Image IsNot Nothing Then
            Return imgPreview.Image.Size
        Else
            Return New Size(0, 0)
        End If
    End Function

    ''' <summary>
    ''' Moves the reference image one step along the chosen direction each tick; once it is fully
    ''' outside the image it either wraps to the opposite edge or asks the simulation form to stop.
    ''' </summary>
    Private Sub tmrRunAnimation_Tick(sender As Object, e As EventArgs) Handles tmrRunAnimation.Tick
        Dim imageSize = getImageDimensions()
        Select Case simulationDirections
            Case frmSimulateMovingObject.DIRECTIONS.UP
                imgReference.Top -= calculatePixelsMovement()
                ' The test is against minus the height, so the object must be entirely above the
                ' top edge before wrapping.
                If imgReference.Top < -imgReference.Height Then
                    If simulationRepeat Then
                        imgReference.Top = imageSize.Height
                    Else
                        frmSimulation.stopSimulation()
                    End If
                End If
            Case frmSimulateMovingObject.DIRECTIONS.DOWN
                imgReference.Top += calculatePixelsMovement()
                If imgReference.Top > imageSize.Height Then
                    If simulationRepeat Then
                        imgReference.Top = -imgReference.Height
                    Else
                        frmSimulation.stopSimulation()
                    End If
                End If
            Case frmSimulateMovingObject.DIRECTIONS.LEFT
                imgReference.Left -= calculatePixelsMovement()
                If imgReference.Left < -imgReference.Width Then
                    If simulationRepeat Then
                        imgReference.Left = imageSize.Width
                    Else
                        frmSimulation.stopSimulation()
                    End If
                End If
            Case frmSimulateMovingObject.DIRECTIONS.RIGHT
                imgReference.Left += calculatePixelsMovement()
                If imgReference.Left > imageSize.Width Then
                    If simulationRepeat Then
                        imgReference.Left = -imgReference.Width
                    Else
                        frmSimulation.stopSimulation()
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Converts the simulation speed into whole pixels for one tick, carrying the remainder in
    ''' pixelsAwaiting between ticks.
    ''' </summary>
    Private Function calculatePixelsMovement() As Integer
        Dim imageSize = getImageDimensions()
        ' One tenth of the per-second movement matches the 100 ms timer interval set when the
        ' simulation starts; 36 gives 36/3.6/10 = 1 meter per tick.
        Dim meterPerSec = simulationSpeed / 3.6 / 10 'converted to meter/second * 1/10th speed
        Dim targetSpeed As Integer = 0

        Dim calculatedSpeed As Integer

        Select Case simulationDirections
            Case frmSimulateMovingObject.DIRECTIONS.UP, frmSimulateMovingObject.DIRECTIONS.DOWN
                'maxMeasurement = 2* Math.Tan(fovY/2 * pi/180) * refDistance
                Dim maxMeasurement = Math.Tan(getFovY() / 2 * Math.PI / 180) * getValue(inpReferenceDistance) * 2
                'targetSpeed = imageheight / maxMeasurement * meterMovement
                targetSpeed = meterPerSec * (imageSize.Height / maxMeasurement)
            Case frmSimulateMovingObject.DIRECTIONS.LEFT, frmSimulateMovingObject.DIRECTIONS.RIGHT
                Dim maxMeasurement = Math.Tan(getFovX() / 2 * Math.PI / 180) * getValue(inpReferenceDistance) * 2
                targetSpeed = meterPerSec * (imageSize.Width / maxMeasurement)
        End Select

        pixelsAwaiting += targetSpeed

        'do not move
        frmSimulation.showTooSlow(targetSpeed = 0)

        ' Strictly greater than 1, so a backlog of exactly 1 waits; at 1 pixel per tick the object
        ' stays on the first tick and moves 2 on the second.
        If pixelsAwaiting > 1 Then
            Dim integerValue As Double
            Dim fractionValue As Double

            splitDouble(pixelsAwaiting, integerValue, fractionValue)

            pixelsAwaiting -= integerValue
            calculatedSpeed = integerValue
        Else
            calculatedSpeed = 0
        End If



        Return calculatedSpeed
    End Function

    ''' <summary>
    ''' Math.Truncate rounds toward zero, so for negative input both parts are negative: -2.7 gives
    ''' -2 and -0.7.
    ''' </summary>
    Public Sub splitDouble(dValue As Double, ByRef integerPart As Double, ByRef fractionalPart As Double)

        integerPart = Math.Truncate(dValue)
        fractionalPart = dValue - integerPart

    End Sub


    ''' <summary>
    ''' Centres only along the axis of motion, leaving the other coordinate alone and not updating
    ''' oldCenterPoint.
    ''' </summary>
    Private Sub frmSimulation_simulationDemandsCenter() Handles frmSimulation.simulationDemandsCenter
        Dim imageSize = getImageDimensions()
        Select Case simulationDirections
            Case frmSimulateMovingObject.DIRECTIONS.UP, frmSimulateMovingObject.DIRECTIONS.DOWN
                imgReference.Top = (imageSize.Height - imgReference.Height) / 2
            Case frmSimulateMovingObject.DIRECTIONS.LEFT, frmSimulateMovingObject.DIRECTIONS.RIGHT
                imgReference.Left = (imageSize.Width - imgReference.Width) / 2
        End Select
    End Sub

    Private Sub frmSimulation_simulationParametersChanged(speed As Double, direction As frmSimulateMovingObject.DIRECTIONS, doRepeat As Boolean) Handles frmSimulation.simulationParametersChanged
        simulationSpeed = speed
        simulationDirections = direction
        simulationRepeat = doRepeat
    End Sub

    ''' <summary>
    ''' The camera group's previous state is saved on lock and restored on unlock, so calls must
    ''' alternate; locking twice would save False and keep it disabled after unlocking.
    ''' </summary>
    Private Sub lockControlsForSimulation(locked As Boolean)
        If locked Then
            prevCameraPanelState = grpCameraData.Enabled
            grpCameraData.Enabled = False
        Else
            grpCameraData.Enabled = prevCameraPanelState
        End If

        Me.grpFOV.Enabled = Not locked
        Me.grpMeasurements.Enabled = Not locked
        Me.chkDrawReferenceObject.Enabled = Not locked
        Me.cbReferences.Enabled = Not locked
        Me.inpReferenceWidth.Enabled = Not locked
        Me.inpReferenceHeight.Enabled = Not locked
        Me.lblLinkObjectSize.Enabled = Not locked
        Me.lblLinkDistanceReference.Enabled = Not locked
        Me.mnuLoadPhoto.Enabled = Not locked
        Me.mnuLoadPhotoFromClipboard.Enabled = Not locked

    End Sub

    ''' <summary>
    ''' Stores the parameters before locking the controls and starting the timer, so the first tick
    ''' already uses them.
    ''' </summary>
    Private Sub frmSimulation_simulationStarted(speed As Double, direction As frmSimulateMovingObject.DIRECTIONS, dorepeat As Boolean) Handles frmSimulation.simulationStarted
        simulationSpeed = speed
        simulationDirections = direction
        simulationRepeat = dorepeat
        lockControlsForSimulation(True)

        tmrRunAnimation.Interval = 100
        tmrRunAnimation.Start()
    End Sub

    ''' <summary>
    ''' The timer is stopped before re-centring so no further tick moves the object after it is
    ''' placed back.
    ''' </summary>
    Private Sub frmSimulation_simulationStopped() Handles frmSimulation.simulationStopped
        lockControlsForSimulation(False)
        tmrRunAnimation.Stop()

        'first center:
        frmSimulation_simulationDemandsCenter()
    End Sub

    Private Sub mnuSimulation_Click(sender As Object, e As EventArgs) Handles mnuSimulation.Click
        launchSimulator()
    End Sub

    ''' <summary>
    ''' Centres on both axes and records the new centre, so a later refreshReferenceObject resizes
    ''' around this point.
    ''' </summary>
    Private Sub centerImage()

        Dim imageSize = getImageDimensions()

        imgReference.Top = (imageSize.Height - imgReference.Height) / 2
        imgReference.Left = (imageSize.Width - imgReference.Width) / 2

        oldCenterPoint = getCenter(imgReference)

    End Sub


#End Region

    Private Sub cmdCenter_Click(sender As Object, e As EventArgs) Handles cmdCenter.Click
        centerImage()
    End Sub


    ''' <summary>
    ''' Right-clicking a FOV or crop box opens the default-value menu with that box stored in its
    ''' Tag for the menu handler.
    ''' </summary>
    Private Sub in_MouseDown(sender As Object, e As MouseEventArgs) Handles inpVerticalFOV.MouseDown, inpHorizontalFOV.MouseDown, inpVerticalCrop.MouseDown, inpHorizontalCrop.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            conSetDefault.Tag = sender
            conSetDefault.Show(sender, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Any FOV, crop or direction edit recalculates and also pushes the horizontal FOV and
    ''' direction to an open sun form.
    ''' </summary>
    Private Sub inputFOV_TextChanged(sender As Object, e As EventArgs) Handles inpHorizontalFOV.TextChanged, inpVerticalCrop.TextChanged, inpHorizontalCrop.TextChanged, inpVerticalFOV.TextChanged, inpDirection.TextChanged
        recalculateInputsIfAllowed()
        If frmSun IsNot Nothing Then
            If Not frmSun.IsDisposed Then
                frmSun.updateParameters(getValue(inpHorizontalFOV), getValue(inpDirection))
            End If
        End If
    End Sub

    Private Sub inpSensorX_TextChanged(sender As Object, e As EventArgs) Handles inpSensorY.TextChanged, inpSensorPixelsY.TextChanged, inpSensorPixelsX.TextChanged, inpFocalLength.TextChanged, inpSensorX.TextChanged
        check35mmEquivalent()
    End Sub

    ''' <summary>
    ''' A failed parse leaves result at 0, so empty or non-numeric text reads as 0; parsing follows
    ''' the current culture.
    ''' </summary>
    Private Function getValue(control As TextBox) As Double
        Dim result As Double
        Double.TryParse(control.Text, result)
        Return result
    End Function

    ''' <summary>
    ''' Compares the entered 35-mm equivalent with focal × 35 / sensor width and marks the box when
    ''' they differ by more than 1 mm; a zero or blank sensor width leaves the marks unchanged.
    ''' </summary>
    Private Sub check35mmEquivalent()
        If inpSensorX.Text <> String.Empty OrElse inpSensorY.Text <> String.Empty Then
            Dim sX = getValue(inpSensorX)
            Dim fL = getValue(inpFocalLength)

            If sX > 0 Then
                'calculate 35mm equivalent

                Dim equivalent = Math.Round(fL * 35 / sX)
                Dim input35mm As Double
                Double.TryParse(Me.inp35mmEquivalent.Text, input35mm)
                If Math.Abs(input35mm - equivalent) > 1 Then
                    inp35mmEquivalent.BackColor = Color.Orange
                    EP.SetError(inp35mmEquivalent, String.Format("The inputed 35-mm equivalent does not correspond with the value ({0} mm) that was calculated from the sensor dimensions. Either the 35-mm equivalent or the sensor dimensions are incorrect.", equivalent))
                Else
                    inp35mmEquivalent.BackColor = SystemColors.Window
                    EP.SetError(inp35mmEquivalent, Nothing)
                End If
            End If
        Else
            EP.SetError(inp35mmEquivalent, Nothing)
        End If
    End Sub



    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        MessageBox.Show("In order to do the calculations, this tool needs to known the horizontal and vertical field of view (FOV) of your photo. Unfortunately this information is not present in the EXIF. " & _
                        "If you already know the exact FOV-parameters you can enter them immediately under the FOV settings. " & vbNewLine & vbNewLine & _
                        "Otherwise it is adviced to enter your camera sensor specifications (pixels dimensions). The program will then use this information to calculate the focal length and the FOV." & vbNewLine & vbNewLine & _
                        "The tool does not work on cropped photos because cropping a photo changes the FOV (it becomes smaller)." & _
                        "If you know for sure how much the photo was cropped, you can fill in the percentage under the horizontal/vertical crop %", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#Region "Check measurement limits/original image relation"

#End Region

#Region "Camera database"
    Private Sub cmdOpenCameraDatabase_Click(sender As Object, e As EventArgs) Handles cmdOpenCameraDatabase.Click
        conDbOptions.Show(sender, cmdOpenCameraDatabase.Width / 2, cmdOpenCameraDatabase.Height / 2)
    End Sub

    Private Sub inp35mmEquivalent_TextChanged(sender As Object, e As EventArgs) Handles inp35mmEquivalent.TextChanged
        check35mmEquivalent()
    End Sub



    ''' <summary>
    ''' Loads focal length, FOV, 35-mm equivalent and sensor data from the current photo; each text
    ''' assignment fires the TextChanged handlers, which recalculate and re-check the equivalent.
    ''' </summary>
    Private Sub calculateInitialFovFromPhoto(Optional dbOverride As Boolean = False)
        If currentPhoto IsNot Nothing Then
            inpFocalLength.Text = currentPhoto.focalLength.ToString()

            Dim calculationMethod As FOV_CALCULATION = CType(My.Settings.FOV_calculation_method, FOV_CALCULATION)
            ' The sensor-database menu forces the database method regardless of the saved setting.
            If dbOverride Then calculationMethod = FOV_CALCULATION.FROM_DATABASE
            currentPhoto.calculate_FieldOfView(calculationMethod)

            inpHorizontalFOV.Text = Math.Round(currentPhoto.horizontal_FOV, 1).ToString()
            inpVerticalFOV.Text = Math.Round(currentPhoto.vertical_FOV, 1).ToString()
            inp35mmEquivalent.Text = currentPhoto.focalLength35.ToString()

            ' Crop is reset to 100 because values read from the photo describe the full frame.
            inpHorizontalCrop.Text = "100"
            inpVerticalCrop.Text = "100"

            Dim mCamSensorInfo = currentPhoto.getCameraSensorInfo()
            ' Sensor boxes keep their previous contents when no sensor information is found.
            If mCamSensorInfo IsNot Nothing Then
                inpSensorX.Text = mCamSensorInfo.sensorWidth.ToString()
                inpSensorY.Text = mCamSensorInfo.sensorHeight.ToString()

                inpSensorPixelsY.Text = mCamSensorInfo.getPixelHeight()
                inpSensorPixelsX.Text = mCamSensorInfo.getPixelWidth()
            End If
        End If

    End Sub


    Private Sub mnuSensorDatabase_Click(sender As Object, e As EventArgs) Handles mnuSensorDatabase.Click
        Using dbViewer As New frmCameraDatabase
            If currentPhoto IsNot Nothing Then dbViewer.samplePhoto = currentPhoto.FileName
            dbViewer.ShowDialog()
        End Using
    End Sub

    Private Sub mnuReadSensorDatabase_Click(sender As Object, e As EventArgs) Handles mnuReadSensorDatabase.Click
        calculateInitialFovFromPhoto(True)
    End Sub

    Private Sub mnuSettings_Click(sender As Object, e As EventArgs) Handles mnuSettings.Click
        Using optionsForm As New frmSettings
            optionsForm.initialTab = "Field-Of-View"
            optionsForm.mPhotoDatabase = mPhotoDatabase
            If optionsForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Only ever sets the flag to True here; an unchanged settings dialog leaves any
                ' earlier True in place.
                If optionsForm.fovSettingsWereChanged Then fovSettingsWereChanged = True
            End If
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Returns True without asking when either pixel box is empty or the sensor pixels equal the
    ''' image size; otherwise the dialog decides, and cancel or a cropped-and-resized answer returns
    ''' False.
    ''' </summary>
    Private Function checkPixelSize() As Boolean

        If inpSensorPixelsX.Text <> String.Empty AndAlso inpSensorPixelsY.Text <> String.Empty AndAlso Not (getValue(inpSensorPixelsX) = originalImageSize.Width And getValue(inpSensorPixelsY) = originalImageSize.Height) Then
            'original image has different size that real sensor pixels.
            '3 options: the image was resized without cropping = wrong FOV, image was resized and cropped, image was cropped (not supported)

            Using photoCorrectionsForm As New frmAskPhotoCorrections
                photoCorrectionsForm.imageHeight = originalImageSize.Height
                photoCorrectionsForm.imageWidth = originalImageSize.Width
                photoCorrectionsForm.sensorPixelWidth = getValue(inpSensorPixelsX)
                photoCorrectionsForm.sensorPixelHeight = getValue(inpSensorPixelsY)

                If photoCorrectionsForm.ShowDialog() = DialogResult.OK Then
                    If photoCorrectionsForm.photoWasCropped Then
                        'adjust to the new image
                        heightMeasurementPixelSize.Width = getValue(inpSensorPixelsX)
                        heightMeasurementPixelSize.Height = getValue(inpSensorPixelsY)
                    End If
                    ' Checked after the cropped case, so if both flags are set the image size
                    ' overrides the sensor size.
                    If photoCorrectionsForm.photoWasResized Then
                        Me.heightMeasurementPixelSize = originalImage.Size
                    End If


                    If photoCorrectionsForm.photoWasCroppedAndResized Then
                        MsgBox("Photo GPS Extract can't possibly perform a measurement on a photo that was cropped and resized afterwards. Try using the original version of the photo", MsgBoxStyle.Exclamation, "Unable to start measurements")
                        Return False
                    End If

                Else
                    Return False
                End If
            End Using


        End If

        Return True

    End Function

    ''' <summary>
    ''' Edits made by the program itself are ignored, so only user edits start the deferred refresh.
    ''' </summary>
    Private Sub inpReferencSize_TextChanged(sender As Object, e As EventArgs) Handles inpReferenceWidth.TextChanged, inpReferenceHeight.TextChanged
        If Not changedReferenceParametersFromSoftware Then
            startRefreshTimer()
        End If
    End Sub

    Private Sub cmdSimulation_Click(sender As Object, e As EventArgs) Handles cmdSimulation.Click
        launchSimulator()
    End Sub


    ''' <summary>
    ''' Distance slider range per reference unit; any other unit, such as km or cm, returns 0, which
    ''' disables syncing the slider to the text.
    ''' </summary>
    Private Function getMaxVscrollRange() As Double
        Dim limit As Double
        'based upon selected measuring unit
        Select Case lblLinkDistanceReference.Text
            Case "m"
                limit = 5000
            Case "yd"
                limit = 5500
            Case "mi"
                limit = 3
            Case "ft"
                limit = 16500
            Case Else
                limit = 0
        End Select

        Return limit
    End Function

    Private Sub updateVscrollValue()


        Dim limit = getMaxVscrollRange()

        Dim value As Double

        ' Slider is inverted: distance 0 puts it at Maximum and the limit puts it at 0; with limit
        ' 5000 and Maximum 1000, 1250 gives 1000 − 250 = 750.
        If Double.TryParse(inpReferenceDistance.Text, value) Then
            If value <= limit Then
                If limit <> 0 Then
                    ' Distances above the limit or unparsable text leave the slider where it is.
                    vZoom.Value = vZoom.Maximum - (value / limit) * vZoom.Maximum
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Inverse of updateVscrollValue: value 750 of 1000 gives (1 − 0.75) × 5000 = 1250, and
    ''' non-integral results are rounded to 2 decimals.
    ''' </summary>
    Private Function getVscrollValue() As Double
        Dim perc As Double = vZoom.Value / vZoom.Maximum
        Dim limit As Double = getMaxVscrollRange()
        Dim result = (1 - perc) * limit
        If result - Math.Truncate(result) = 0 Then
            Return result
        Else
            Return Math.Round(result, 2)
        End If

    End Function

    ''' <summary>
    ''' Writes the slider distance into the text box, recalculates immediately and stops the refresh
    ''' timer.
    ''' </summary>
    Private Sub vscroll_Scroll(sender As Object, e As ScrollEventArgs) Handles vZoom.Scroll
        setTextBoxvalue(inpReferenceDistance, getVscrollValue.ToString)
        recalculateInputsIfAllowed()
        stopRefreshTimer()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        MsgBox(600 * Math.Tan(DegreesToRadians(34.5)))
    End Sub

    ''' <summary>
    ''' Accepts a bare number (unit left empty) or a number followed by a unit; "12.5 km" splits
    ''' into 12.5 and "KM", and the uppercased unit must be in Unit.allowedUnits.
    ''' </summary>
    Private Function trySplitDistance(input As String, ByRef distance As Double, ByRef measuringUnit As String) As Boolean
        'use regular expression to extract distance and unit
        Dim value As Double

        If Double.TryParse(input, value) Then
            distance = value
            measuringUnit = ""
            Return True
        Else
            'regex: number followed by text.
            Dim regex As New Regex("(?<value>[0-9\+\-\.]+)(?<unit>.+)")
            Dim m = regex.Match(input)
            If m.Success Then
                Dim valueStrings = m.Groups("value").ToString()
                Dim unitString = m.Groups("unit").ToString().Trim.ToUpper()

                If Double.TryParse(valueStrings, value) Then
                    If Unit.allowedUnits.Contains(unitString) Then
                        distance = value
                        measuringUnit = unitString
                        Return True
                    End If
                End If
            End If
            ' On failure the ByRef outputs are left untouched.
            Return False
        End If
    End Function

    ''' <summary>
    ''' Solves the marker formula backwards: the user gives an object's real size and the distance
    ''' is size / (gap × 2·tan(FOV/2)).
    ''' </summary>
    Private Sub cmdCalculateDistance_Click(sender As Object, e As EventArgs) Handles cmdCalculateDistance.Click
        ' The last answer is remembered in previousAnswer and offered as the next default,
        ' starting at 50.
        Dim standarInputValue As String = If(previousAnswer <> String.Empty, previousAnswer, "50")

        Dim distanceObjectType As String
        If optHorizontal.Checked Then distanceObjectType = "width" Else distanceObjectType = "height"


        Dim enteredDistance = InputBox(String.Format("Set the two markers to an object of a known {1} and enter this {1} ({0}). The program will then calculate the distance between you and this object.", lblMeasuringUnit.Text, distanceObjectType), "Calculate distance", standarInputValue)

        Dim calculatedDistance As Double
        Dim calculatedUnit As String = String.Empty
        If enteredDistance IsNot Nothing AndAlso enteredDistance <> String.Empty Then
            previousAnswer = enteredDistance
            If trySplitDistance(enteredDistance, calculatedDistance, calculatedUnit) Then

                ' A bare number is taken to be in the current measuring unit.
                If calculatedUnit = String.Empty Then calculatedUnit = lblMeasuringUnit.Text

                Dim distanceObject = New Unit(calculatedDistance.ToString(), calculatedUnit)

                'we need FOV
                Dim percDifference As Double
                If Me.optHorizontal.Checked Then

                    Dim Apercentage = myLines.getPercentage(2)
                    Dim Bpercentage = myLines.getPercentage(3)
                    percDifference = Math.Max(Apercentage, Bpercentage) - Math.Min(Apercentage, Bpercentage)
                    Dim fovX = getFovX()
                    ' With size 10, gap 0.25 and FOV 60°: 10 / 0.25 / 2 / 0.5774 ≈ 34.64;
                    ' coinciding markers give a zero gap and an infinite result. Crop percentages
                    ' are not applied here.
                    Dim F = 1 / percDifference * distanceObject.baseValue / 2 / Math.Tan(DegreesToRadians(fovX / 2))
                    distanceObject = New Unit(F)
                Else
                    'same but opposite
                    Dim Apercentage = myLines.getPercentage(0)
                    Dim Bpercentage = myLines.getPercentage(1)
                    percDifference = Math.Max(Apercentage, Bpercentage) - Math.Min(Apercentage, Bpercentage)
                    Dim fovY = getFovY()
                    Dim F = 1 / percDifference * distanceObject.baseValue / 2 / Math.Tan(DegreesToRadians(fovY / 2))
                    distanceObject = New Unit(F)
                End If
                If MsgBox(String.Format("The calculate distance to this object is {0:0.0} {1}.{2}Do you want to set this value to the input field?", distanceObject.toNamedUnit(lblMeasuringUnit.Text, 2), lblMeasuringUnit.Text, vbNewLine), MsgBoxStyle.Information + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, "Distance calculated") = MsgBoxResult.Yes Then
                    inpDistance.Text = distanceObject.toNamedUnit(lblLinkDistance.Text, 1).ToString
                End If

            Else
                Tools.showMessage("The entered value is not valid. Please specify a valid decimal number, optionally followed by the unit (m, km, ft, yd, mi)")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Stores the right-clicked line in the menu's Tag so the menu item handlers know which line to
    ''' act on.
    ''' </summary>
    Private Sub myLines_lineMouseDown(sender As MeasuringLine, index As Integer, percentage As Double) Handles myLines.lineMouseRightDown
        conLineOptions.Tag = sender
        conLineOptions.Show(Cursor.Position.X, Cursor.Position.Y)

    End Sub

    Private Sub mnuSetAbsolutePercentage_Click(sender As Object, e As EventArgs) Handles mnuSetAbsolutePercentage.Click
        Dim senderLine As MeasuringLine = conLineOptions.Tag
        ' Line positions are kept as fractions and shown as percentages, so 0.253 appears as 25.3.
        Dim enteredValue = InputBox("Set the percentage of the photo you want to set this line to (0-100)", "Set Line Position", Math.Round(100 * senderLine.percentage, 1).ToString())

        ' Cancelling the box returns an empty string, which does nothing and shows no warning.
        If enteredValue <> String.Empty Then
            Dim perc As Double
            If Double.TryParse(enteredValue, perc) Then
                ' Both ends are inclusive; the value is stored divided by 100 before redrawing and
                ' recalculating.
                If perc >= 0 AndAlso perc <= 100 Then
                    'valid!
                    senderLine.percentage = perc / 100
                    imgPreview.Invalidate()
                    recalculateInputsIfAllowed()
                    Return
                End If
            End If

            MessageBox.Show("Specify a valid percentage between 0 and 100 %", "Invalid Percentage", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub mnuToggle_Click(sender As Object, e As EventArgs) Handles mnuToggle.Click
        If optHorizontal.Checked Then
            optVertical.Checked = True
        Else
            optHorizontal.Checked = True
        End If

    End Sub

    Private Function getTheOtherLine(currentLine As MeasuringLine) As MeasuringLine

        If Not optHorizontal.Checked Then

            If Object.ReferenceEquals(currentLine, myLines.lines(0)) Then
                Return myLines.lines(1)
            Else
                Return myLines.lines(0)
            End If
        Else
            If Object.ReferenceEquals(currentLine, myLines.lines(2)) Then
                Return myLines.lines(3)
            Else
                Return myLines.lines(2)
            End If
        End If


    End Function

End Class
