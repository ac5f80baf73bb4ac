' Handles the settings dialog's events. The OK handler runs every validate function and, only when
' all pass, copies each control's state into My.Settings, updates the per-user App Paths registry
' entry and the shell extensions, and saves. Field edits revalidate as the user types, and they
' set fovSettingChangedetected only once formIsLoaded is True, which happens in Shown, so values
' filled in at load are not counted. A search box rebuilds lstOptions from the tab pages whose
' controls' text contains the term. The database region drives the photo database through
' mPhotoDatabase and the GPX database through gpxDatabase, refreshing a summary after each action,
' and some handlers call others directly with Nothing arguments to reuse their refresh logic.
Imports Microsoft.Win32

Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

#Region "events"
    '---------------------------------------------------------------
    ' Actively check if all values a properly set before submitting
    ' anything
    '---------------------------------------------------------------
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        EP.Clear()
        ' VB's And does not short-circuit, so all seven validators run on every click even after
        ' one fails. With AndAlso, a failing early field would leave later fields unchecked.
        ' Nothing is written unless every one returns True.
        If validateHomeLocation() = True And validateShellText() = True And validateCropFactor() = True And validateTimeZoneInfo() = True And validateDefaultDirection() = True And validateDatabase() = True And validateTrackDatabase() = True Then

            'save all other settings to app

            With My.Settings
                ' Double.Parse and CDbl further down throw on text they cannot read, so these
                ' assignments run only inside the branch where every validator returned True.
                .advanced_high_res_coordinates = chkHighResolutionCoordinates.Checked
                .defaultTimeZone = cbDefaultTimeZone.Text
                .signalViewerCompleted = chkPlayCycleSound.Checked
                My.Settings.unit_celcius = optCelcius.Checked
                .loadAllGpxTracks = cbShowAllTracks.Checked

                ' Each checked option overwrites the stored mode with 0, 1 or 2. If none is
                ' checked, the previous value stays.
                If optWindowsTimeZone.Checked Then .timeZoneMode = 0
                If optAskTimeZone.Checked Then .timeZoneMode = 1
                If optAssumeTimeZone.Checked Then .timeZoneMode = 2

                ' An empty direction box is stored as the marker -1 rather than parsed. Any other
                ' text is parsed with the current culture, so "90" gives 90.
                If inpDefaultDirection.Text = String.Empty Then
                    My.Settings.defaultDirection = -1
                Else
                    My.Settings.defaultDirection = Double.Parse(inpDefaultDirection.Text)
                End If


                ' The flag is saved and the App Paths key is written or removed in the same step,
                ' so the stored setting and the registry agree after every successful OK.
                My.Settings.registerApplicationPath = chkRegisterPath.Checked
                If chkRegisterPath.Checked = True Then
                    registerApplicationPath()
                Else
                    unRegisterApplicationPath()
                End If

                My.Settings.useGoogleMaps = isGoogleMapsActivated()
                My.Settings.allowFileOperations = chkAllowFileOperations.Checked
                My.Settings.baseGpxFolderDatabase = inpBaseTrackFolderForDatabase.Text
                My.Settings.useTrackDatabase = chkEnableTrackDatabase.Checked
                My.Settings.alwaysReadThumbnail = chkAlwaysShowThumbnail.Checked
                My.Settings.decodeDIJ = chkDecodeDIJ.Checked
                My.Settings.encodingCsv = cmbCsvEncoding.Text
                My.Settings.encodingGpx = cmbGpxEncoding.Text
                My.Settings.encodingHtml = cmbHtmlEncoding.Text
                My.Settings.encodingKml = cmbKmlEncoding.Text
                My.Settings.usePhotoExplorerThumbnails = chkUsePhotoExplorerThumbnails.Checked

                ' save database settings
                My.Settings.databaseEnable = chkUseDatabase.Checked
                My.Settings.photodatabase_root = inpPhotoRootFolder.Text
                My.Settings.monitorLastDatabaseScan = chkWarnDatabase.Checked

                'Other settings
                .warnLongActionCompleted = chkWarnActionCompleted.Checked

                ' GPS settings
                'Home location
                .homeLatitude = Double.Parse(inpLatitude.Text)
                .homeLongitude = Double.Parse(inpLongitude.Text)
                .useTime = chkUseGPXtime.Checked

                ' As with the other option groups, each checked button overwrites the value, so if
                ' several were checked the last test wins.
                If optDeg1.Checked Then .GPS_Format = enumFormatLatLng.decimals
                If optDeg2.Checked Then .GPS_Format = enumFormatLatLng.degrees
                If optDeg3.Checked Then .GPS_Format = enumFormatLatLng.minutes

                If optFeet.Checked Then .elevationInMeter = False
                If optMeter.Checked Then .elevationInMeter = True


                'exif pic using
                .showPicture = chkShowPic.Checked
                .chkNoZeroLatLng = chkNoZeroLatLng.Checked
                .IgnoreInvalidExif = cbIgnoreInvalidGPS.Checked
                .DefaultLatReference = cmbLatRef.Text
                .DefaultLngReference = cmbLngRef.Text

                'CSV settings
                .csvUsesRelativePaths = chkCSVusesRelativePaths.Checked
                .csvIncludeHeaders = chkIncludeHeaders.Checked
                .defaultZoom = trkZoom.Value
                .showDirection = chkShowDirectionPointer.Checked

                If optDirectionFormat1.Checked = True Then
                    .DIRECTION_Format = 1
                Else
                    .DIRECTION_Format = 0
                End If

                'Google maps page
                If chkKeepCurrent.Checked Then My.Settings.googleMaps_addingMode = 0
                ' The assignments run in order 0 to 3, so if more than one box is checked the
                ' highest-numbered mode is stored.
                If chkRecenterNew.Checked Then My.Settings.googleMaps_addingMode = 1
                If chkRecenterAll.Checked Then My.Settings.googleMaps_addingMode = 2
                If chkRecenterNewZoom.Checked Then My.Settings.googleMaps_addingMode = 3

                'set correct option button
                Select Case My.Settings.googleMaps_addingMode
                    ' The saved mode is written back to the controls. Modes 0 to 2 re-check their
                    ' own box, while mode 3 leaves the boxes as they are.
                    Case 0 : chkKeepCurrent.Checked = True
                    Case 1 : chkRecenterNew.Checked = True
                    Case 2 : chkRecenterAll.Checked = True
                End Select

                'advanced settings
                My.Settings.cropFactor = CDbl(inpCropFactor.Text)
                ' The auto option is tested last, so it wins over the other two if several are
                ' checked: database gives 1, fixed crop gives 2 and auto gives 0.
                If cbUseDatabaseFov.Checked Then My.Settings.FOV_calculation_method = 1
                If cbUseFixedCrop.Checked Then My.Settings.FOV_calculation_method = 2
                If cbAutoFOV.Checked Then My.Settings.FOV_calculation_method = 0
                My.Settings.FOV_auto_show = chkAutoShowFOV.Checked

                ' True if the stored method differs from its value when the form opened, or if an
                ' edit or the camera database dialog set fovSettingChangedetected. For example,
                ' opening with 0 and saving with fixed crop gives 2 <> 0, so the result is True
                ' even with no text edits.
                fovSettingsWereChanged = (initialFovSetting <> My.Settings.FOV_calculation_method) Or fovSettingChangedetected

                My.Settings.gpxScanSubdirectories = chkIncludeSubDirectories.Checked
                .unit_metric = optMetric.Checked
                .exportGPXasWayPoints = optWayPoints.Checked
                ' Writes the relative-path value just stored back into its checkbox, so the box
                ' shows what was saved.
                chkCSVusesRelativePaths.Checked = .csvUsesRelativePaths
                .csvMaxCompatible = chkCompatibleGoogleMaps.Checked

                .kmlBugFix = chkJPGlowerCase.Checked


                .general_shell_text = inpShellText.Text

                .general_use_shell_context = chkShellIntegration.Checked
                .general_shell_text = inpShellText.Text

                .gui_keep_recent_files = chkUseRecentlyUsedFiles.Checked
                .autoUpdates = chkUpdateChecker.Checked

                .gpx_track_integration_enabled = chkEnableTrackIntegration.Checked
                .gpx_track_directory = inpBaseTrackFolder.Text
                .trackNaming = inpTrackNaming.Text
                .gpx_track_in_picture_directory = chkTracksInPhotoDirectory.Checked

                .general_use_shell_context = chkShellIntegration.Checked

                ' The extension list comes from Tools.getShellExtensions. When integration is on,
                ' all extensions are disabled first and then enabled, so the enable step runs from
                ' a cleared state with the current list on every OK.
                Dim shell As New ShellIntegration("PGE")
                shell.extensions = Tools.getShellExtensions()
                If chkShellIntegration.Checked Then
                    shell.disableAllShellExtensions()
                    shell.enableAllShellExtensions()
                Else
                    shell.disableAllShellExtensions()
                End If

                ' clear recent file list
                If .gui_keep_recent_files = False Then
                    ' Turning off recent files also empties the stored list, so old entries do not
                    ' come back if the option is turned on again.
                    .recentFileList = String.Empty
                End If

                ' initialMapType and originalMapFeatureState hold the values from when the form
                ' opened. A difference only produces a message; the new value is saved anyway.
                If .selectedMapType <> initialMapType Then Tools.showMessage("You have changed your default map type. This setting won't take effect before you close all opened photos")
                ' Remembers which options page is shown in lstOptions before the settings are
                ' written out.
                previousSetting = lstOptions.Text
                .Save()

            End With

            If originalMapFeatureState <> My.Settings.disableMapFeatures Then
                Tools.showMessage("Some of the settings will only have effect after a restart of the program.")
            End If

            ' DialogResult is set only on success, which closes the modal form. After a failure
            ' the form stays open for corrections.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Else
            ' Clearing the search box fires its TextChanged handler, so doSearch runs with an
            ' empty term and lists the tab pages again. This lets the user reach whichever page
            ' holds the invalid field.
            inpSearchOption.Text = String.Empty
            lstOptions.Refresh()

            Tools.showMessage("One or more settings are invalid. Please review all settings and retry")
        End If
    End Sub

    ''' <summary>
    ''' Writes the executable's full path as the default value of the per-user App Paths key, which
    ''' lets Windows start the program by name. Any exception is caught and ignored, so a registry
    ''' failure never stops the rest of the save.
    ''' </summary>
    Private Sub registerApplicationPath()
        Try
            Using key As RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\App Paths\PGE.exe")
                key.SetValue(String.Empty, Application.ExecutablePath)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes the key together with any subkeys. If the key is absent or cannot be removed, the
    ''' exception is swallowed and nothing is reported.
    ''' </summary>
    Private Sub unRegisterApplicationPath()
        Try
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Windows\CurrentVersion\App Paths\PGE.exe")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdSetCVSfields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetCVSfields.Click
        Using frm As New frmCSVfields()
            ' The fields dialog receives the compatibility checkbox's current state rather than
            ' the saved setting, so it reflects unsaved changes on this form.
            frm.MaximizeCompatibility = chkCompatibleGoogleMaps.Checked
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub chkCompatibleGoogleMaps_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignored until formIsLoaded, so filling the controls at load does not prompt. Checking
        ' the option forces headers on and locks that box, and it writes the latitude and
        ' longitude CSV fields straight into My.Settings, outside the OK path.
        If formIsLoaded Then
            If chkCompatibleGoogleMaps.Checked Then
                chkIncludeHeaders.Enabled = False
                If chkIncludeHeaders.Checked = False Then
                    chkIncludeHeaders.Checked = True
                    Tools.showMessage("You have checked the option 'Maximize compatibility with Google Maps'. As a result the CSV file MUST include the CSV headers. This option was just activated automatically.")
                End If

                'in case of incompatible CSV, we need to activate those lat/lng fields again
                My.Settings.csvField_Latitude = True
                My.Settings.csvField_Longitude = True
            Else
                chkIncludeHeaders.Enabled = True
            End If
        End If
    End Sub

    Private Sub chkJPGlowerCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If formIsLoaded Then
            If chkJPGlowerCase.Checked = False Then
                ' Unchecking asks for confirmation. Any answer but Yes, including Cancel (the
                ' default button) or closing the box, puts the check back. Re-checking fires this
                ' handler again with Checked True, so it does not prompt twice.
                Dim mResult As MsgBoxResult = MsgBox("Some versions of Google Earth have a bug which prevents them from displaying certain JPG images correctly. This bug occurs when the file extension of a certain JPG image is written in capital letters/uppercase (.JPG). For some reason Google Earth won't recognize these files as JPG images." & vbCrLf & vbCrLf & "Photo GPS Extract can prevent this bug from happening by automatically renaming the extensions to their lowercase equivalents: JPG becomes jpg. This renaming process will only happen inside the KML files, the physical files on your disk won't be altered in any way." & vbCrLf & vbCrLf & "It is highy recommended to leave this option activated. Are you sure you want to disable this automatic renaming?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Disable this option?")

                If mResult <> MsgBoxResult.Yes Then
                    chkJPGlowerCase.Checked = True
                End If
            End If
        End If
    End Sub

    Private Sub cmdResetShellText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResetShellText.Click
        inpShellText.Text = "Show GPS location on a map"
    End Sub

    Private Sub cmdBrowseTracks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseTracks.Click
        With dlgBrowser

            ' dlgBrowser is shared with the photo root browser, so a Description or
            ' ShowNewFolderButton set there also applies here. An existing folder is preselected;
            ' otherwise the dialog keeps its last path.
            If IO.Directory.Exists(inpBaseTrackFolder.Text) Then
                .SelectedPath = inpBaseTrackFolder.Text
            End If

            ' Any result other than Cancel counts as a choice, and the path is checked for
            ' existence again before it is used.
            If .ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                If System.IO.Directory.Exists(.SelectedPath) Then
                    inpBaseTrackFolder.Text = .SelectedPath
                    ' The trailing separator is needed because doSimulation joins the folder and
                    ' the naming pattern without one.
                    If Microsoft.VisualBasic.Right(inpBaseTrackFolder.Text, 1) <> IO.Path.DirectorySeparatorChar Then inpBaseTrackFolder.Text = inpBaseTrackFolder.Text & IO.Path.DirectorySeparatorChar
                    doSimulation()
                Else
                    Debug.addLine("Invalid path checked")
                    Tools.showMessage("The path you specified doesn't exist!")
                End If
            End If
        End With
    End Sub

    Private Sub chkEnableTrackIntegration_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableTrackIntegration.CheckedChanged
        ' Browsing and the naming pattern are enabled only while track integration is on.
        cmdBrowseTracks.Enabled = chkEnableTrackIntegration.Checked
        inpTrackNaming.Enabled = chkEnableTrackIntegration.Checked
    End Sub

    ''' <summary>
    ''' Builds a preview of the track file path and shows it in lblSimulation. The folder part is
    ''' the base folder, or a fixed folder when tracks go beside the photos. The naming pattern
    ''' follows, with its date tokens replaced from the current time.
    ''' </summary>
    Private Sub doSimulation()
        Dim mTime As DateTime = Now
        Dim mResult As String = String.Empty
        If chkTracksInPhotoDirectory.Checked Then
            mResult = "D:\simulation\" & inpTrackNaming.Text
        Else
            mResult = inpBaseTrackFolder.Text & inpTrackNaming.Text
        End If

        ' The % prefix makes d and M single custom specifiers with no leading zero, while dd and
        ' MM pad to two digits. For example, on day 5 of month 3, "{DD}-{M}" becomes "05-3". No
        ' token is a substring of another, so the order of replacements does not matter.
        mResult = mResult.Replace("{D}", String.Format("{0:%d}", mTime))
        mResult = mResult.Replace("{DD}", String.Format("{0:dd}", mTime))
        mResult = mResult.Replace("{M}", String.Format("{0:%M}", mTime))
        mResult = mResult.Replace("{MM}", String.Format("{0:MM}", mTime))
        mResult = mResult.Replace("{YY}", String.Format("{0:yy}", mTime))
        mResult = mResult.Replace("{YYYY}", String.Format("{0:yyyy}", mTime))
        lblSimulation.Text = mResult
    End Sub

    Private Sub txtTrackNaming_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inpTrackNaming.TextChanged
        doSimulation()
    End Sub

    Private Sub chkTracksInPhotoDirectory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTracksInPhotoDirectory.CheckedChanged
        ' Tracks stored beside the photos need no base folder, so browsing is disabled. The track
        ' database needs one central folder, so it is switched off with a message if it was on.
        cmdBrowseTracks.Enabled = chkTracksInPhotoDirectory.Checked = False
        doSimulation()

        If chkTracksInPhotoDirectory.Checked Then
            If chkEnableTrackDatabase.Checked Then
                chkEnableTrackDatabase.Checked = False
                showCentralizedTrackMessage()
            End If
        End If

    End Sub

    Private Sub showCentralizedTrackMessage()
        Tools.showMessage("You can only use the GPX track database when you are using a centralized folder with all GPX files.")
    End Sub

    Private Sub trkZoom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkZoom.ValueChanged
        lblZoom.Text = String.Format("Default zoom set to {0}", trkZoom.Value)
    End Sub

    Private Sub cbUseData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUseData.CheckedChanged
        ' Both default reference boxes follow cbUseData.
        cmbLatRef.Enabled = cbUseData.Checked
        cmbLngRef.Enabled = cbUseData.Checked
    End Sub

    Private Sub cmdResetHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResetHome.Click
        ' Restores a fixed default home location as text. Setting Text fires the latitude and
        ' longitude handlers, which revalidate it.
        inpLatitude.Text = "51.5085300"
        inpLongitude.Text = "-0.1257400"
    End Sub

    Private Sub inpShellText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inpShellText.TextChanged, inpShellText.LostFocus
        ' Runs on every keystroke and again when the box loses focus, as well as when shell
        ' integration is toggled.
        validateShellText()
    End Sub

    Private Sub inpLatitude_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inpLatitude.TextChanged
        Dim lat As Double
        ' Accepts only text that parses with the current culture and lies in the closed range -90
        ' to 90. For example, "-90" passes, while "91" and "abc" both get the range message.
        If Double.TryParse(inpLatitude.Text, lat) AndAlso (lat >= -90 AndAlso lat <= 90) Then
            EP.SetError(inpLatitude, String.Empty)
        Else
            EP.SetError(inpLatitude, "Please select a latitude between -90 and +90")
        End If
    End Sub

    Private Sub inpLongitude_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inpLongitude.TextChanged
        Dim lat As Double
        ' The same check over the closed range -180 to 180: "180" passes, "180.1" fails.
        If Double.TryParse(inpLongitude.Text, lat) AndAlso (lat >= -180 AndAlso lat <= 180) Then
            EP.SetError(inpLongitude, String.Empty)
        Else
            EP.SetError(inpLongitude, "Please select a latitude between -180 and +180")
        End If
    End Sub

    Private Sub cmdDatabase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDatabase.Click
        Using frmTmp As New frmCameraDatabase()
            frmTmp.ShowDialog()
            ' The FOV change flag is set whenever the camera database dialog closes, whatever was
            ' done in it, so cmdOk_Click treats the FOV settings as changed.
            fovSettingChangedetected = True
        End Using
    End Sub

    Private Sub exifTesterCallBack(ByVal success As Boolean, ByVal guid As String, ByVal message As String)
        ' May be called from another thread. In that case the method re-enters itself on the
        ' form's thread through Invoke with the same arguments, and Invoke blocks until that call
        ' finishes, so the messages always appear on the thread that owns the form.
        If InvokeRequired Then
            Dim d As New Action(Of Boolean, String, String)(AddressOf exifTesterCallBack)
            Me.Invoke(d, New Object() {success, guid, message})
        Else
            If success = True Then
                Tools.showMessage(String.Format("The used version of ExifTool Is: {0}", message))
            Else
                Tools.showMessage(String.Format("An error occured while contacting ExifTool: {0}", message))
            End If
        End If
    End Sub

    Private Sub inpDefaultDirection_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        validateDefaultDirection()
    End Sub

    Private Sub inpCropFactor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inpCropFactor.TextChanged, inpCropFactor.LostFocus
        ' Revalidates on each keystroke and on loss of focus. After load, any event here marks the
        ' FOV settings as changed, even if the text ends up as before.
        validateCropFactor()
        If formIsLoaded Then fovSettingChangedetected = True
    End Sub

    Private Sub chkShellIntegration_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShellIntegration.CheckedChanged
        validateShellText()
    End Sub

    Private Sub frmSettings_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' formIsLoaded becomes True only when the form is first shown, after the controls have
        ' been filled, so the guarded handlers ignore those programmatic changes.
        formIsLoaded = True

        'set "cancel" as selected button to solve a small UI glitch
        cmdCancel.Select()
    End Sub

    Private Sub inpDefaultDirection_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inpDefaultDirection.TextChanged
        ' Any edit after load marks the FOV settings as changed for cmdOk_Click.
        If formIsLoaded Then fovSettingChangedetected = True
    End Sub

#Region "database"
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        showDatabaseRootFolderBrowser()
    End Sub

    ''' <summary>
    ''' Returns True only when a folder was accepted. Picking a different folder while one was
    ''' already set asks first and deletes the current database on Yes; No or Cancel returns False
    ''' and keeps the old folder. Picking the same folder, or setting one for the first time, skips
    ''' the prompt.
    ''' </summary>
    Private Function showDatabaseRootFolderBrowser() As Boolean
        ' Captured before the dialog so that an empty old value can be told apart from a
        ' replacement, which is the only case that deletes the database.
        Dim OldFolder As String = inpPhotoRootFolder.Text

        With dlgBrowser
            If IO.Directory.Exists(inpPhotoRootFolder.Text) Then .SelectedPath = inpPhotoRootFolder.Text
            .ShowNewFolderButton = True
            .Description = "Set the root folder that contains all of your photos."

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If .SelectedPath <> inpPhotoRootFolder.Text Then
                    If OldFolder <> String.Empty Then
                        'if path was changed: ask warning if database must be deleted first
                        Dim result As Long = MsgBox("You have changed the location of the photo root folder. This action will delete your existing database. Are you sure you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3)

                        If result = MsgBoxResult.Yes Then
                            'delete current database
                            deleteDatabase()
                        Else
                            Return False
                        End If
                    End If
                End If

                'set selected folder
                inpPhotoRootFolder.Text = .SelectedPath
                Return True
            Else
                Return False
            End If
        End With
    End Function

    Private Sub deleteDatabase()
        ' After deleting through mPhotoDatabase, the warning checkbox handler is called directly
        ' with Nothing arguments to rerun checkDatabaseWarning, and the summary is refreshed.
        mPhotoDatabase.deleteDatabase()
        chkWarnDatabase_CheckedChanged(Nothing, Nothing)
        showDatabaseSummary()
    End Sub

    Private Sub showWarningColor(ByVal ctrl As Control, ByVal warningActive As Boolean)
        If warningActive Then
            ' The warning state uses OrangeRed. The normal state copies chkUseRecentlyUsedFiles'
            ' background instead of a fixed color, so it matches the surrounding controls.
            ctrl.BackColor = Color.OrangeRed
        Else
            ctrl.BackColor = chkUseRecentlyUsedFiles.BackColor
        End If
    End Sub

    Private Sub cbIgnoreInvalidGPS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIgnoreInvalidGPS.CheckedChanged
        cmbLatRef.Enabled = cbUseData.Checked
        cmbLngRef.Enabled = cbUseData.Checked

        ' The checkbox is highlighted while it is unchecked.
        showWarningColor(cbIgnoreInvalidGPS, cbIgnoreInvalidGPS.Checked = False)
    End Sub

    Private Sub cbUseDatabaseFov_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUseDatabaseFov.CheckedChanged
        showWarningColor(cbUseDatabaseFov, cbUseDatabaseFov.Checked = False)
    End Sub

    Private Sub cmdSetToCurrentMapCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetToCurrentMapCenter.Click
        ' getMapCenterCoordinates is invoked once for each coordinate. ToString uses the current
        ' culture, the same culture that TryParse and Double.Parse use for these boxes.
        inpLatitude.Text = getMapCenterCoordinates.Invoke().latitude.ToString
        inpLongitude.Text = getMapCenterCoordinates.Invoke().longitude.ToString
    End Sub

    Private Sub mnuDeleteDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteDatabase.Click
        ' Cancel is the default button, so pressing Enter does not delete anything.
        Dim mResult As MsgBoxResult = MsgBox("Are you sure you want to delete the complete photo database?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Delete database?")

        If mResult = MsgBoxResult.Yes Then
            Try
                deleteDatabase()
                ' databaseWasDeleted records the deletion for the rest of the form, and the
                ' last-scan time is reset to a fixed early value before the summary and warning
                ' are refreshed. Any exception is shown with its message instead of a success
                ' note.
                databaseWasDeleted = True
                My.Settings.photodatabase_last_scan = New DateTime(1900, 1, 1)
                showDatabaseSummary()
                checkDatabaseWarning()
                Tools.showMessage("The database was deleted")

            Catch ex As Exception
                Tools.showMessage(String.Format("An error occured while deleting the database: {0}", ex.Message))
            End Try
        End If
    End Sub

    Private Sub cmdUpdateDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateDatabase.Click
        ' The root folder is checked before asking, so no import starts on a folder that does not
        ' exist.
        If IO.Directory.Exists(inpPhotoRootFolder.Text) Then
            Dim mResult As MsgBoxResult = MsgBox("Are you sure you want to update the database? This might take a while.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Update database?")

            If mResult = MsgBoxResult.Yes Then
                Using frm As New frmDatabaseImporter(inpPhotoRootFolder.Text)
                    ' The importer is handed this form's mPhotoDatabase object. After it closes,
                    ' the warning and the summary are refreshed.
                    frm.mPhotoDatabase = mPhotoDatabase
                    frm.ShowDialog()
                End Using

                chkWarnDatabase_CheckedChanged(Nothing, Nothing)
                showDatabaseSummary()

            End If
        Else
            MessageBox.Show("The photo folder could not be found. Please configure a valid root folder first.", "Invalid photo folder", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub chkWarnDatabase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWarnDatabase.CheckedChanged
        checkDatabaseWarning()
    End Sub

    Private Sub cmdDeleteIgnores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteIgnores.Click
        If MessageBox.Show("Are you sure you want to delete the scan exclusion list?", "Delete exclusion list", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Only the scan exclusion list is removed, and only after a Yes.
            mPhotoDatabase.deleteExclusionList()
            showDatabaseSummary()
        End If
    End Sub


#End Region

    Private Sub cmdKMLoptions_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKMLoptions.Click
        Using frm As New frmBatchOptions(frmBatchOptions.currentMode.MODE_KML)
            frm.addressResolverActive = True
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub cmdExportHtmlOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportHtmlOptions.Click
        Using frm As New frmExportHTML
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub inpSearchOption_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles inpSearchOption.KeyDown
        ' Pressing Delete clears the box, which reruns the search with an empty term.
        If e.KeyCode = Keys.Delete Then inpSearchOption.Text = String.Empty
    End Sub

    Private Sub inpSearchOption_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inpSearchOption.TextChanged
        doSearch(inpSearchOption.Text)
    End Sub

    ''' <summary>
    ''' Collects every descendant depth-first, each control followed by its own children. For
    ''' example, a tab holding a group box with two checkboxes yields the group box, then the two
    ''' checkboxes.
    ''' </summary>
    Private Function findcontrols(ByVal ctrl As Control) As List(Of Control)
        Dim lstStorage As New List(Of Control)
        For Each i As Control In ctrl.Controls
            lstStorage.Add(i)

            'recursive call
            If i.HasChildren Then lstStorage.AddRange(findcontrols(i))
        Next

        Return lstStorage
    End Function

    ''' <summary>
    ''' Expects the pattern already in upper case, as doSearch supplies it, and returns True if any
    ''' descendant's upper-cased text contains it. An empty pattern matches any page with at least
    ''' one child control.
    ''' </summary>
    Private Function childControlContainsText(ByVal ctrl As Control, ByVal pattern As String) As Boolean
        Dim mResult As Boolean = False
        Dim lstControls As List(Of Control) = findcontrols(ctrl)

        For Each c As Control In lstControls
            If c.Text.ToUpper.Contains(pattern) Then
                mResult = True
            End If
        Next

        Return mResult
    End Function

    Private Sub doSearch(ByVal message As String)
        ' Rebuilds lstOptions from the text of each matching tab page, then restores the previous
        ' selection by text. If that page is no longer listed, the first result is selected. With
        ' no results, the tabs are hidden and a no-results label is shown.
        Dim CurrentOption As String = lstOptions.Text
        lstOptions.Items.Clear()
        message = message.ToUpper.Trim

        For Each tab As TabPage In mTabs.TabPages
            If childControlContainsText(tab, message) Then lstOptions.Items.Add(tab.Text)
        Next

        lstOptions.Text = CurrentOption
        If lstOptions.SelectedIndex = -1 And lstOptions.Items.Count > 0 Then lstOptions.SelectedIndex = 0

        If lstOptions.Items.Count = 0 Then
            'show "no results found"
            inpSearchOption.BackColor = Color.Orange
            lblNoSettingsFound.Visible = True
            mTabs.Visible = False
        Else
            'reset and show
            inpSearchOption.BackColor = DefaultBackColor
            lblNoSettingsFound.Visible = False
            mTabs.Visible = True
        End If

        'safety selection
        inpSearchOption.Select()
    End Sub

    Private Sub cmdClearSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearSearch.Click
        inpSearchOption.Text = String.Empty
    End Sub

    Private Sub optMapLoaderDefaultSpeed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        showWarningColors()
    End Sub

    ''' <summary>
    ''' Returns the first selected index, or -1 when nothing is selected.
    ''' </summary>
    Private Function getSelectedIndex(ByVal lst As ListView) As Integer
        If lst.SelectedIndices.Count > 0 Then
            Return lst.SelectedIndices(0)
        End If

        Return -1
    End Function

    Private Sub lstConfigFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstConfigFiles.SelectedIndexChanged
        Dim selIndex As Integer = getSelectedIndex(lstConfigFiles)
        cmdViewFile.Enabled = (selIndex > -1)
    End Sub

    Private Sub cmdViewFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewFile.Click
        Dim selIndex As Integer = getSelectedIndex(lstConfigFiles)

        If selIndex > -1 Then
            Dim mResult As MsgBoxResult = MsgBox("Are you sure you want to open the selected file? Making incorrect changes can cause Photo GPS Extract to malfunction.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Open Selected File?")

            If mResult = MsgBoxResult.Yes Then
                ' The item text is treated as a file name inside the executable's folder.
                Dim selFile As String = lstConfigFiles.Items(selIndex).Text
                Utilities.openWithNotepad(IO.Path.GetDirectoryName(Application.ExecutablePath) & "\" & selFile)
            End If
        End If
    End Sub

    Private Sub chkUseDatabase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDatabase.CheckedChanged
        ' Turning the database on with no root folder opens the browser. If that returns False the
        ' box is unchecked again, which fires this handler once more with Checked False. The
        ' buttons are updated in both passes.
        If chkUseDatabase.Checked = True Then
            If inpPhotoRootFolder.Text = String.Empty Then
                'ask for location
                If showDatabaseRootFolderBrowser() = False Then
                    chkUseDatabase.Checked = False
                End If
            End If
        End If

        evaluateDatabaseButtons()
    End Sub

    Private Sub evaluateDatabaseButtons()
        ' All three database buttons follow the enable checkbox.
        cmdUpdateDatabase.Enabled = chkUseDatabase.Checked
        cmdDeleteDatabase.Enabled = chkUseDatabase.Checked
        cmdDeleteIgnores.Enabled = chkUseDatabase.Checked
    End Sub
#End Region

    Private Sub chkOnlyUseCoordinates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'change advanced performance options
        If formIsLoaded Then Tools.showMessage("The new setting will only take effect on any new photos you load onto the Google Maps")
    End Sub

    Private Sub cmdUpdateGpxDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateGpxDatabase.Click
        ' The trimmed folder is passed to the importer along with the subfolder option as
        ' currently shown on the form, not the saved one. The summary is refreshed after the
        ' importer closes.
        Dim folder As String = inpBaseTrackFolderForDatabase.Text.Trim

        If IO.Directory.Exists(folder) Then
            Using frm As New frmGpxImporter(folder, chkIncludeSubDirectories.Checked)
                frm.ShowDialog()
                showGpxDatabaseSummary()
            End Using
        Else
            Tools.showMessage("The specified GPX track directory does not exist!")
        End If
    End Sub

    Private Sub cmdFlushDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFlushDatabase.Click
        ' The clear runs on a BackgroundWorker that starts before the modal progress form opens.
        ' The completed handler stores any exception in mEx, which is read once ShowDialog
        ' returns.
        If Tools.askYesNoQuestion("Are you sure you want to delete all existing data from your GPX database? Note: The original GPX files will remain unchanged.", "GPX database") = True Then

            Dim mEx As Exception = Nothing
            Dim bWorker As New System.ComponentModel.BackgroundWorker

            AddHandler bWorker.DoWork, Sub() gpxDatabase.clearDatabase()

            AddHandler bWorker.RunWorkerCompleted, Sub(sender2 As Object, e2 As System.ComponentModel.RunWorkerCompletedEventArgs)
                                                       mEx = e2.Error
                                                   End Sub

            bWorker.RunWorkerAsync()

            Using frm As New frmLongOperation("Clearing database. Please wait ...", bWorker)
                frm.ShowDialog()
            End Using

            If mEx Is Nothing Then
                'resets the database settings
                My.Settings.lastGpxDatabaseUpdate = DateTime.MinValue
                ' My.Settings.Save writes every setting currently held in memory, not just this
                ' reset, and it runs here outside the OK button.
                My.Settings.Save()

                showGpxDatabaseSummary()
                Tools.showMessage("The complete GPX database has been deleted.")
            Else
                Tools.showMessage("An error occured while clearing the database: " & vbCrLf & vbCrLf & mEx.Message)
            End If
        End If
    End Sub

End Class
