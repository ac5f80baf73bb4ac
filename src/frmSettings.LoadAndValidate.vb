' Loads the stored user settings into the options form's controls, checks the entered values
' before they are saved, and keeps a side list of option names tied to tab pages. frmSettings_Load
' runs the per-area load routines in a fixed order, then picks the starting tab. Each validator
' first clears its control's error text and back colour, then sets both again when the value is
' rejected. The side list paints its entries red while the matching tab page has a control with
' error text, so the validators' results show up there. Selecting an entry in the list switches
' the tab control to the page with the same caption.
Imports System.ComponentModel
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO

Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Matches on the page caption, not the control name; the first page whose Text equals the
    ''' given name wins, and Nothing is returned when none matches.
    ''' </summary>
    Function getTabByName(name As String) As TabPage

        For Each t As TabPage In mTabs.TabPages
            If t.Text = name Then
                Return t
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' The page is found by caption, and its controls come from findcontrols; the page counts as
    ''' failing as soon as one control has non-empty error text in EP.
    ''' </summary>
    Private Function tabPageContainsError(name As String) As Boolean
        Dim controls As List(Of Control)

        controls = findcontrols(getTabByName(name))

        For Each c In controls
            If EP.GetError(c) <> String.Empty Then Return True
        Next

        Return False

    End Function

    Private Sub lstOptions_DrawItem(sender As Object, e As DrawItemEventArgs) Handles lstOptions.DrawItem
        ' The background is painted first so the text drawn next sits on top of it.
        e.DrawBackground()

        Dim name As String = lstOptions.Items.Item(e.Index).ToString

        ' Entry text is used as a tab caption, so an entry only turns red when a tab with exactly
        ' that caption holds a control carrying an error.
        If tabPageContainsError(name) Then
            e.Graphics.DrawString(lstOptions.Items.Item(e.Index).ToString, e.Font, Brushes.Red, New PointF(e.Bounds.X, e.Bounds.Y))
        Else
            ' A new brush in the list's own fore colour is made for each draw and disposed by
            ' Using; the shared red brush is a stock one and is not disposed.
            Using myBrush As Brush = New SolidBrush(lstOptions.ForeColor)
                e.Graphics.DrawString(lstOptions.Items.Item(e.Index).ToString, e.Font, myBrush, New PointF(e.Bounds.X, e.Bounds.Y))
            End Using
        End If

        ' Only the selected entry gets the focus rectangle, drawn last over the text.
        If lstOptions.SelectedIndex = e.Index Then
            e.DrawFocusRectangle()
        End If
    End Sub

    Private Sub lstOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstOptions.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, and then the tab is left as it is.
        If lstOptions.SelectedIndex > -1 Then
            'Find the tabpage with the same name as in lstOptions
            Dim selectedPageName As String

            selectedPageName = lstOptions.Text

            ' The loop does not stop at the first match, so if two pages shared a caption the last
            ' one would end up selected.
            For Each t As TabPage In mTabs.TabPages
                If t.Text = selectedPageName Then
                    mTabs.SelectedTab = t
                End If
            Next

            ' Focus goes back to the list so keyboard navigation keeps working after the tab
            ' changes.
            lstOptions.Select()
        End If
    End Sub


    Private Sub showDatabaseSummary()
        Dim sb As StringBuilder
        Dim lastUpdateTime As String

        sb = New StringBuilder

        ' Each AppendLine ends with a line break, so the label shows one fact per line.
        sb.AppendLine("Summary:")
        sb.AppendLine()

        sb.AppendLine("Items in database: " & mPhotoDatabase.getEntryCount)
        sb.AppendLine("Database size: " & mPhotoDatabase.getSizeOnDisc)

        lastUpdateTime = mPhotoDatabase.getLastScanData

        sb.AppendLine("Last indexing: " & lastUpdateTime)
        sb.AppendLine()
        sb.AppendLine("Files Excluded: " & mPhotoDatabase.getIgnoreListCount)

        lblSummary.Text = sb.ToString


    End Sub

    Private Sub checkDatabaseWarning()
        Dim dLastCheckTime As Date

        dLastCheckTime = My.Settings.photodatabase_last_scan

        If chkWarnDatabase.Checked Then
            Dim delta As TimeSpan

            ' The span is the raw tick difference from the last scan to now; a last scan 10 days
            ' ago gives Days = 10 and shows the warning, while 7 days and 20 hours gives Days = 7
            ' and hides it.
            delta = New TimeSpan(DateTime.Now.Ticks - dLastCheckTime.Ticks)

            If delta.Days > 7 Then
                lblLastUpdateWarning.Visible = True
            Else
                lblLastUpdateWarning.Visible = False
            End If
        Else
            ' With the warning option off the label is always hidden, whatever the scan age.
            lblLastUpdateWarning.Visible = False
        End If
    End Sub

    Private Sub loadGeneralSettings()
        chkShellIntegration.Checked = My.Settings.general_use_shell_context
        inpShellText.Text = My.Settings.general_shell_text
        chkUsePhotoExplorerThumbnails.Checked = My.Settings.usePhotoExplorerThumbnails
        chkAlwaysShowThumbnail.Checked = My.Settings.alwaysReadThumbnail

        chkRegisterPath.Checked = My.Settings.registerApplicationPath

        chkUseRecentlyUsedFiles.Checked = My.Settings.gui_keep_recent_files
        chkUpdateChecker.Checked = My.Settings.autoUpdates

        chkWarnActionCompleted.Checked = My.Settings.warnLongActionCompleted
        chkPlayCycleSound.Checked = My.Settings.signalViewerCompleted

    End Sub

    Private Sub loadHomeLocationSettings()
        inpLatitude.Text = My.Settings.homeLatitude.ToString
        inpLongitude.Text = My.Settings.homeLongitude.ToString
    End Sub

    ''' <summary>
    ''' The selected index is written back through ByRef; -1 is passed on when nothing is selected.
    ''' </summary>
    Private Sub saveMarkerComboBox(cmb As ComboBox, ByRef currentOption As Integer)
        currentOption = cmb.SelectedIndex
    End Sub

    Private Sub loadMarkerComboBox(cmb As ComboBox, currentOption As Integer)
        With cmb
            ' Items are appended, so the index order is fixed: 0 select, 1 info window, 2 context
            ' menu, 3 do nothing.
            .Items.Add("Select Photo")
            .Items.Add("Open InfoWindow")
            .Items.Add("Open Context Menu")
            .Items.Add("Do Nothing")

            ' An out-of-range stored value leaves the combo box with no selection instead of
            ' throwing.
            If currentOption > -1 AndAlso currentOption < cmb.Items.Count Then
                .SelectedIndex = currentOption
            End If
        End With
    End Sub

    Private Sub loadGoogleMapsSettings()

        ' The stored map choice is recorded before the radio buttons are set from it.
        originalGoogleMapsSetting = My.Settings.useGoogleMaps

        If My.Settings.useGoogleMaps Then
            cbGoogleMaps.Checked = True
        Else
            cbOSM.Checked = True
        End If
        ' TrackBar.Value throws if the stored zoom lies outside the bar's Minimum and Maximum.
        trkZoom.Value = My.Settings.defaultZoom

        chkShowPic.Checked = My.Settings.showPicture
        chkShowDirectionPointer.Checked = My.Settings.showDirection

        chkAutoShowFOV.Checked = My.Settings.FOV_auto_show

        ' Values other than 0 to 3 leave all four adding-mode boxes as they were.
        Select Case My.Settings.googleMaps_addingMode
            Case 0 : chkKeepCurrent.Checked = True
            Case 1 : chkRecenterNew.Checked = True
            Case 2 : chkRecenterAll.Checked = True
            Case 3 : chkRecenterNewZoom.Checked = True
        End Select
    End Sub

    Private Sub loadFovSettings()

        ' Method 1 selects the database field of view and 2 the fixed crop; any other value, 0
        ' included, falls back to the automatic method.
        Select Case My.Settings.FOV_calculation_method
            Case 1 : cbUseDatabaseFov.Checked = True
            Case 2 : cbUseFixedCrop.Checked = True
            Case Else : cbAutoFOV.Checked = True
        End Select

        inpCropFactor.Text = My.Settings.cropFactor.ToString

        ' -1 means no default direction and is shown as an empty box, the same form
        ' validateDefaultDirection accepts as unset.
        If My.Settings.defaultDirection = -1 Then
            inpDefaultDirection.Text = String.Empty
        Else
            inpDefaultDirection.Text = My.Settings.defaultDirection
        End If
    End Sub

    Private Sub loadUnitSettings()

        If My.Settings.elevationInMeter Then
            optMeter.Checked = True
        Else
            optFeet.Checked = True
        End If

        ' A format not listed here leaves all three coordinate options as they were.
        Select Case My.Settings.GPS_Format
            Case enumFormatLatLng.decimals : optDeg1.Checked = True
            Case enumFormatLatLng.degrees : optDeg2.Checked = True
            Case enumFormatLatLng.minutes : optDeg3.Checked = True
        End Select

        ' Any value other than 1 selects the second direction format.
        If My.Settings.DIRECTION_Format = 1 Then
            optDirectionFormat1.Checked = True
        Else
            optDirectionFormat2.Checked = True
        End If

        If My.Settings.unit_metric Then
            optMetric.Checked = True
        Else
            optImperial.Checked = True
        End If

        If My.Settings.unit_celcius Then
            optCelcius.Checked = True
        Else
            optFarenheit.Checked = True
        End If

    End Sub


    Private Sub loadTimeZoneSettings()

        ' An unknown mode is treated like mode 1, asking for the time zone.
        Select Case My.Settings.timeZoneMode
            Case 0 : optWindowsTimeZone.Checked = True
            Case 1 : optAskTimeZone.Checked = True
            Case 2 : optAssumeTimeZone.Checked = True
            Case Else : optAskTimeZone.Checked = True
        End Select

        loadTimeZones()
    End Sub

    Private Sub loadPhotoDatabaseSettings()
        ' The warning checkbox is set before checkDatabaseWarning runs, because that routine reads
        ' the checkbox state.
        chkWarnDatabase.Checked = My.Settings.monitorLastDatabaseScan
        chkUseDatabase.Checked = My.Settings.databaseEnable
        inpPhotoRootFolder.Text = My.Settings.photodatabase_root

        showDatabaseSummary()
        checkDatabaseWarning()
        evaluateDatabaseButtons()

    End Sub

    Private Sub loadFileExportSettings()

        chkJPGlowerCase.Checked = My.Settings.kmlBugFix

        loadEncodings(cmbCsvEncoding, My.Settings.encodingCsv)
        loadEncodings(cmbGpxEncoding, My.Settings.encodingGpx)
        loadEncodings(cmbHtmlEncoding, My.Settings.encodingHtml)
        loadEncodings(cmbKmlEncoding, My.Settings.encodingKml)

        chkCSVusesRelativePaths.Checked = My.Settings.csvUsesRelativePaths
        chkCompatibleGoogleMaps.Checked = My.Settings.csvMaxCompatible
        chkIncludeHeaders.Checked = My.Settings.csvIncludeHeaders

        If My.Settings.exportGPXasWayPoints Then
            optWayPoints.Checked = True
        Else
            optTrackPoints.Checked = True
        End If

        chkUseGPXtime.Checked = My.Settings.useTime

    End Sub

    Private Sub loadGpxSettings()
        inpBaseTrackFolderForDatabase.Text = My.Settings.baseGpxFolderDatabase
        chkAllowFileOperations.Checked = My.Settings.allowFileOperations
        chkEnableTrackIntegration.Checked = My.Settings.gpx_track_integration_enabled
        chkTracksInPhotoDirectory.Checked = My.Settings.gpx_track_in_picture_directory
        chkEnableTrackDatabase.Checked = My.Settings.useTrackDatabase
        chkIncludeSubDirectories.Checked = My.Settings.gpxScanSubdirectories
        inpBaseTrackFolder.Text = My.Settings.gpx_track_directory
        inpTrackNaming.Text = My.Settings.trackNaming

        ' The two radio buttons are exclusive, so exactly one of them reflects the stored flag.
        If My.Settings.loadAllGpxTracks Then
            cbShowAllTracks.Checked = True
        Else
            cbShowOnlyCurrentTrack.Checked = True
        End If

        ' The summary also refreshes the GPX age warning.
        showGpxDatabaseSummary()
    End Sub

    Private Function getLastIndexingDate() As String
        Dim lastUpdateDate As Date

        lastUpdateDate = My.Settings.lastGpxDatabaseUpdate

        ' Date.MinValue stands for never indexed and is shown as N/A instead of a date.
        If lastUpdateDate = Date.MinValue Then
            Return "N/A"
        End If

        ' Short date and short time follow the current culture, e.g. a date and then a time
        ' separated by one space.
        Return My.Settings.lastGpxDatabaseUpdate.ToShortDateString & " " & My.Settings.lastGpxDatabaseUpdate.ToShortTimeString

    End Function

    Private Sub checkGpxDatabaseWarning()
        Dim dLastCheckTime As Date

        dLastCheckTime = My.Settings.lastGpxDatabaseUpdate

        Dim delta As TimeSpan
        ' Unlike the photo database warning there is no on/off option; a never-indexed database
        ' (Date.MinValue) gives a huge span and always shows the warning.
        delta = New TimeSpan(DateTime.Now.Ticks - dLastCheckTime.Ticks)

        If delta.Days > 7 Then
            lblLastGpxWarning.Visible = True
        Else
            lblLastGpxWarning.Visible = False
        End If


    End Sub

    Private Sub showGpxDatabaseSummary()

        checkGpxDatabaseWarning()

        Dim sb As StringBuilder
        Dim lastUpdateTime As String

        sb = New StringBuilder

        sb.AppendLine("Summary:")
        sb.AppendLine()

        ' The count is of distinct file names in the GPX database, not of rows.
        sb.AppendLine("Items in database: " & gpxDatabase.GetDistinctFilenameCount)

        lastUpdateTime = Me.getLastIndexingDate

        sb.AppendLine("Last indexing: " & lastUpdateTime)


        lblStatus.Text = sb.ToString()


    End Sub

    Private Sub loadAdvancedSettings()
        cbIgnoreInvalidGPS.Checked = My.Settings.IgnoreInvalidExif
        ' The two radio-style boxes are kept opposite to each other.
        cbUseData.Checked = Not cbIgnoreInvalidGPS.Checked

        ' Items are added in a fixed order so index 0 is North or East and index 1 is South or
        ' West.
        cmbLatRef.Items.Add("North")
        cmbLatRef.Items.Add("South")
        cmbLngRef.Items.Add("East")
        cmbLngRef.Items.Add("West")
        ' Any stored text other than North selects South, and any other than East selects West.
        If My.Settings.DefaultLatReference = "North" Then
            cmbLatRef.SelectedIndex = 0
        Else
            cmbLatRef.SelectedIndex = 1
        End If
        If My.Settings.DefaultLngReference = "East" Then
            cmbLngRef.SelectedIndex = 0
        Else
            cmbLngRef.SelectedIndex = 1
        End If

        chkNoZeroLatLng.Checked = My.Settings.chkNoZeroLatLng
        chkDecodeDIJ.Checked = My.Settings.decodeDIJ
        chkHighResolutionCoordinates.Checked = My.Settings.advanced_high_res_coordinates
    End Sub

    Private Sub frmSettings_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+F moves focus to the option search box.
        If e.KeyCode = Keys.F And e.Control Then
            inpSearchOption.Select()
        End If

    End Sub

    Private Sub showWarningColors()

        ' The flag passed is the negation of the box, so each warning colour applies while the box
        ' is unchecked.
        showWarningColor(cbUseDatabaseFov, Not cbUseDatabaseFov.Checked)

        showWarningColor(cbIgnoreInvalidGPS, Not cbIgnoreInvalidGPS.Checked)
        showWarningColor(chkWarnDatabase, Not chkWarnDatabase.Checked)

    End Sub

    Private Sub initializeList()
        With lstConfigFiles
            ' Columns only show in Details view, which is why it is set before the headers are
            ' added.
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            ' Add column headers
            .Columns.Add("File", 150, HorizontalAlignment.Left)
            .Columns.Add("Function", 300, HorizontalAlignment.Left)

            .MultiSelect = False
        End With

    End Sub

    Private Sub populateList()

        'Add listview
        Dim d As New Dictionary(Of String, String)

        d.Add(My.Resources.definitions.REFERENCE_DATABASE, "Defined Reference Objects for Physicial Measuring Tool")
        d.Add(My.Resources.definitions.CITYDATABASE, "Defined cities/locations for GPS Position location Tool")
        d.Add(My.Resources.definitions.TEMPLATE_EXPORT_GPX, "Template GPX File")
        d.Add(My.Resources.definitions.TEMPLATE_EXPORT_HTML, "Template HTML File")

        For Each k As String In d.Keys
            Dim lvi As ListViewItem

            lvi = New ListViewItem
            lvi.Text = k
            lvi.SubItems.Add(d(k))
            lstConfigFiles.Items.Add(lvi)

        Next

        ' The view button starts disabled because the freshly filled list has no selected row.
        cmdViewFile.Enabled = False
    End Sub

    Private Sub loadConfigFiles()
        initializeList()
        populateList()
    End Sub

    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Assigning CancelButton makes the Escape key click the cancel button.
        Me.CancelButton = cmdCancel

        ' The FOV method and map type are captured before any control is loaded from them.
        initialFovSetting = My.Settings.FOV_calculation_method
        initialMapType = My.Settings.selectedMapType

        ' The tab layout is prepared before the load routines fill the controls.
        doTabLayout()

        originalMapFeatureState = My.Settings.disableMapFeatures

        loadGeneralSettings()
        loadHomeLocationSettings()

        loadGoogleMapsSettings()

        loadFovSettings()
        loadUnitSettings()
        loadTimeZoneSettings()

        loadPhotoDatabaseSettings()
        loadFileExportSettings()
        loadGpxSettings()
        loadAdvancedSettings()

        loadConfigFiles()

        loadGoogleMapsSettings()

        loadHelpSystem()

        ' Warning colours are applied only after every checkbox has its stored value.
        showWarningColors()

        ' A tab given to the constructor wins over the remembered one, and General is the
        ' fallback; setting the list's Text selects the entry with that text, which raises
        ' SelectedIndexChanged and switches the tab.
        If initialTab <> String.Empty Then
            lstOptions.Text = initialTab
        ElseIf previousSetting <> String.Empty Then
            lstOptions.Text = previousSetting
        Else
            lstOptions.Text = "General"
        End If

    End Sub


    ''' <summary>
    ''' Nothing in this file reads or sets it.
    ''' </summary>
    Private formIsLoaded As Boolean = False

    Dim fovSettingChangedetected As Boolean = False

    ''' <summary>
    ''' Orange marks a rejected input box and white an accepted one; every validator resets a box to
    ''' OK_COLOR before checking it.
    ''' </summary>
    Dim ERROR_COLOR As Color = Color.Orange
    Dim OK_COLOR As Color = Color.White


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Sub New(initialTab As String)

        ' initialTab is stored before the designer code runs so that frmSettings_Load can use it
        ' to pick the opening page.
        Me.initialTab = initialTab

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub addHelp(component As Control, helpString As String)
        ' Help is turned on for the control and given the string shown when help is asked for on
        ' it.
        helpSystem.SetShowHelp(component, True)
        helpSystem.SetHelpString(component, helpString)

    End Sub

    Private Sub loadHelpSystem()

        addHelp(chkShellIntegration, "Add a shortcut to Photo GPS Extract in the Windows Explorer right click context-menu for the .JPG file types")
        addHelp(inpShellText, "Set your custom text that is shown in the Windows Explorer right click context-menu")
        addHelp(cmdResetShellText, "Reet the custom text to its default value")

        addHelp(chkShowPic, "Enable to show the preview image of the currently loaded photo")
        addHelp(chkShowDirectionPointer, "Show a pointer with the direction on the map. This box is only shown when viewing photos that includes information with the direction")
        addHelp(optMeter, "Set elevation units to meters")
        addHelp(optFeet, "Set elevation units to feet")
        addHelp(optDeg1, "show coordinates in numeric format: 51.045925 ")
        addHelp(optDeg2, "show coordinates in hours, minutes, seconds: 51°2'45.3300"" N")
        addHelp(optDeg3, "show coordinates in hours, decimal minutes: 3°42.1412' E")

        addHelp(optDirectionFormat1, "Show the direction information in degrees (0-360)")
        addHelp(optDirectionFormat2, "Show the direction information in cardinal degrees (N,E,S,W)")

        addHelp(chkJPGlowerCase, "Forces to convert the extension of the .JPG files to lowercase when exporting a Google Earth .KML file.")

        addHelp(chkCSVusesRelativePaths, "Specify if you just want to include the filename in the CSV files, instead of the full path")
        addHelp(chkCompatibleGoogleMaps, "Enables you to maximize the compatility of the CSV file so it can be used in the online Google-Maps builder")
        addHelp(chkIncludeHeaders, "Enables you to include the header names in an exported CSV file")
        addHelp(cmdSetCVSfields, "Select the fields you want to include in an exported CSV file")

        addHelp(chkUseRecentlyUsedFiles, "Make PGE keep a list with the 15 most recently viewed photos")

        addHelp(cmdOk, "Save all settings and close the options window")
        addHelp(cmdCancel, "Close the options window without saving the settings")
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Closing here writes no settings, so edits made in the form are dropped.
        Me.Close()
    End Sub

    Private Function validateShellText() As Boolean
        Dim testText As String = inpShellText.Text

        inpShellText.BackColor = OK_COLOR
        EP.SetError(inpShellText, String.Empty)

        ' With shell integration off, the text is not checked at all and passes.
        If chkShellIntegration.Checked Then
            ' Only letters, digits and spaces are allowed, the text may not be all spaces, and at
            ' most 50 characters; Show on map passes, while Show-map fails on the hyphen and a
            ' blank box fails the trim test.
            If Regex.IsMatch(testText, "^[A-Za-z0-9 ]*$") And testText.Trim.Length > 0 And testText.Length <= 50 Then
                EP.SetError(inpShellText, String.Empty)

                Return True
            Else
                EP.SetError(inpShellText, "You may only use up to 50 letters and numbers for the custom shell text")
                inpShellText.BackColor = ERROR_COLOR

                Return False
            End If
        End If

        Return True

    End Function

    Private Function validateHomeLocation() As Boolean
        EP.SetError(inpLatitude, String.Empty)
        EP.SetError(inpLongitude, String.Empty)

        inpLatitude.BackColor = OK_COLOR
        inpLongitude.BackColor = OK_COLOR

        Dim lat, lng As Double
        Dim latValid, lngValid As Boolean

        ' TryParse uses the current culture, so the decimal separator must match the user's
        ' locale.
        latValid = Double.TryParse(inpLatitude.Text, lat)
        lngValid = Double.TryParse(inpLongitude.Text, lng)

        ' Both boxes must parse and be in range; if either fails, both get the error and the
        ' warning colour.
        If latValid And lngValid Then
            ' Bounds are inclusive: 90 and -180 are accepted, 90.5 is not.
            If lat >= -90 And lat <= 90 And lng >= -180 And lng <= 180 Then
                Return True
            End If
        End If

        EP.SetError(inpLatitude, "Specify a latitude between -90 and +90 degrees")
        EP.SetError(inpLongitude, "Specify a longitude between -180 and +180 degrees")
        inpLatitude.BackColor = ERROR_COLOR
        inpLongitude.BackColor = ERROR_COLOR

        Return False

    End Function

    Private Function between(value As Double, min As Double, max As Double) As Boolean
        ' Both ends are inclusive, so between(10, 0.01, 10) is True.
        Return value >= min And value <= max
    End Function

    Private Function validateCropFactor() As Boolean
        Dim crop As Double

        EP.SetError(inpCropFactor, String.Empty)
        inpCropFactor.BackColor = OK_COLOR

        ' OrElse skips the range check when parsing fails; 0 is rejected, while 0.01 and 10 are
        ' accepted.
        If (Not Double.TryParse(inpCropFactor.Text, crop)) OrElse (Not between(crop, 0.01, 10)) Then
            EP.SetError(inpCropFactor, "Enter a valid crop factor between 0.01 and 10")
            inpCropFactor.BackColor = ERROR_COLOR
            Return False
        End If

        Return True
    End Function

    Private Function validateTimeZoneInfo() As Boolean
        ' A default time zone is only required when the assume option is chosen; in that mode an
        ' empty selection fails.
        If optAssumeTimeZone.Checked And cbDefaultTimeZone.SelectedIndex = -1 Then
            EP.SetError(cbDefaultTimeZone, "Please select a valid timezone from the list")
            Return False
        End If

        Return True
    End Function

    Private Function validateDefaultDirection() As Boolean
        Dim directionDefault As Double

        EP.SetError(inpDefaultDirection, String.Empty)
        inpDefaultDirection.BackColor = OK_COLOR

        ' An empty box means no default direction and always passes.
        If inpDefaultDirection.Text = String.Empty Then Return True

        ' Accepted range is 0 up to but not including 360: 359.9 passes, 360 fails; when parsing
        ' fails directionDefault stays 0, but the first part is already False.
        If (Double.TryParse(inpDefaultDirection.Text, directionDefault) AndAlso directionDefault >= 0) And (directionDefault < 360) Then
            Return True
        End If

        EP.SetError(inpDefaultDirection, "Enter a valid default photo direction between 0 and 360 degrees. Leave the field empty if you don't want to set a default direction")
        inpDefaultDirection.BackColor = ERROR_COLOR

        Return False

    End Function

    Private Sub selectTab(tabname As String)

        Dim i As Integer
        Dim count As Integer

        ' An empty name leaves the current selection untouched.
        If tabname = String.Empty Then Return

        count = lstOptions.Items.Count

        For i = 0 To count - 1
            If lstOptions.Items.Item(i).ToString = tabname Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which switches the tab page;
                ' Exit For stops at the first matching entry.
                lstOptions.SelectedIndex = i
                Exit For
            End If
        Next

    End Sub

    Private Function validateTrackDatabase() As Boolean
        EP.SetError(inpBaseTrackFolderForDatabase, Nothing)
        ' The folder is only checked while the track database is enabled; otherwise the check
        ' passes.
        If chkEnableTrackDatabase.Checked Then
            If Directory.Exists(inpBaseTrackFolderForDatabase.Text) Then
                Return True
            Else
                ' The folder is flagged on the control and a message is also shown through
                ' Tools.showMessage.
                EP.SetError(inpBaseTrackFolderForDatabase, "Folder not found")
                Tools.showMessage("The base track folder does not exist.")
            End If
        Else
            Return True
        End If
    End Function

    Private Function validateDatabase() As Boolean
        EP.SetError(inpPhotoRootFolder, String.Empty)

        ' With the photo database off, the root folder is not checked; when on, an empty or
        ' missing path fails Directory.Exists.
        If chkUseDatabase.Checked Then
            If Not Directory.Exists(inpPhotoRootFolder.Text) Then
                EP.SetError(inpPhotoRootFolder, "The selected database path could not be found")
                Return False
            End If
        End If

        Return True
    End Function

    Private Function isGoogleMapsActivated() As Boolean
        ' Reflects the radio button now on screen, not the stored setting.
        Return cbGoogleMaps.Checked
    End Function


End Class
