' Runs the main form's status bar, the floating preview and direction boxes, the Exif drop-down
' and the shutdown of the loaded photo set. A photo change reaches the screen through
' setActiveMarker and sendPhotoInfoToGUI, which fill the preview, Exif labels, coordinates,
' elevation and direction from mapData.currentPhoto. The preview image loads on the bgImageLoader
' worker, with one pending request kept while a load runs; the temperature lookup uses a second
' worker whose inputs are stored in fields first. Dialogs for settings and the batch extractor are
' shown modally and re-apply the GUI state when they close. closeAllOpenFiles brings every part
' back to the empty state.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports GMap.NET

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Joins latitude and longitude with one space, using the same format arguments as
    ''' showCoordinatesInStatusbar, so the clipboard text matches the status bar apart from the
    ''' separator. A current photo must be set.
    ''' </summary>
    Private Sub cmdCopyLocation_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyCompleteLocation.Click
        My.Computer.Clipboard.SetText(String.Format("{0} {1}", mapData.currentPhoto.getFormattedLatitude(My.Settings.GPS_Format, False), mapData.currentPhoto.getFormattedLongitude(My.Settings.GPS_Format, False)))
    End Sub

    ''' <summary>
    ''' Handles the batch extractor's closePhotos event. The second argument to closePhoto is True
    ''' only for the last photo, so three photos give False, False, True.
    ''' </summary>
    Private Sub requestPhotoClose(photos As List(Of PhotoInfo))
        Dim numOfPhotos As Integer = photos.Count
        Dim i As Integer = 1
        For Each photo As PhotoInfo In photos
            closePhoto(photo, i = numOfPhotos, False)
            i += 1
        Next

        ' The explorer selection is cleared because the remaining indices no longer refer to the
        ' same photos after removal.
        lstPhotoExplorer.SelectedIndices.Clear()

        ' Once no photo is left, the full close resets markers, status bar and preview as well.
        If mapData.getPhotos.Count = 0 Then
            Me.closeAllOpenFiles(False)
        End If

    End Sub

    Private Sub mnuBatchExtractor_Click(sender As Object, e As EventArgs) Handles tabBatchExtractor.Click, mnuBatchExtractor.Click
        ' With photos loaded and the user agreeing, the extractor works on the existing mapData;
        ' otherwise it starts an empty batch that can feed new photos back to the map.
        If mapData.mapData.Count > 0 AndAlso Tools.askYesNoQuestion("Do you want to view the currently opened photos in the Batch Extractor?", "View current photos?") Then
            'The current photos should be used. 
            Using batchExtractor As New frmBatchExtractor(mapData.mapData)
                batchExtractor.openedWithMainData = True
                ' Lets the extractor remove photos from the main form through requestPhotoClose
                ' while it is open.
                AddHandler batchExtractor.closePhotos, AddressOf requestPhotoClose
                batchExtractor.ShowDialog()
            End Using
        Else
            'The current photos should NOT be used. A new batch should be opened. 
            Using newBatchExtractor As New frmBatchExtractor()
                newBatchExtractor.canUseRenamer = True
                newBatchExtractor.canExportMainScreen = True
                AddHandler newBatchExtractor.loadPhotoLoader, AddressOf add_photo_to_map
                ' The extractor switches quickLoaderEnabled; while it is True, loadPictureToBox
                ' skips the preview so bulk loading does not start image loads for each photo.
                AddHandler newBatchExtractor.quickLoaderRequest, Sub(enabled As Boolean)
                                                                     quickLoaderEnabled = enabled
                                                                 End Sub
                ' A delegate rather than a value, so the extractor reads mapLoaderIsAvaiable at
                ' the moment it asks, not when the dialog opened.
                newBatchExtractor.MapCanLoadItems = Function() mapLoaderIsAvaiable
                newBatchExtractor.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Tile caching is cancelled before Dispose so the map's caching work is stopped while the
    ''' control still exists.
    ''' </summary>
    Private Sub closeGMap()
        If Not IsNothing(GMapControl1) Then
            GMapControl1.Manager.CancelTileCaching()
            GMapControl1.Dispose()
        End If
    End Sub

    Private Sub mnuExitFile_Click(sender As System.Object, e As System.EventArgs) Handles mnuExitFile.Click
        closeGMap()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Applies the showPicture setting: turning it off hides the box and disposes its image;
    ''' turning it on reloads the preview only when the current file still exists on disk.
    ''' </summary>
    Private Sub reloadPictureOption()
        If Not My.Settings.showPicture Then
            boxPreview.Visible = False
            If Not IsNothing(boxPreview.Image) Then
                boxPreview.Image.Dispose()
            End If
        Else
            If IO.File.Exists(mapData.currentFile) Then
                'reload Window
                loadPictureToBox(mapData.currentPhoto)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With the setting on and no current photo, the arrow's visibility is left as it is.
    ''' </summary>
    Private Sub reloadDirectionOption()
        If Not My.Settings.showDirection Then
            boxDirection.Visible = False
        Else
            If mapData.currentPhoto IsNot Nothing Then
                If mapData.currentPhoto.hasDirection Then
                    boxDirection.Visible = True
                Else
                    boxDirection.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the given tab of the settings, can be empty, in that case it will show the default tab. 
    ''' </summary>
    ''' <param name="defaultTab">Name of the tab page that needs to shown. </param>
    Public Sub showSettings(Optional defaultTab As String = "")
        Dim oldShowPicture = My.Settings.gui_keep_recent_files
        Dim oldAddingMode = My.Settings.googleMaps_addingMode
        Dim oldTimeExe = My.Settings.exifTool_executable
        Dim oldFovVisibility = My.Settings.FOV_auto_show

        Using frmSettingsA As New frmSettings()
            With frmSettingsA
                .initialTab = defaultTab
                ' The settings form gets a delegate so it can read the map centre on demand.
                .getMapCenterCoordinates = AddressOf OSM.getCenterPosition

                .mPhotoDatabase = mPhotoDatabase

                ' All changes are applied only when the dialog returns OK; Cancel leaves the GUI
                ' untouched.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    setContextMenuOptions()
                    setMainMenuOptions()
                    reloadPictureOption()
                    reloadDirectionOption()
                    showCoordinatesInStatusbar()
                    showElevationInStatusbar()
                    showDirectionInStatusbar()

                    ' Turning off recent files empties the list, rebuilds the menu and writes the
                    ' empty list, so nothing old shows when the option is turned on again.
                    If (My.Settings.gui_keep_recent_files) Then
                        mnuRecentFiles.Enabled = True
                    Else
                        mnuRecentFiles.Enabled = False
                        recentlyUsedFiles.deleteAll()
                        fillRecentlyFilesMenu()
                        writeRecentFiles()
                    End If

                    ' Map providers are reconfigured only when the dialog reports a Google Maps
                    ' setting change.
                    If (.googleMapsSettingChanged) Then
                        setGoogleMapOptions()
                        OSM.configureMaps()
                    End If
                    configurePhotoViewer()

                    setGoogleMapOptions()
                End If
            End With
        End Using
    End Sub

    Private Sub mnuSettings_Click(sender As System.Object, e As System.EventArgs) Handles mnuSettings.Click
        showSettings("")
    End Sub

    ''' <summary>
    ''' Ignored while minimized, since the form size then says nothing about the map area; otherwise
    ''' records the maximized state and pulls visible boxes back inside the map.
    ''' </summary>
    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            formWasMaximized = Me.WindowState = FormWindowState.Maximized
            If boxPreview.Visible Then
                validateBoxBoundaries(boxPreview)
            End If
            If boxDirection.Visible Then
                validateBoxBoundaries(boxDirection)
            End If
        End If
    End Sub

    Private Sub frmMain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' The width check limits re-clamping to moves that changed the width; oldwidth and
        ' newwidth both end up equal to the current width.
        If (oldwidth <> Me.Width) Or newwidth <> Me.Width Then
            oldwidth = Me.Width
            newwidth = Me.Width
            If boxPreview.Visible Then
                validateBoxBoundaries(boxPreview)
            End If
            If boxDirection.Visible Then
                validateBoxBoundaries(boxDirection)
            End If
        End If
        ' When the form is not in the normal state, RestoreBounds gives the normal-state size, so
        ' a maximized window does not store its maximized size as the size to restore.
        If formIsLoaded Then
            If Me.WindowState <> FormWindowState.Normal Then
                My.Settings.applicationHeight = Me.RestoreBounds.Size.Height
                My.Settings.applicationWidth = Me.RestoreBounds.Size.Width
            Else
                My.Settings.applicationHeight = Me.Height
                My.Settings.applicationWidth = Me.Width
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same direction format as the status bar, with the same True flag.
    ''' </summary>
    Private Sub mnuCopyDirection_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyDirection.Click
        My.Computer.Clipboard.SetText(String.Format("{0}",
                                                    mapData.currentPhoto.getFormattedDirection(My.Settings.DIRECTION_Format, True)))
    End Sub

    ''' <summary>
    ''' Shows the chosen Exif field on the status bar item. Each label starts with a name of at most
    ''' 12 characters followed by spaces, so Mid from position 13 starts inside the padding and Trim
    ''' leaves the value; "Focal Length" plus 6 spaces plus "50 mm" gives "F=50 mm".
    ''' </summary>
    Private Sub showSelectedField()
        Select Case My.Settings.selectedIndication
            Case preSelectedField.Nothing
                mnuExif.Text = "View Exif"
            Case preSelectedField.Date_Taken
                mnuExif.Text = "Date=" & Mid(lblExifDate.Text, 13).Trim
            Case preSelectedField.Dimensions
                mnuExif.Text = "Dimensions=" & Mid(lblExifDimensions.Text, 13).Trim
            Case preSelectedField.FocalLength
                mnuExif.Text = "F=" & Mid(lblExifFocalLength.Text, 13).Trim
            Case preSelectedField.Shutter
                mnuExif.Text = "S=" & Mid(lblExifShutter.Text, 13).Trim
            Case preSelectedField.Aperture
                mnuExif.Text = "A=" & Mid(lblExifAperture.Text, 13).Trim
            Case preSelectedField.ISO
                mnuExif.Text = "ISO-" & Mid(lblExifISO.Text, 13).Trim
            Case Else
                mnuExif.Text = "View Exif"
        End Select
    End Sub

    Private Sub lblExifDate_Click(sender As System.Object, e As System.EventArgs) Handles lblExifDate.Click
        ' The choice is kept in settings, and showSelectedField reads the label text that
        ' loadExifMenu set.
        My.Settings.selectedIndication = preSelectedField.Date_Taken
        showSelectedField()
    End Sub

    Private Sub lblExifDimensions_Click(sender As System.Object, e As System.EventArgs) Handles lblExifDimensions.Click
        My.Settings.selectedIndication = preSelectedField.Dimensions
        showSelectedField()
    End Sub

    Private Sub lblExifFocalLength_Click(sender As System.Object, e As System.EventArgs) Handles lblExifFocalLength.Click
        My.Settings.selectedIndication = preSelectedField.FocalLength
        showSelectedField()
    End Sub

    Private Sub lblExifShutter_Click(sender As System.Object, e As System.EventArgs) Handles lblExifShutter.Click
        My.Settings.selectedIndication = preSelectedField.Shutter
        showSelectedField()
    End Sub

    Private Sub lblExifAperture_Click(sender As System.Object, e As System.EventArgs) Handles lblExifAperture.Click
        My.Settings.selectedIndication = preSelectedField.Aperture
        showSelectedField()
    End Sub

    Private Sub lblExifISO_Click(sender As System.Object, e As System.EventArgs) Handles lblExifISO.Click
        My.Settings.selectedIndication = preSelectedField.ISO
        showSelectedField()
    End Sub

    ''' <summary>
    ''' The space counts line the values up in one column of the drop-down and keep every value past
    ''' character 12, which showSelectedField depends on.
    ''' </summary>
    Private Sub loadExifMenu()
        mnuExif.Enabled = True
        With mapData.currentPhoto
            lblExifDate.Text = "Time" & New String(" "c, 20) & .getIntepretedexifDate()
            ' Dimensions show only when both width and height are non-empty; one missing gives
            ' "N/A".
            If .getIntepretedexifWidth <> String.Empty And .getIntepretedexifHeight <> String.Empty Then
                lblExifDimensions.Text = "Dimensions" & New String(" "c, 8) & .getIntepretedexifWidth & " x " & .getIntepretedexifHeight & " px"
            Else
                lblExifDimensions.Text = "Dimensions" & New String(" "c, 8) & "N/A"
            End If
            ' Units and the "F" prefix are added only when the value is not "N/A", so a missing
            ' aperture reads "N/A" instead of "FN/A".
            lblExifAperture.Text = "Aperture" & New String(" "c, 14) & If(.getIntepretedaperture <> "N/A", "F", String.Empty) & .getIntepretedaperture
            lblExifFocalLength.Text = "Focal Length" & New String(" "c, 6) & .getIntepretedFocalLength & If(.getIntepretedFocalLength <> "N/A", " mm", String.Empty)
            lblExifISO.Text = "ISO" & New String(" "c, 23) & .getIntepretedISO
            lblExifShutter.Text = "Exposure" & New String(" "c, 14) & .getIntepretedexposure & If(.getIntepretedexposure <> "N/A", " s", String.Empty)
        End With
    End Sub

    ''' <summary>
    ''' Three spaces separate the values here; NO_LOCATION is used when no photo is current or it
    ''' has no location.
    ''' </summary>
    Private Sub showCoordinatesInStatusbar()
        If mapData.currentPhoto IsNot Nothing AndAlso mapData.currentPhoto.hasLocation Then
            mnuLocation.Text = String.Format("{0}   {1}", mapData.currentPhoto.getFormattedLatitude(My.Settings.GPS_Format, False), mapData.currentPhoto.getFormattedLongitude(My.Settings.GPS_Format, False))
        Else
            mnuLocation.Text = NO_LOCATION
        End If
    End Sub


    Private Sub showElevationInStatusbar()
        ' Only enables the item; disableExifInfo is what disables it again.
        If mapData.currentFile <> String.Empty Then
            mnuElevation.Enabled = True
        End If
        If mapData.currentPhoto IsNot Nothing AndAlso mapData.currentPhoto.hasElevation Then
            mnuElevation.Text = String.Format("Elevation: {0:#}", mapData.currentPhoto.getFormattedElevation(My.Settings.elevationInMeter, True))
        Else
            mnuElevation.Text = NO_ELEVATION
        End If
    End Sub

    ''' <summary>
    ''' setWarning runs for every current photo, even one without a direction. The arrow is hidden
    ''' whenever there is no direction, but shown only when showDirection is on.
    ''' </summary>
    Private Sub showDirectionInStatusbar()
        If mapData.currentPhoto IsNot Nothing Then
            Dim curPhoto As PhotoInfo = mapData.currentPhoto
            setWarning(curPhoto)
            If curPhoto.hasDirection Then
                mnuDirection.Text = String.Format("Direction:   {0}", mapData.currentPhoto.getFormattedDirection(My.Settings.DIRECTION_Format, True))
                ' Mod 360 brings the angle back into one turn before rounding, so 370.4 gives 10.4
                ' and then 10.
                showDirectionWindow(CInt(mapData.currentPhoto.getDirection Mod 360))
                If My.Settings.showDirection Then
                    boxDirection.Visible = True
                End If
                mnuDirection.Enabled = True
            Else
                mnuDirection.Text = NO_DIRECTION
                mnuDirection.Enabled = False
                boxDirection.Visible = False
            End If
        Else
            mnuDirection.Text = NO_DIRECTION
            mnuDirection.Enabled = False
            boxDirection.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Compares the marker count reported back by the map with the number of photos in mapData. A
    ''' response of "5" with 4 photos returns False and puts both counts into countData; a match
    ''' returns True and leaves countData unchanged. Nothing or non-numeric text returns False with
    ''' a short reason.
    ''' </summary>
    Private Function validMapIntegrity(response As Object, ByRef countData As String) As Boolean
        Dim expectedMarkerNum As Integer = mapData.count
        Dim mapMarkerNum As Integer

        If response Is Nothing Then
            countData = "No response from Google Maps"
            Return False
        ElseIf Integer.TryParse(response.ToString, mapMarkerNum) Then
            If mapMarkerNum <> mapData.count Then
                countData = "Num of Google Maps Markers: " & mapMarkerNum & vbNewLine &
                "Num of Photo GPS Extract Markers: " & expectedMarkerNum
            End If
            Return mapMarkerNum = expectedMarkerNum
        Else
            countData = "invalid response from Google Maps"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fills every GUI part from the current photo. loadExifMenu must run before showSelectedField,
    ''' which cuts its text out of the labels. setActiveMarker gets False so it does not call back
    ''' into this method.
    ''' </summary>
    Private Sub sendPhotoInfoToGUI()
        If mapData.currentPhoto IsNot Nothing Then
            If mapData.currentPhoto.FileName IsNot Nothing Then
                loadPictureToBox(mapData.currentPhoto)
                loadExifMenu()
                showSelectedField()
                mnuLocation.Enabled = True
                showCoordinatesInStatusbar()
                showElevationInStatusbar()
                showDirectionInStatusbar()
                setActiveMarker(mapData.currentPhoto.guid, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the one navigator item whose text equals the current file name and unchecks the rest;
    ''' separators and other non-menu items are skipped. A current photo must be set.
    ''' </summary>
    Private Sub setSelectedPhotoNavigatorDropDownItem()
        For i As Integer = 0 To mnuPhotoNavigator.DropDownItems.Count - 1
            If TypeOf mnuPhotoNavigator.DropDownItems(i) Is ToolStripMenuItem Then
                Dim item As ToolStripMenuItem = CType(mnuPhotoNavigator.DropDownItems(i), ToolStripMenuItem)
                item.Checked = (item.Text = mapData.currentPhoto.FileName)
            End If
        Next
    End Sub
    Private Sub clearAllPhotos()
        mapData.closeAll(False)
    End Sub

    Public Sub setCurrentLocation(location As PhotoInfo)
        mapData.currentPhoto = location
    End Sub

    ''' <summary>
    ''' Draws the red arrow rotated by angle degrees about its centre. The clone is the drawing
    ''' source and the resource image is cleared to white and drawn onto, since drawing an image
    ''' onto itself would read pixels it is overwriting. Translating to the centre, rotating and
    ''' translating back turns the image about its middle instead of its top-left corner; 90 gives a
    ''' quarter turn clockwise.
    ''' </summary>
    Private Sub showDirectionWindow(angle As Integer)
        Dim ptSource As Image = My.Resources.redArrowt
        Dim copySource As Image = CType(ptSource.Clone, Image)
        Dim MyGraphics = Graphics.FromImage(ptSource)
        MyGraphics.Clear(Color.White)
        MyGraphics.TranslateTransform(CSng(copySource.Width / 2), CSng(copySource.Height / 2))
        MyGraphics.RotateTransform(angle)
        MyGraphics.TranslateTransform(CSng(-copySource.Width / 2), CSng(-copySource.Height / 2))
        MyGraphics.DrawImage(copySource, New Point(0, 0))
        ' The old arrow is disposed only after the new one is assigned, so the box never shows a
        ' disposed image.
        Dim oldArrow As Image = boxDirection.Image
        boxDirection.Image = CType(ptSource.Clone, Image)
        If oldArrow IsNot Nothing Then oldArrow.Dispose()
        copySource.Dispose()
        ptSource.Dispose()
        MyGraphics.Dispose()
    End Sub

    Private Sub boxDirection_MouseDown(sender As Object, e As MouseEventArgs) Handles boxDirection.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                mouseClicked = True
                ' The grab point is in the box's own coordinates, which MouseMove compares with
                ' e.X and e.Y. mouseClicked and dragPoint are shared with the preview box.
                dragPoint = New System.Drawing.Point(e.X, e.Y)
            Case Windows.Forms.MouseButtons.Right
                mnuDirectionContext.Show(CType(sender, Control), e.Location)
        End Select
    End Sub

    Private Sub boxDirection_MouseMove(sender As Object, e As MouseEventArgs) Handles boxDirection.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim diffX As Integer = e.X - dragPoint.X
            Dim diffY As Integer = e.Y - dragPoint.Y
            ' The squared distance avoids a square root: more than 1000 means the cursor is over
            ' about 31.6 pixels from the grab point, so small jitters on a click do not move the
            ' arrow.
            If Not dragging And mouseClicked And (diffX * diffX + diffY * diffY > 1000) Then
                dragging = True
            End If
            If dragging Then
                ' Moving the box by the offset puts the grab point back under the cursor. dragging
                ' is reset after every step, so the next move needs the same distance again.
                boxDirection.Location = New Point(boxDirection.Location.X + diffX, boxDirection.Location.Y + diffY)
                dragging = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' On release the arrow is clamped inside the map, drag flags are cleared and the position is
    ''' saved right away, so it survives a restart.
    ''' </summary>
    Private Sub boxDirection_MouseUp(sender As Object, e As MouseEventArgs) Handles boxDirection.MouseUp
        validateBoxBoundaries(boxDirection)
        dragging = False
        mouseClicked = False
        My.Settings.arrowX = boxDirection.Left
        My.Settings.arrowY = boxDirection.Top
        My.Settings.Save()
    End Sub

    Private Sub openTrackLog(photo As PhotoInfo)
        If photo IsNot Nothing AndAlso IO.File.Exists(photo.FileName) Then
            ' getGpxFilename returns Nothing when no track file is found, and then nothing is
            ' opened and no message is shown.
            Dim trackFile As String = Tools.getGpxFilename(photo.FileName, photo.exifDate, True)
            If trackFile IsNot Nothing Then
                Utilities.openFileWithDefaultApplication(trackFile)

            End If
        Else
            MsgBox("There is currently  no photo loaded", MsgBoxStyle.Information, "Impossible to load track")
        End If
    End Sub

    Private Sub cmdOpenTrackLog_Click(sender As System.Object, e As System.EventArgs) Handles mnuOpenTrackLog.Click
        openTrackLog(mapData.currentPhoto)
    End Sub

    Private Sub closeFovIfNotActive(curPhoto As PhotoInfo)
    End Sub

    Private Sub setActiveMarker(guid As String, Optional runSendPhotoToGUID As Boolean = True)
        ' The sun beam stays only for the photo it was drawn for, and the FOV only when this
        ' marker is the photo it belongs to.
        If Not OSM.isSunPosition(mapData.getPhotoByGUID(guid)) Then
            OSM.hideSunBeam()
        End If

        If guid <> fovGUID Then
            OSM.hideFOV()
        End If

        If mapData.containsGUID(guid) Then
            ' The navigator text and explorer selection use the current photo as it is before
            ' setSelected runs below.
            mnuPhotoNavigator.Text = IO.Path.GetFileName(mapData.currentFile)
            selectInPhotoExplorer(mapData.currentPhoto)
            ' With True the marker click selects the photo and pushes it to the GUI;
            ' sendPhotoInfoToGUI calls back with False so this part does not repeat.
            If runSendPhotoToGUID Then
                mapData.setSelected(mapData.getPhoto(guid), False)
                autoShowFovIfApplicable(mapData.currentPhoto)
                sendPhotoInfoToGUI()
            End If
            setSelectedPhotoNavigatorDropDownItem()

        Else
            MsgBox("could not find a photo that corresponds with this marker", MsgBoxStyle.Critical, "Mapdata corrupt")
        End If
    End Sub

    Private Sub autoShowFovIfApplicable(photo As PhotoInfo)
        ' Draws the FOV for the current photo only when auto-show is on in settings.
        If My.Settings.FOV_auto_show Then
            showFovForPhoto(mapData.currentPhoto)
        End If
    End Sub
    ''' <summary>
    ''' Matches by guid, not by reference; False when either photo or the reference is Nothing.
    ''' </summary>
    Private Function isReferencePhoto(photo As PhotoInfo) As Boolean
        If photo IsNot Nothing AndAlso currentReference IsNot Nothing Then
            Return (photo.guid = currentReference.guid)
        Else
            Return False
        End If
    End Function

    Private Sub mnuClearRecentFiles_Click(sender As System.Object, e As System.EventArgs) Handles mnuClearRecentFiles.Click
        clearMenuClick(sender, e)
    End Sub

    Private Sub refreshPhotoExplorer()
        lstPhotoExplorer.Refresh()
        lstPhotoExplorer.Invalidate()
    End Sub

    ''' <summary>
    ''' The explorer is a virtual list, so its size has to be set to the photo count each time
    ''' photos are added or removed, before it redraws.
    ''' </summary>
    Private Sub updatePhotoNavigatorMenu(Optional ByVal doRefreshPhotoExplorer As Boolean = True)
        lstPhotoExplorer.VirtualListSize = mapData.getPhotos.Count
        setPhotoExplorerSpacing()
        If doRefreshPhotoExplorer Then
            refreshPhotoExplorer()
        End If

        Static firstTimeCaller As Boolean = False

        ' checks to see if the current file is actually the file in the mapData, beter said: if the current visible data is the same as the current file
        If mapData.currentPhoto IsNot Nothing AndAlso mapData.currentPhoto.FileName IsNot Nothing Then
            mnuPhotoNavigator.Text = IO.Path.GetFileName(mapData.currentPhoto.FileName)
        Else
            mnuPhotoNavigator.Text = TXT_NO_FILE_LOADED
        End If
    End Sub

    Private Sub mnuHidePreviewImage_Click(sender As System.Object, e As System.EventArgs) Handles mnuHidePreviewImage.Click
        My.Settings.showPicture = False
        mnuPreviewImage.Checked = False
        reloadPictureOption()
    End Sub

    ''' <summary>
    ''' Each size item carries its format in Tag so imageSizePopupHandler can read the size back
    ''' from the sender; exactly one item ends up checked.
    ''' </summary>
    Private Sub setPreviewImagesMenuItems()
        mnuPreviewL.Tag = formats.LARGE
        mnuPreviewM.Tag = formats.MEDIUM
        mnuPreviewS.Tag = formats.SMALL
        mnuPreviewL.Checked = previewSize = formats.LARGE
        mnuPreviewS.Checked = previewSize = formats.SMALL
        mnuPreviewM.Checked = previewSize = formats.MEDIUM
    End Sub

    Private Sub imageSizePopupHandler(sender As Object, e As EventArgs)
        Dim oldSize As formats = previewSize
        ' Tag holds a formats value and goes through Integer back to the enum.
        Dim selectedSize As formats = CType(CInt(CType(sender, ToolStripMenuItem).Tag), formats)
        previewSize = selectedSize
        My.Settings.preview_size = selectedSize
        setPreviewImagesMenuItems()
        ' Resizes the box first, so bgLoadPreview captures the new box size when a reload follows.
        updateImageDimensions()
        ' The preview is resized to the box when loaded, so only a formats value higher than the
        ' old one triggers a reload at the larger size; otherwise the existing image is scaled.
        If oldSize < previewSize AndAlso Not mapData.currentPhoto Is Nothing Then
            loadPictureToBox(mapData.currentPhoto)
        End If
    End Sub


    Private Sub loadPictureToBox(photo As PhotoInfo)
        ' Skipped while the batch extractor's quick loader is on.
        If Not quickLoaderEnabled Then
            Dim imageFilename As String = photo.FileName
            temperatureIsAvailable = False

            If My.Settings.showPicture Then
                If IO.File.Exists(imageFilename) Then
                    Try
                        ' previewGUID records which photo the preview belongs to, since the load
                        ' ends later on the worker.
                        previewGUID = photo.guid
                        boxPreview.WaitOnLoad = False
                        bgLoadPreview(imageFilename)

                    Catch ex As Exception
                        ' Any failure starting the load, or a missing file, shows the loader
                        ' picture instead.
                        boxPreview.Image = My.Resources.loader2
                    End Try
                Else
                    boxPreview.Image = My.Resources.loader2
                End If
                ' A temperature is only looked up with the menu option on, track integration
                ' enabled and a valid date; a cached value is shown at once, otherwise a lookup
                ' starts without a dialog.
                If mnuShowTemperature.Checked And My.Settings.gpx_track_integration_enabled AndAlso photo.hasValidDate Then
                    If photo.hasTemperature Then
                        previewTemperature = photo.getTemperature
                        temperatureIsAvailable = True
                        boxPreview.Invalidate()
                    Else
                        requestPictureTemperature(photo, False)
                    End If
                End If
            Else
                boxPreview.Visible = False
            End If
        Else
            Debug.print("Skipping displaying of the picture in the preview box")
        End If
    End Sub
    '
    '   BASIC. Opening of the image. 
    '

    Private pendingPreviewFile As String

    Private Sub bgLoadPreview(imageFilename As String)
        Debug.print(String.Format("Request to load an image file: {0}", imageFilename))
        ' A request that arrives while a load is running is kept and started once that load ends.
        If Not bgImageLoader.IsBusy Then
            ' The box size is copied on the UI thread, since the worker reads boxPreviewDimensions
            ' and must not touch the control.
            boxPreviewDimensions = New Size(boxPreview.Width, boxPreview.Height)
            bgImageLoader.RunWorkerAsync(imageFilename)
        Else
            ' Only the newest request is kept: clicking A, B and C fast loads A, then C; B is
            ' overwritten and never loaded.
            pendingPreviewFile = imageFilename
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The full image is disposed after the resize, which also releases
    ''' the file lock that Image.FromFile holds; an exception goes to e.Error for the completed
    ''' handler.
    ''' </summary>
    Private Sub bgImageLoader_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgImageLoader.DoWork
        Dim mImage = Image.FromFile(CType(e.Argument, String))
        Dim newPreview As Image = ImageTools.ResizeImage(mImage, boxPreviewDimensions, True)
        mImage.Dispose()

        e.Result = newPreview
    End Sub

    Private Sub bgImageLoader_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgImageLoader.RunWorkerCompleted
        ' IsBusy is already False here, so the pending file starts right away; the finished result
        ' belongs to an older request and is disposed, not shown.
        If pendingPreviewFile IsNot Nothing Then
            Dim nextFile As String = pendingPreviewFile
            pendingPreviewFile = Nothing
            If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then CType(e.Result, Image).Dispose()
            bgLoadPreview(nextFile)
            Return
        End If
        ' On an error or empty result the old preview stays as it was.
        If e.Error Is Nothing AndAlso e.Result IsNot Nothing Then
            Dim newPreview As Image = CType(e.Result, Image)
            boxPreview.Image = newPreview
            updateImageDimensions()
            boxPreview.Visible = True
        End If
    End Sub

    Private Sub requestPictureTemperature(mPhoto As PhotoInfo, allowDialogBox As Boolean)
        ' Unlike the preview, a request made while a lookup runs is dropped, not queued.
        If (Not bgTemperatureLookup.IsBusy) Then
            Dim filename = getMatchingGpxTrackFile(mPhoto, allowDialogBox) 'get the filename of the correct trackfile to use
            If filename IsNot Nothing Then 'If there is a track file...
                ' The Exif time is local time; without a time zone for it no lookup starts,
                ' because the track needs a UTC time to match.
                Dim timeZone = TimeService.getTimeZone(mPhoto.exifDate) 'get the timeZone of this picture
                If timeZone IsNot Nothing Then
                    Dim localTime As DateTime = mPhoto.exifDate
                    ' The worker reads these fields, so they must all be set before
                    ' RunWorkerAsync; the GUID lets the result be matched to its photo.
                    temperatureFinderUtcDate = convertToUTC(localTime, timeZone)

                    temperatureFinderPosition = mPhoto.getLocation

                    temperatureFinderFilename = filename
                    temperatureFinderGUID = mPhoto.guid
                    showTemperatureDialog = allowDialogBox
                    bgTemperatureLookup.RunWorkerAsync()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the box to a fixed height for the chosen size and derives the width from the image
    ''' ratio: a 4000 x 3000 image at MEDIUM gives 300 high and 300 * 4000 / 3000 = 400 wide. The
    ''' height check avoids dividing by zero, and any exception hides the box.
    ''' </summary>
    Private Sub updateImageDimensions()
        Try
            Dim tmpImage = boxPreview.Image
            If tmpImage IsNot Nothing Then
                Select Case previewSize
                    Case formats.LARGE
                        boxPreview.Height = 500
                    Case formats.MEDIUM
                        boxPreview.Height = 300
                    Case formats.SMALL
                        boxPreview.Height = 150
                End Select
                If tmpImage.Height > 0 Then
                    boxPreview.Width = CInt(boxPreview.Height * tmpImage.Width / tmpImage.Height)
                    boxPreview.Image = tmpImage
                    validateBoxBoundaries(boxPreview)
                    boxPreview.Visible = True
                    boxPreview.Invalidate()
                End If
            Else
                Debug.print("image is nothing")
            End If
        Catch ex As Exception
            boxPreview.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Only vertical distance counts: y values 100 and 108 give True, 100 and 110 give False; x is
    ''' ignored.
    ''' </summary>
    Private Function aboveLine(cursorPosition As Point, linePosition As Point) As Boolean
        If Math.Max(cursorPosition.Y, linePosition.Y) - Math.Min(cursorPosition.Y, linePosition.Y) < 10 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub imgPreview_DoubleClick(sender As Object, e As System.EventArgs) Handles boxPreview.DoubleClick, mnuOpenInImageViewer.Click
        Try
            ' UseShellExecute opens the file with the program the system links to its type; a
            ' missing file or no linked program ends in the message.
            Dim psI As New System.Diagnostics.ProcessStartInfo() With {
                .FileName = mapData.currentFile,
                .UseShellExecute = True
            }
            Process.Start(psI)
        Catch ex As Exception
            MsgBox("Error while loading this image", MsgBoxStyle.Exclamation, "Image was not found")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps a box inside the map, below the menu bar and above the status bar. The maximum checks
    ''' run last, so a box larger than the map is pushed by them; a 300 wide box at left 600 on an
    ''' 800 wide map moves to 500.
    ''' </summary>
    Private Sub validateBoxBoundaries(ctrl As PictureBox)
        If ctrl.Left < 0 Then
            ctrl.Left = 0
        End If
        If ctrl.Top < menubar.Height Then

            ctrl.Top = menubar.Height
        End If

        If ctrl.Left > GMapControl1.Width - ctrl.Width Then
            ctrl.Left = GMapControl1.Width - ctrl.Width

        End If
        If ctrl.Top > GMapControl1.Height - ctrl.Height - statusbar.Height Then
            ctrl.Top = GMapControl1.Height - ctrl.Height - statusbar.Height

        End If
    End Sub

    Private Sub imgPreview_MouseDown(sender As Object, e As MouseEventArgs) Handles boxPreview.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                ' Same shared drag fields as the direction arrow. A right click sets
                ' previewboxWasDragged and enables the temperature item before the menu opens.
                previewboxWasDragged = False
                mouseClicked = True
                dragPoint = New System.Drawing.Point(e.X, e.Y)
            Case Windows.Forms.MouseButtons.Right
                previewboxWasDragged = True
                mnuShowTemperature.Enabled = True
                mnuPreviewPopup.Show(boxPreview, e.Location)
        End Select
    End Sub

    Private Sub cmdRotateLeft_Click(sender As System.Object, e As System.EventArgs) Handles cmdRotateLeft.Click
        rotateBoxPreview(False)
    End Sub

    Private Sub cmdRotateRight_Click(sender As System.Object, e As System.EventArgs) Handles cmdRotateRight.Click
        rotateBoxPreview(True)
    End Sub

    ''' <summary>
    ''' Width and height are swapped so the box keeps the rotated image's ratio, then clamped
    ''' because the new size can cross the map edges. The image is rotated in place and must not be
    ''' Nothing.
    ''' </summary>
    Private Sub rotateBoxPreview(clockwise As Boolean)
        Dim oldHeight As Integer = boxPreview.Height
        boxPreview.Height = boxPreview.Width
        boxPreview.Width = oldHeight
        If clockwise Then
            boxPreview.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        Else
            boxPreview.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
        End If

        validateBoxBoundaries(boxPreview)
    End Sub

    ''' <summary>
    ''' Clears the drop-down and shows the no-file text, so no stale photo names stay selectable.
    ''' </summary>
    Private Sub disablePhotoNavigator()
        mnuPhotoNavigator.Text = TXT_NO_FILE_LOADED
        mnuPhotoNavigator.DropDownItems.Clear()
        mnuPhotoNavigator.Enabled = False
    End Sub

    ''' <summary>
    ''' Puts the status bar items back to their empty texts and disables them; mnuExif's text is
    ''' reset separately by the caller.
    ''' </summary>
    Private Sub disableExifInfo()
        mnuLocation.Text = NO_LOCATION
        mnuLocation.Enabled = False
        mnuElevation.Text = NO_ELEVATION
        mnuElevation.Enabled = False
        mnuDirection.Enabled = False
        mnuDirection.Text = NO_DIRECTION
        mnuExif.Enabled = False

    End Sub

    Public Sub closeAllToolsExcept(formToClose As Form)
        Dim allowedForms() As Form = {myMeasuringForm, polygonProcessor}
        For Each openForm As Form In allowedForms
        Next
    End Sub

    ''' <summary>
    ''' An empty string stands for no reference photo.
    ''' </summary>
    Public Function passSelectedReference() As String
        If currentReference Is Nothing Then
            Return String.Empty
        Else
            Return currentReference.guid
        End If
    End Function

    ''' <summary>
    ''' Closes the tool forms first, then resets the reference and flags, empties mapData and
    ''' removes the markers before the status bar and boxes are reset, so no GUI part still points
    ''' at a removed photo.
    ''' </summary>
    Public Sub closeAllOpenFiles(Optional forceClose As Boolean = False)
        closeMeasuringForm()
        closePolygonForm()
        horizonVisible = False
        horizonGUID = ""
        mnuCloseAllPhotos.Enabled = False
        dynamicCardIsLoaded = False
        currentReference = Nothing
        clearWarning()
        clearAllPhotos()
        mapData.currentPhoto = Nothing
        If forceClose Then
            OSM.DeleteAllMarkers()
        Else
            OSM.DeleteAllMarkers()
        End If

        mnuExif.Text = "View Exif"
        disableExifInfo()
        Debug.print("Disabling preview image")
        boxPreview.Visible = False
        ' The preview image is disposed so the bitmap's memory is freed; GC.Collect then reclaims
        ' what the closed photos held.
        If Not (boxPreview.Image Is Nothing) Then
            boxPreview.Image.Dispose()
            boxPreview.Invalidate()
        End If

        boxDirection.Visible = False
        GC.Collect()
        repeatLastTimeLine()
        ' The track, FOV, sun beam and timeline overlays refer to the closed photos and are
        ' removed from the map.
        OSM.deleteTrackData()
        OSM.hideFOV()
        OSM.hideSunBeam()
        OSM.hideTimeLine()
        ' With no photos left this sets the virtual list size to 0 and the navigator to the
        ' no-file text.
        updatePhotoNavigatorMenu(True)
    End Sub

End Class
