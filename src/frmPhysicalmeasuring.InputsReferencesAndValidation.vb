' This partial form class collects the measuring inputs for a photo (marker and reference
' distances, reference object size, field of view, crop, direction and camera data), validates
' them, and redraws markers and the reference object. Typed text starts a 3-second refresh timer.
' Enter, the timer tick, the +/- keys, the menus and line moves all end in
' recalculateInputsIfAllowed, which does nothing until loading has set formIsLoaded and the inputs
' pass validation. Loading runs on a BackgroundWorker, and re-rendering after resize runs on a
' separate thread. Both share originalImage and resizedImage under enlargerLock and hand results
' back to the UI thread.
Imports System.ComponentModel
Imports System.Threading

Partial Public Class frmPhysicalmeasuring
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Held by bgLoader_DoWork and by every enlarger thread, so only one of them at a time replaces
    ''' originalImage or resizedImage.
    ''' </summary>
    Private ReadOnly enlargerLock As New Object()

    ''' <summary>
    ''' Both submenus are cleared first, so calling this again does not duplicate entries. Every
    ''' item goes to the same handler, clicked, which tells increase from decrease by the collection
    ''' that holds the item.
    ''' </summary>
    Private Sub fillContextMenus()
        Dim list() As String = New String() {"50 m", "100 m", "250 m", "500 m", "1000 m"}
        Me.IncreaseDistanceToolStripMenuItem.DropDownItems.Clear()
        Me.DecreaseDistanceToolStripMenuItem.DropDownItems.Clear()
        For Each key As String In list
            AddHandler CType(Me.IncreaseDistanceToolStripMenuItem.DropDownItems.Add(key), ToolStripMenuItem).Click,
                New EventHandler(AddressOf clicked)
            AddHandler CType(Me.DecreaseDistanceToolStripMenuItem.DropDownItems.Add(key), ToolStripMenuItem).Click,
                New EventHandler(AddressOf clicked)
        Next
    End Sub

    ''' <summary>
    ''' The item text, such as "250 m", is parsed by Unit, and its baseValue is passed on as a
    ''' signed step. An item belongs to only one of the two collections, so exactly one branch
    ''' fires.
    ''' </summary>
    Private Sub clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim value As New Unit(item.Text)
        If Me.IncreaseDistanceToolStripMenuItem.DropDownItems.Contains(item) Then
            adjustReferenceDistance(value.baseValue)
        End If
        If Me.DecreaseDistanceToolStripMenuItem.DropDownItems.Contains(item) Then
            adjustReferenceDistance(-value.baseValue)
        End If
    End Sub

    ''' <summary>
    ''' Called with 1.01 for the + key and 0.99 for the - key. If the box does not hold a number,
    ''' nothing changes and nothing is recalculated.
    ''' </summary>
    Private Sub increaseReferenceDistance(percentage As Double)
        Dim value As Double
        If Double.TryParse(inpReferenceDistance.Text, value) Then
            ' Rounded to one decimal. With the + key, 4 × 1.01 = 4.04 rounds back to 4.0, so the
            ' value then moves by one 0.1 step instead.
            Dim rounded As Double = Math.Round(value * percentage, 1)
            ' The same fallback works downwards: 4 × 0.99 = 3.96 rounds to 4.0, so the value
            ' becomes 3.9. A percentage of exactly 1 is left alone, because its sign would give a
            ' zero step anyway.
            If rounded = value AndAlso percentage <> 1 Then
                rounded = Math.Round(value + Math.Sign(percentage - 1) * 0.1, 1)
            End If
            value = rounded
            ' Writing the text raises TextChanged, which starts the refresh timer.
            ' stopRefreshTimer must come after it to cancel that delay, so the recalculation
            ' happens at once.
            setTextBoxvalue(inpReferenceDistance, value.ToString)
            stopRefreshTimer()
            recalculateInputsIfAllowed()
        End If
    End Sub

    ''' <summary>
    ''' The step in meters is first converted into the unit named by lblLinkDistanceReference, so
    ''' the box keeps its current unit. The sum is rounded to two decimals.
    ''' </summary>
    Private Sub adjustReferenceDistance(meters As Double)
        Dim value As Double
        If Double.TryParse(inpReferenceDistance.Text, value) Then
            value = Math.Round(value + New Unit(meters).toNamedUnit(lblLinkDistanceReference.Text, 2), 2)
            setTextBoxvalue(inpReferenceDistance, value.ToString)
            stopRefreshTimer()
            recalculateInputsIfAllowed()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the FOV from the photo for the new size, then starts a background re-render of
    ''' the preview at the new dimensions.
    ''' </summary>
    Private Sub frmPhysicalmeasuring_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        calculateInitialFovFromPhoto(False)
        checkEnlarger()
    End Sub

    Private Sub calculateFovAngles()
    End Sub

    ''' <summary>
    ''' Any moved line triggers a recalculation, but the sun position is updated only when the moved
    ''' line is the virtual horizon.
    ''' </summary>
    Private Sub lines_lineMoved(sender As MeasuringLine, index As Integer, percentage As Double) Handles myLines.lineMoved
        recalculateInputsIfAllowed()
        If virtualHorizon Is sender Then
            updateSunPosition()
        End If
    End Sub

    ''' <summary>
    ''' Returns the pixel size of a width × height object at the given distance. The visible frame
    ''' width at that distance is 2·d·tan(FOV/2) scaled by the crop percentage. The object's share
    ''' of it is multiplied by the image's pixel width. Example: FOV 60°, crop 100, distance 100
    ''' gives tan 30° ≈ 0.577 and a frame of about 115.5 m. A 10 m object is then 0.0866 of the
    ''' frame, or about 87 px on a 1000 px image.
    ''' </summary>
    Private Function getReferenceDimensions(distance As Double, width As Double, height As Double) As Size
        Dim horAngle, XDistance, percentX, YDistance, percentY As Double
        Dim horFOV, verAngle, verFOV As Double
        Dim imgHeight, imgWidth As Integer
        percentX = getValue(inpHorizontalCrop)
        percentY = getValue(inpVerticalCrop)
        horFOV = getFovX()
        verFOV = getFovY()

        ' Half of the field of view, converted from degrees to radians.
        horAngle = horFOV / 2 * Math.PI / 180.0
        verAngle = verFOV / 2 * Math.PI / 180.0

        XDistance = percentX / 100 * Math.Tan(horAngle) * distance * 2 'Complete width, not half
        YDistance = percentY / 100 * Math.Tan(verAngle) * distance * 2

        'now we know the size of the width and height in meters of the whole 'photo'...
        Dim imgScalerX As Double
        Dim imgScalerY As Double

        ' A zero frame size, from a FOV or crop of 0 or a distance of 0, gives a zero scale
        ' instead of dividing by zero.
        If XDistance = 0.0 Then
            imgScalerX = 0.0
        Else
            imgScalerX = width / XDistance
        End If

        If YDistance = 0.0 Then
            imgScalerY = 0.0
        Else
            imgScalerY = height / YDistance
        End If

        If imgPreview.Image IsNot Nothing Then
            imgWidth = imgPreview.Image.Width
            imgHeight = imgPreview.Image.Height
        End If
        ' With no image, both pixel sizes stay 0 and so does the result. CInt rounds to the
        ' nearest integer.
        Return New Size(CInt(imgWidth * imgScalerX), CInt(imgHeight * imgScalerY))
    End Function

    Private Sub showLines(mode As viewModes)
        Select Case mode
            Case viewModes.HORIZONTAL
                myLines.setVisible(0, True)
                myLines.setVisible(1, True)
                myLines.setVisible(2, False)
                myLines.setVisible(3, False)
            Case viewModes.VERTICAL
                myLines.setVisible(0, False)
                myLines.setVisible(1, False)
                myLines.setVisible(2, True)
                myLines.setVisible(3, True)
            Case viewModes.NONE
                myLines.setVisible(0, False)
                myLines.setVisible(1, False)
                myLines.setVisible(2, False)
                myLines.setVisible(3, False)
        End Select
    End Sub

    ''' <summary>
    ''' AndAlso stops at the first failing group, so on that call the error icons of the later
    ''' groups are not refreshed. Besides returning the result, it colours the info panel and shows
    ''' or hides the distance labels.
    ''' </summary>
    Private Function inputsAreValid() As Boolean
        Dim isOK As Boolean = (validFOVoptions() AndAlso validMarkerOptions() AndAlso validReferenceOptions())
        If isOK Then
            infoPanel.BackColor = Color.LightGray
            lblMarkerDistance.Visible = chkMeasureBetweenlines.Checked
            lblHorizonInfo.Visible = chkMeasureBetweenlines.Checked
            lblWarning.Text = String.Empty
            lblWarning.ForeColor = Color.Red
            lblWarning.BackColor = infoPanel.BackColor
        Else
            infoPanel.BackColor = Color.LightPink
            lblMarkerDistance.Visible = False
            lblHorizonInfo.Visible = False
            lblWarning.Text = "Invalid User Inputs ..."
            lblWarning.BackColor = infoPanel.BackColor
            lblWarning.ForeColor = Color.Black
        End If
        Return isOK
    End Function

    Private Sub optHorizontal_CheckedChanged(sender As Object, e As EventArgs) Handles optHorizontal.CheckedChanged
        If chkMeasureBetweenlines.Checked Then
            showLines(viewModes.VERTICAL)
            recalculateInputsIfAllowed()
        End If
    End Sub

    Private Sub optVertical_CheckedChanged(sender As Object, e As EventArgs) Handles optVertical.CheckedChanged
        If chkMeasureBetweenlines.Checked Then
            showLines(viewModes.HORIZONTAL)
            recalculateInputsIfAllowed()
        End If
    End Sub

    ''' <summary>
    ''' Enter applies the marker distance at once and cancels any pending timer-based refresh.
    ''' </summary>
    Private Sub inpDistance_KeyDown(sender As Object, e As KeyEventArgs) Handles inpDistance.KeyDown
        If e.KeyCode = Keys.Enter Then
            recalculateInputsIfAllowed()
            stopRefreshTimer()
        End If
    End Sub

    ''' <summary>
    ''' Shared by both distance boxes. The right-clicked box is stored in the menu's Tag, so
    ''' mnuDistanceToHorizon_Click knows which box to fill and which unit label to use.
    ''' </summary>
    Private Sub inpDistance_MouseDown(sender As Object, e As MouseEventArgs) Handles inpDistance.MouseDown, inpReferenceDistance.MouseDown
        If e.Button = MouseButtons.Right Then
            Me.conDistanceHorizon.Tag = sender
            Me.conDistanceHorizon.Show(CType(sender, Control), e.Location)
        End If
    End Sub

    Private Sub mnuDistanceToHorizon_Click(sender As Object, e As EventArgs) Handles mnuDistanceToHorizon.Click
        ' the horizon seen from the photo's elevation, in the unit of the box that was right-clicked
        Dim horizon As New Unit(1000 * frmHorizonCalculator.maxHorizon(If(currentPhoto?.elevation, 0)))
        ' Any Tag other than inpDistance falls back to the reference-distance unit label.
        Dim unitLabel As Label = If(conDistanceHorizon.Tag Is inpDistance, lblLinkDistance, lblLinkDistanceReference)
        CType(conDistanceHorizon.Tag, TextBox).Text = horizon.toNamedUnit(unitLabel.Text, 2).ToString
    End Sub

    ''' <summary>
    ''' When the distances are linked, the text and unit label are copied to the reference side and
    ''' the refresh is deferred through the timer. When unlinked, the marker distance is applied
    ''' immediately.
    ''' </summary>
    Private Sub inpDistance_TextChanged(sender As Object, e As EventArgs) Handles inpDistance.TextChanged
        If chkLink.Checked Then
            setTextBoxvalue(inpReferenceDistance, inpDistance.Text)
            lblLinkDistanceReference.Text = lblLinkDistance.Text
            startRefreshTimer()
        Else
            recalculateInputsIfAllowed()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the reference width, height and distance boxes. Numeric-keypad + and - always
    ''' adjust the reference distance, whichever of the three boxes has focus. SuppressKeyPress
    ''' keeps the + or - character from being typed into the box.
    ''' </summary>
    Private Sub inpReferenceDistance_KeyDown(sender As Object, e As KeyEventArgs) Handles inpReferenceHeight.KeyDown, inpReferenceWidth.KeyDown, inpReferenceDistance.KeyDown
        If e.KeyCode = Keys.Enter Then
            recalculateInputsIfAllowed()
            updateVscrollValue()
            stopRefreshTimer()
        End If
        If e.KeyCode = Keys.Add Then
            e.Handled = True
            e.SuppressKeyPress = True
            increaseReferenceDistance(1.01)
        End If
        If e.KeyCode = Keys.Subtract Then
            e.Handled = True
            e.SuppressKeyPress = True
            increaseReferenceDistance(0.99)
        End If
    End Sub

    ''' <summary>
    ''' Every caller goes through this helper. The Text assignment below raises that box's
    ''' TextChanged handler.
    ''' </summary>
    Private Sub setTextBoxvalue(textbox As Control, value As String)
        textbox.Text = value
        If textbox Is inpReferenceDistance Then
            If chkLink.Checked Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' When linked, the value and unit label are mirrored into the marker distance box. The timer
    ''' is restarted in both cases, so the redraw waits for typing to pause.
    ''' </summary>
    Private Sub inpReferenceDistance_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles inpReferenceDistance.TextChanged
        If chkLink.Checked Then
            setTextBoxvalue(inpDistance, inpReferenceDistance.Text)
            lblLinkDistance.Text = lblLinkDistanceReference.Text
        End If
        startRefreshTimer()
    End Sub

    ''' <summary>
    ''' Stop followed by Start resets the 3-second countdown, so each keystroke pushes the redraw
    ''' back to 3 s after the last change. The marker wait label is shown only when the distances
    ''' are linked, because only then does the marker value change too.
    ''' </summary>
    Private Sub startRefreshTimer()
        lblWaitEnter.Visible = True
        If chkLink.Checked Then
            lblWaitEnterMarker.Visible = True
        End If
        tmrUpdateFigure.Interval = 3000
        tmrUpdateFigure.Stop()
        tmrUpdateFigure.Start()
    End Sub

    ''' <summary>
    ''' Besides stopping the timer, it syncs the scroll value and hides both "wait for Enter"
    ''' labels.
    ''' </summary>
    Private Sub stopRefreshTimer()
        tmrUpdateFigure.Stop()
        updateVscrollValue()
        lblWaitEnter.Visible = False
        lblWaitEnterMarker.Visible = False
    End Sub

    ''' <summary>
    ''' Recalculates once, then stops the timer, so the tick does not repeat every 3 s.
    ''' </summary>
    Private Sub tmrUpdateFigure_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrUpdateFigure.Tick
        recalculateInputsIfAllowed()
        stopRefreshTimer()
    End Sub

    ''' <summary>
    ''' formIsLoaded is set only at the end of bgLoader_RunWorkerCompleted, so input events raised
    ''' while the form is being filled in are ignored.
    ''' </summary>
    Private Sub recalculateInputsIfAllowed()
        If formIsLoaded AndAlso inputsAreValid() Then
            refreshMarkers()
            refreshReferenceObject()
        End If
    End Sub

#Region "loading"

    ''' <summary>
    ''' Runs on the worker thread. Any exception is stored in currentError instead of propagating,
    ''' and bgLoader_RunWorkerCompleted checks that field. Holding enlargerLock keeps an enlarger
    ''' thread from swapping resizedImage during the load.
    ''' </summary>
    Private Sub bgLoader_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgLoader.DoWork
        Me.currentError = Nothing
        SyncLock enlargerLock
            Try
                ' Clipboard loading needs both the flag and an image. Otherwise the flag is reset
                ' and the image is read from filename.
                If Me.loadedFromClipboard AndAlso clipboardImage IsNot Nothing Then
                    originalImage = clipboardImage
                Else
                    Me.loadedFromClipboard = False
                    originalImage = Image.FromFile(filename)
                End If
                originalImageSize = originalImage.Size
                'we should create a resized copy
                If originalImage.Width < imgPreview.Width AndAlso originalImage.Height < imgPreview.Height Then
                    resizedImage = ImageTools.ResizeImage(originalImage,
                                                     New Size(My.Computer.Screen.WorkingArea.Width,
                                                              My.Computer.Screen.WorkingArea.Height), True)
                Else
                    resizedImage = ImageTools.ResizeImage(originalImage, New Size(imgPreview.Width, imgPreview.Height), True)
                End If
                Dim ms As New System.IO.MemoryStream()
                resizedImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                ' Photo metadata is read only for a file that exists. RETHROW lets a read failure
                ' reach the Catch block, which marks the whole load as failed.
                If Not Me.loadedFromClipboard AndAlso IO.File.Exists(filename) Then
                    currentPhoto = PhotoInfo.readFromFile(filename, PhotoInfo.exceptionHandler.RETHROW, False)
                Else
                    currentPhoto = Nothing
                End If
                Me.imageIsLoaded = True
            Catch ex As Exception
                Me.currentError = ex
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. The frames are re-enabled on both success and failure.
    ''' </summary>
    Private Sub bgLoader_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgLoader.RunWorkerCompleted
        Me.enableFrames(True)
        If Me.currentError Is Nothing Then
            imgPreview.Image = resizedImage
            mWidth = resizedImage.Width
            mHeight = resizedImage.Height
            checkInvisiblePaneLocation()
            ' Width greater than height counts as landscape. A square image counts as portrait.
            Me.setLandscape((mWidth / mHeight > 1))
            If currentPhoto IsNot Nothing AndAlso currentPhoto.hasDirection Then
                Me.inpDirection.Text = currentPhoto.getDirection.ToString
            Else
                Me.inpDirection.Text = String.Empty
            End If

            'Overwrite or enter manually:
            If currentPhoto IsNot Nothing AndAlso currentPhoto.cameraManufacturer IsNot Nothing AndAlso currentPhoto.cameraManufacturer <> String.Empty Then
                lblManufacturer.Text = currentPhoto.cameraManufacturer
            Else
                lblManufacturer.Text = "N/A"
            End If
            If currentPhoto IsNot Nothing AndAlso currentPhoto.cameraModel IsNot Nothing AndAlso currentPhoto.cameraModel <> String.Empty Then
                lblModel.Text = currentPhoto.cameraModel
            Else
                lblModel.Text = "N/A"
            End If

            ' Camera data cannot be edited for clipboard images, which carry no metadata.
            Me.grpCameraData.Enabled = Not Me.loadedFromClipboard

            ' A clipboard image gets the default FOV and crop values from the settings, with the
            ' FOV boxes tinted beige. The warning box appears only once per form instance.
            If Me.loadedFromClipboard Then
                Me.lnkSaveDefault.Visible = True
                If Not Me.shownManualWarning Then
                    MessageBox.Show("You have loaded image data without Exif from the clipboard. To perform measurements, you will have to enter the FOV manually", "Manual Photo Loaded", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.shownManualWarning = True
                End If
                Me.inpHorizontalFOV.BackColor = Color.Beige
                Me.inpVerticalFOV.BackColor = Color.Beige
                Me.inpHorizontalFOV.Text = My.Settings.physDefaultFovX
                Me.inpVerticalFOV.Text = My.Settings.physDefaultFovY
                Me.inpHorizontalCrop.Text = My.Settings.physDefaultCropX
                Me.inpVerticalCrop.Text = My.Settings.physDefaultCropY
            Else
                Me.lnkSaveDefault.Visible = False
                Me.inpHorizontalFOV.BackColor = Me.inpHorizontalCrop.BackColor
                Me.inpVerticalFOV.BackColor = Me.inpVerticalCrop.BackColor
                ' For a file, the FOV is derived from the photo, and the box colours are reset to
                ' match the crop boxes.
                Me.calculateInitialFovFromPhoto(False)
            End If

            Me.formIsLoaded = True 'an extra check in recalculateInputsIfAllowed prevent several recalculations here
            recalculateInputsIfAllowed()
        Else
            ' On failure, formIsLoaded is left as it was, so recalculation stays as blocked or
            ' allowed as before the load.
            Me.grpCameraData.Enabled = True
            MessageBox.Show("An error occured while processing the data: " & Me.currentError.Message, "Error while loading image", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#End Region


#Region "reference stuff"

    ''' <summary>
    ''' The validation call here only refreshes error colours and labels. It does not redraw.
    ''' </summary>
    Private Sub chkMeasureBetweenlines_CheckedChanged(sender As Object, e As EventArgs) Handles chkMeasureBetweenlines.CheckedChanged
        Me.cmdCalculateDistance.Enabled = Me.chkMeasureBetweenlines.Checked
        Me.chkEnableSpeed.Enabled = Me.chkMeasureBetweenlines.Checked
        If formIsLoaded Then
            inputsAreValid()
        End If
        If chkMeasureBetweenlines.Checked Then
            If Me.optVertical.Checked Then
                showLines(viewModes.HORIZONTAL)
            Else
                showLines(viewModes.VERTICAL)
            End If
        Else
            showLines(viewModes.NONE)
        End If
    End Sub

    ''' <summary>
    ''' Showing the reference image also recalculates its size and centres it. Hiding it only hides
    ''' the image and the zoom bar.
    ''' </summary>
    Private Sub chkDrawReferenceObject_CheckedChanged(sender As Object, e As EventArgs) Handles chkDrawReferenceObject.CheckedChanged
        Static initialized As Boolean = True

        If chkDrawReferenceObject.Checked Then
            Me.imgReference.Visible = True
            Me.vZoom.Visible = True
            recalculateInputsIfAllowed()
            Me.centerImage()
        Else
            Me.vZoom.Visible = False
            Me.imgReference.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' A left press starts a drag and records the grab point in the reference image's own
    ''' coordinates. A right press opens the options menu, with the shadow entry shown only while
    ''' the sun form is visible.
    ''' </summary>
    Private Sub picReference_MouseDown(sender As Object, e As MouseEventArgs) Handles imgReference.MouseDown
        Select Case e.Button
            Case MouseButtons.Left
                clickLocked = True
                clickPosition = e.Location
                Me.Cursor = Cursors.NoMove2D
            Case MouseButtons.Right
                If frmSun IsNot Nothing AndAlso frmSun.Visible Then
                    Me.mnuShowShadow.Visible = True
                    Me.mnuShadowSeparator.Visible = True
                Else
                    Me.mnuShowShadow.Visible = False
                    Me.mnuShadowSeparator.Visible = False
                End If
                Me.conReferenceOptions.Show(Me.imgReference, e.Location)
        End Select
    End Sub

    ''' <summary>
    ''' e is relative to imgReference, which itself moves during the drag. Adding the offset from
    ''' the grab point to the current location keeps the grabbed spot under the cursor.
    ''' </summary>
    Private Sub picReference_MouseMove(sender As Object, e As MouseEventArgs) Handles imgReference.MouseMove
        If clickLocked Then
            Dim ox As Integer = e.X - clickPosition.X
            Dim oy As Integer = e.Y - clickPosition.Y
            checkPicReferenceBoundaries(imgReference.Location.X + ox, imgReference.Location.Y + oy, True)
        Else
            Me.Cursor = Cursors.Hand
        End If
    End Sub

    ''' <summary>
    ''' Clamps the reference image so at least 25 px of it overlaps the preview image. Example: a
    ''' preview Left of 10 and a reference width of 100 give a minimum X of -65. With alwaysChange
    ''' False, the image moves only when a bound was hit. The drag passes True, so every move is
    ''' applied.
    ''' </summary>
    Private Sub checkPicReferenceBoundaries(locationX As Integer, locationY As Integer, alwaysChange As Boolean)
        Dim p As New Point(locationX, locationY)
        Dim imgSize As Size = getImageDimensions()
        Dim change As Boolean
        If p.X < (imgPreview.Left - imgReference.Width) + 25 Then
            p.X = (imgPreview.Left - imgReference.Width) + 25
            change = True
        End If
        If p.X > (imgPreview.Left + imgSize.Width) - 25 Then
            p.X = (imgPreview.Left + imgSize.Width) - 25
            change = True
        End If
        If p.Y < imgPreview.Top - imgReference.Height + 25 Then
            p.Y = imgPreview.Top - imgReference.Height + 25
            change = True
        End If
        ' The lower bound is the image height minus 25, with no preview Top added.
        If p.Y > imgSize.Height - 25 Then
            p.Y = imgSize.Height - 25
            change = True
        End If
        If change OrElse alwaysChange Then
            imgReference.Location = p
            oldCenterPoint = getCenter(imgReference)
        End If
    End Sub

    Private Sub picReference_MouseLeave(sender As Object, e As EventArgs) Handles imgReference.MouseLeave
        If Not clickLocked Then
            Me.Cursor = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' Ends the drag and stores the final centre for later repositioning.
    ''' </summary>
    Private Sub picReference_MouseUp(sender As Object, e As MouseEventArgs) Handles imgReference.MouseUp
        clickLocked = False
        oldCenterPoint = getCenter(imgReference)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' changedReferenceParametersFromSoftware stays raised for the whole handler, so the
    ''' programmatic text changes below happen with it set. It is cleared at the end.
    ''' </summary>
    Private Sub cbReferences_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbReferences.SelectedIndexChanged
        changedReferenceParametersFromSoftware = True
        ' A custom rectangle uses the typed width and height. Any loaded picture is disposed so
        ' that a plain rectangle is drawn.
        If cbReferences.Text = CUSTOM_RECTANGLE_TEXT Then
            inpReferenceHeight.Enabled = True
            inpReferenceWidth.Enabled = True
            If imgReference.Image IsNot Nothing Then
                imgReference.Image.Dispose()
                imgReference.Image = Nothing
            End If
            recalculateInputsIfAllowed()
            centerImage()
        Else
            inpReferenceHeight.Enabled = False
            inpReferenceWidth.Enabled = False
            Me.chkDrawReferenceObject.Checked = True
            ' Combo entries are offset by one from referenceObjects. Entry 0 gives -1, and nothing
            ' is loaded.
            Dim index As Integer = cbReferences.SelectedIndex - 1
            If index > -1 Then
                Dim value As Unit = New Unit(referenceObjects(index).width)
                ' Stored sizes are converted into the unit shown by lblLinkObjectSize, with two
                ' decimals.
                inpReferenceWidth.Text = value.toNamedUnit(lblLinkObjectSize.Text, 2).ToString
                value = New Unit(referenceObjects(index).height)
                inpReferenceHeight.Text = value.toNamedUnit(lblLinkObjectSize.Text, 2).ToString
                ' The previous picture is disposed before a new one is loaded into the control.
                If imgReference.Image IsNot Nothing Then
                    imgReference.Image.Dispose()
                    imgReference.Image = Nothing
                End If
                Dim file As String = referenceObjects(index).filename
                Try
                    ' The stored filename is resolved against the application path, and
                    ' GetFullPath normalises any relative segments.
                    file = IO.Path.GetFullPath(IO.Path.Combine(Tools.getAppPath(), file))
                    imgReference.Load(file)

                    imgReference.BackColor = Color.Transparent
                Catch ex As Exception
                    MsgBox("An error occured while loading the reference picture: " & vbNewLine & ex.Message, MsgBoxStyle.Information, "Error reference path")
                End Try
                ' Runs even if the picture failed to load, so the entered size is still applied.
                recalculateInputsIfAllowed()
                centerImage()
            End If
        End If
        changedReferenceParametersFromSoftware = False
    End Sub

#End Region

#Region "portrait / landscape"
    ''' <summary>
    ''' Only warns. The checkbox is not changed. A square image (ratio 1) triggers neither warning,
    ''' and the height check prevents a division by zero.
    ''' </summary>
    Private Sub checkOrientation()
        If resizedImage IsNot Nothing AndAlso resizedImage.Height > 0 Then
            Dim ratio As Double = resizedImage.Width / resizedImage.Height
            If cbPortrait.Checked Then
                If ratio > 1 Then
                    MessageBox.Show("Warning: the image appears to be a landscape photo. Setting an incorrect orientation will lead to erroneous measurements.", "Invalid setting", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                If ratio < 1 Then
                    MessageBox.Show("Warning: the image appears to be a portrait photo. Setting an incorrect orientation will lead to erroneous measurements.", "Invalid setting", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Orientation decides whether getFovX and getFovY swap the FOV boxes, so the redraw follows
    ''' the warning.
    ''' </summary>
    Private Sub cbOrientation_CheckedChanged(sender As Object, e As EventArgs) Handles cbPortrait.CheckedChanged
        checkOrientation()
        recalculateInputsIfAllowed()
    End Sub
#End Region

#Region "click stuff"

    ''' <summary>
    ''' Setting DialogResult closes the form when it is shown modally.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
    End Sub



    Private Sub ExitToolStripMenuItem_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' If the loader is still busy, the new filename is stored but no new load is started.
    ''' </summary>
    Private Sub showOpenDialog()
        With dlgOpenFile
            .FileName = "*.jpg"
            .Filter = "(JPEG Images)|*.JPG;*.JPEG"
            .Title = "Select the file to open"
            .CheckFileExists = True
            If .ShowDialog = DialogResult.OK Then
                Me.filename = .FileName
                Me.loadedFromClipboard = False
                If Not bgLoader.IsBusy Then
                    bgLoader.RunWorkerAsync()
                End If
            End If
        End With
    End Sub

    Private Sub mnuLoadPhoto_Click(sender As Object, e As EventArgs) Handles mnuLoadPhoto.Click
        showOpenDialog()
    End Sub


    ''' <summary>
    ''' Toggles the fit-to-screen state, then re-renders with the new setting.
    ''' </summary>
    Private Sub EnlargeImageToFitScreenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuFitScreen.Click
        mnuFitScreen.Checked = Not mnuFitScreen.Checked
        checkEnlarger()
    End Sub

    ''' <summary>
    ''' A new background thread is started for each call, so resizing does not block the UI. The
    ''' lock serialises it with the loader and with other enlarger threads. IsBackground keeps the
    ''' thread from holding the process open. Nothing happens before an image is loaded.
    ''' </summary>
    Private Sub checkEnlarger()
        If originalImage IsNot Nothing Then
            Dim t As Thread = New Thread(Sub()
                                             SyncLock enlargerLock
                                                 bgEnlagerProcessor(imgPreview.Width, imgPreview.Height, mnuFitScreen.Checked)
                                             End SyncLock
                                         End Sub)
            t.IsBackground = True
            t.Start()
        End If
    End Sub

    ''' <summary>
    ''' In fit-screen mode the original is always scaled to the preview size. Otherwise an original
    ''' smaller than the preview is used as is, the same object, and larger ones are scaled down.
    ''' </summary>
    Private Sub bgEnlagerProcessor(width As Integer, height As Integer, enlargeToFitScreen As Boolean)
        If enlargeToFitScreen Then
            resizedImage = ImageTools.ResizeImage(originalImage, New Size(width, height), True)
        Else
            If originalImage.Width < imgPreview.Width AndAlso originalImage.Height < imgPreview.Height Then
                resizedImage = originalImage
            Else
                resizedImage = ImageTools.ResizeImage(originalImage, New Size(width, height), True)
            End If

        End If
        Me.bgEnlargerProcessorFinished()
    End Sub

    ''' <summary>
    ''' Invoke is synchronous, so the enlarger thread waits, still holding the lock, until the UI
    ''' update is done. The previous preview image is disposed only when it is not the new, original
    ''' or clipboard image, since those are still in use.
    ''' </summary>
    Private Sub bgEnlargerProcessorFinished()
        If Me.InvokeRequired Then
            Dim m As Action = New Action(AddressOf bgEnlargerProcessorFinished)
            Me.Invoke(m)
        Else
            Dim oldImage As Image = imgPreview.Image
            imgPreview.Image = resizedImage
            If oldImage IsNot Nothing AndAlso oldImage IsNot resizedImage AndAlso oldImage IsNot originalImage AndAlso oldImage IsNot clipboardImage Then
                oldImage.Dispose()
            End If
            imgPreview.Refresh()
            Dim factor As Double = resizedImage.Width / mWidth
            mWidth = resizedImage.Width
            mHeight = resizedImage.Height
            checkInvisiblePaneLocation()
        End If
    End Sub

    ''' <summary>
    ''' Places picHidePlane at an x equal to the image's drawn width, 1.2 times the image height
    ''' tall and as wide as the form. The zoom bar is aligned to its left edge.
    ''' </summary>
    Private Sub checkInvisiblePaneLocation()
        If imgPreview.Image IsNot Nothing Then
            Me.picHidePlane.Top = imgPreview.Top
            picHidePlane.Left = imgPreview.Image.Width
            picHidePlane.Height = CInt((imgPreview.Image.Height) * 1.2)
            picHidePlane.Width = Me.Width
            vZoom.Left = picHidePlane.Left
            vZoom.Height = imgPreview.Height
        End If
    End Sub

#End Region

#Region "check options"

    ''' <summary>
    ''' Every check runs with no early exit, so all error icons update together. Crop must be above
    ''' 0 and at most 100. FOV must be strictly between 0 and 360. Direction may be empty, or from 0
    ''' to 360 inclusive.
    ''' </summary>
    Private Function validFOVoptions() As Boolean
        Dim formIsValid As Boolean = True
        Dim hF, vF, cameraDirection, hC, vC As Double

        ' The non-short-circuit And still evaluates hC <= 100 after a failed parse, where hC is 0,
        ' which is harmless.
        If (Double.TryParse(Me.inpHorizontalCrop.Text, hC) AndAlso hC > 0) And hC <= 100 Then
            Me.EP.SetError(Me.inpHorizontalCrop, Nothing)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inpHorizontalCrop, "Enter a valid crop factor between 0 and 100 %")
        End If

        If (Double.TryParse(Me.inpVerticalCrop.Text, vC) AndAlso vC > 0) And vC <= 100 Then
            Me.EP.SetError(Me.inpVerticalCrop, Nothing)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inpVerticalCrop, "Enter a valid crop factor between 0 and 100 %")
        End If

        If Double.TryParse(Me.inpHorizontalFOV.Text, hF) AndAlso hF > 0 AndAlso hF < 360 Then
            Me.EP.SetError(Me.inpHorizontalFOV, String.Empty)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inpHorizontalFOV, "Enter a valid field of view value between 0 and 360")
        End If

        If Double.TryParse(Me.inpVerticalFOV.Text, vF) AndAlso vF > 0 AndAlso vF < 360 Then
            Me.EP.SetError(Me.inpVerticalFOV, String.Empty)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inpVerticalFOV, "Enter a valid field of view value between 0 and 360")
        End If

        If Me.inpDirection.Text = String.Empty Then
            'all is fine
            Me.EP.SetError(Me.inpDirection, String.Empty)
        ElseIf Double.TryParse(Me.inpDirection.Text, cameraDirection) AndAlso cameraDirection >= 0 AndAlso cameraDirection <= 360 Then
            'ok
            Me.EP.SetError(Me.inpDirection, String.Empty)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inpDirection, "Set a photo direction between 0 and 360 degrees or no direction at all")
        End If
        Return formIsValid
    End Function

    ''' <summary>
    ''' The marker distance must be strictly between 0 and 1,000,000, in whatever unit the box
    ''' shows.
    ''' </summary>
    Private Function validMarkerOptions() As Boolean
        Dim formIsValid As Boolean = True
        Dim markerDistance As Double
        If Double.TryParse(Me.inpDistance.Text, markerDistance) AndAlso markerDistance > 0 AndAlso markerDistance < 1000000 Then
            Me.EP.SetError(Me.inpDistance, String.Empty)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inpDistance, "Enter a valid distance between 0 and 1000,000 m")
        End If
        Return formIsValid
    End Function

    ''' <summary>
    ''' Width and height must be below 10000, and distance below 100000. All are raw numbers in the
    ''' displayed units.
    ''' </summary>
    Private Function validReferenceOptions() As Boolean
        Dim formIsValid As Boolean = True
        Dim dWidth, dHeight, dDistance As Double
        If Double.TryParse(Me.inpReferenceWidth.Text, dWidth) AndAlso dWidth > 0 AndAlso dWidth < 10000 Then
            Me.EP.SetError(Me.inpReferenceWidth, String.Empty)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inpReferenceWidth, "Enter a reference width between 0 and 10000 m")
        End If

        If Double.TryParse(Me.inpReferenceHeight.Text, dHeight) AndAlso dHeight > 0 AndAlso dHeight < 10000 Then
            Me.EP.SetError(Me.inpReferenceHeight, String.Empty)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inpReferenceHeight, "Enter a reference height between 0 and 10000 m")
        End If

        If Double.TryParse(Me.inpReferenceDistance.Text, dDistance) AndAlso dDistance > 0 AndAlso dDistance < 100000 Then
            Me.EP.SetError(Me.inpReferenceDistance, String.Empty)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inpReferenceDistance, "Enter a reference distance between 0 and  100,000 m")
        End If
        Return formIsValid
    End Function

    ''' <summary>
    ''' Sensor size is checked only when both boxes are filled. Pixel counts are checked when either
    ''' box is filled, because it uses Or. Focal length and 35 mm equivalent are always required.
    ''' </summary>
    Private Function validCameraSettings() As Boolean
        Dim formIsValid As Boolean = True
        Dim f1, f2 As Double

        'if they are filled in, they must be valid else why is it here?
        If Me.inpSensorX.Text <> String.Empty AndAlso Me.inpSensorY.Text <> String.Empty Then
            If Double.TryParse(Me.inpSensorX.Text, f1) AndAlso f1 > 0 AndAlso f1 < 100 Then
                Me.EP.SetError(Me.inpSensorX, String.Empty)
            Else
                formIsValid = False
                Me.EP.SetError(Me.inpSensorX, "The sensor width must be between 0 and 100 mm")
            End If
            If Double.TryParse(Me.inpSensorY.Text, f2) AndAlso f2 > 0 AndAlso f2 < 100 Then
                Me.EP.SetError(Me.inpSensorY, String.Empty)
            Else
                formIsValid = False
                Me.EP.SetError(Me.inpSensorY, "The sensor height must be between 0 and 100 mm")
            End If
            ' Both error texts are empty only if both parses succeeded, so f1 and f2 hold the
            ' parsed values here. Example: 24 by 36 is flagged and 36 by 24 passes. Equal values
            ' pass.
            If Me.EP.GetError(Me.inpSensorX) = String.Empty AndAlso Me.EP.GetError(Me.inpSensorY) = String.Empty Then
                'well, check for width > height they might be mixed up
                If f2 > f1 Then
                    formIsValid = False
                    Me.EP.SetError(Me.inpSensorY, "The sensor width must be higher than the sensor height")
                End If
            End If
        End If

        If Me.inpSensorPixelsX.Text <> String.Empty Or Me.inpSensorPixelsY.Text <> String.Empty Then
            If Double.TryParse(Me.inpSensorPixelsX.Text, f1) AndAlso f1 > 0 AndAlso f1 < 50000 Then
                Me.EP.SetError(Me.inpSensorPixelsX, String.Empty)
            Else
                formIsValid = False
                Me.EP.SetError(Me.inpSensorPixelsX, "The sensor horizontal pixel count must be between 0 and 50000")
            End If
            If Double.TryParse(Me.inpSensorPixelsY.Text, f2) AndAlso f2 > 0 AndAlso f2 < 50000 Then
                Me.EP.SetError(Me.inpSensorPixelsY, String.Empty)
            Else
                formIsValid = False
                Me.EP.SetError(Me.inpSensorPixelsY, "The sensor vertical pixel count must be between 0 and 50000")
            End If
            If Me.EP.GetError(Me.inpSensorPixelsX) = String.Empty AndAlso Me.EP.GetError(Me.inpSensorPixelsY) = String.Empty Then
                'well, check for width > height they might be mixed up
                If f2 > f1 Then
                    formIsValid = False
                    Me.EP.SetError(Me.inpSensorPixelsY, "The sensor pixel width must be higher than the sensor height")
                End If
            End If
        End If

        If Double.TryParse(Me.inpFocalLength.Text, f1) AndAlso f1 > 0 AndAlso f1 < 5000 Then
            Me.EP.SetError(Me.inpFocalLength, String.Empty)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inpFocalLength, "The focal length must be between 0 and 5000 mm")
        End If
        If Double.TryParse(Me.inp35mmEquivalent.Text, f1) AndAlso f1 > 0 AndAlso f1 < 50000 Then
            Me.EP.SetError(Me.inp35mmEquivalent, String.Empty)
        Else
            formIsValid = False
            Me.EP.SetError(Me.inp35mmEquivalent, "The 35 mm equivalent must be between 0 and 5000 mm")
        End If

        Return formIsValid
    End Function

    ''' <summary>
    ''' In portrait the boxes swap, so the image's X axis uses the vertical FOV. Unparseable text
    ''' returns 0, which makes the frame size in getReferenceDimensions 0.
    ''' </summary>
    Private Function getFovX() As Double
        Dim value As Double
        If Me.cbPortrait.Checked Then
            Double.TryParse(Me.inpVerticalFOV.Text, value)
            Return value
        Else
            Double.TryParse(Me.inpHorizontalFOV.Text, value)
            Return value
        End If
    End Function

    Private Function getFovY() As Double
        Dim value As Double
        If Me.cbPortrait.Checked Then
            Double.TryParse(Me.inpHorizontalFOV.Text, value)
            Return value
        Else
            Double.TryParse(Me.inpVerticalFOV.Text, value)
            Return value
        End If
    End Function

    ''' <summary>
    ''' Example: 90 degrees gives π/2, about 1.5708.
    ''' </summary>
    Private Function DegreesToRadians(ByVal degrees As Double) As Double
        Return degrees * Math.PI / 180
    End Function
#End Region

End Class
