' Turns the filter checklist and its matching tab pages into a SearchParameters object, runs the
' track database search on a BackgroundWorker and shows the results in virtual list views. A
' search starts from the search button, from a map view change while synchronisation is on, or
' from the context menu. The path is tryReadSearchOptions, then startDatabaseSearch, then
' bgDatabaseSearcher_DoWork calling TrackDatabase.executeSearch. RunWorkerCompleted stores the
' list in currentSearchResults and updateListCount sizes the list, so RetrieveVirtualItem can
' build rows from it. currentSearchResults is indexed by list row, and filter item i always stands
' for tab page i, which the option reader and the tab switching both rely on. The internalRequest
' flag makes the next signalMapViewChanged refresh at once instead of through the 150 ms timer.
Imports System.ComponentModel

Partial Public Class frmTrackDatabase
    Inherits System.Windows.Forms.Form

    Private Property settingFilterCheckboxFromCode As Boolean
    Private Property lastTrackPointModification As Date
    ''' <summary>
    ''' One caption per tab page, in tab index order: index 0 is the search area and index 6 is the
    ''' track points page, matching the Select Case in tryReadSearchOptions.
    ''' </summary>
    Private Property TabPageNames As String() = {"Search Area", "Track Type", "Track Length", "Track Date", "Track Speed", "Track Name", "Track Points"}

    ''' <summary>
    ''' Typed lengths and speeds are read in the unit shown here, and tokilometer converts them to
    ''' km before they go into the search options.
    ''' </summary>
    Private Sub setLabelsToCurrentUnit()
        If isUsingMetricUnit Then
            lblDistanceUnit.Text = "km"
            lblSpeed.Text = "km/h"
            lblToleranceUnit.Text = "Tolerance (meter)"
        Else
            lblDistanceUnit.Text = "mi"
            lblSpeed.Text = "mph"
            lblToleranceUnit.Text = "Tolerance (feet)"
        End If
    End Sub

    ''' <summary>
    ''' Captions are assigned by position, so the array and the tab pages must have equal counts; a
    ''' mismatch throws, and during Load that exception leaves the Load handler.
    ''' </summary>
    Private Sub setTabNames()
        If TabControl1.TabPages.Count = TabPageNames.Count Then
            For i As Integer = 0 To TabControl1.TabPages.Count - 1
                TabControl1.TabPages(i).Text = TabPageNames(i)
            Next
        Else
            Throw New ArgumentException("Unable to run setTabNames(). Array mismatch!")
        End If
    End Sub

    Private Sub frmTrackDatabase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Debug.print("TrackDB Form loaded")
        ' The unit flag must be read before initializeList and setLabelsToCurrentUnit, because
        ' both build their unit texts from it.
        isUsingMetricUnit = My.Settings.unit_metric
        ' Setting the flag first makes signalMapViewChanged run the refresh tick immediately
        ' rather than arming the timer; the tick only searches if sync is checked.
        internalRequest = True
        signalMapViewChanged()
        initializeList()
        initializeCoordinateList()
        ' Fills the filter checklist with one item per tab page, so item index equals tab index
        ' from here on.
        loadMyOptions()
        setEnterhandlers()
        evaluateCoordinateListOptions()
        setLabelsToCurrentUnit()
        fillDateOptions()
        setTabNames()
        chkAutoFollowSelection.Checked = My.Settings.trackAutoFollow
        ' A flat button strip with a 1-pixel item height and a fixed size hides the tabs; pages
        ' are switched only from the filter list selection.
        TabControl1.Appearance = TabAppearance.FlatButtons
        TabControl1.ItemSize = New Size(0, 1)
        TabControl1.SizeMode = TabSizeMode.Fixed
        cmdSearch.Text = TXT_FIND
        lblStatus.Text = ""

        chkUseFilter.Visible = False
        Dim defaultDateFormat = Tools.GetDefaultDateFormat
        Tools.SetCueText(inpMinDate, defaultDateFormat)
        Tools.SetCueText(inpMaxDate, defaultDateFormat)

        ' Restored here and written back in FormClosing when the typed tolerance is valid.
        inpTolerance.Text = My.Settings.trackPointTolerance.ToString

        setUTCoptions()


        Me.Size = My.Settings.trackDatabaseSize
    End Sub

    ''' <summary>
    ''' In virtual mode the list holds no items of its own: VirtualListSize gives the row count and
    ''' a RetrieveVirtualItem handler must supply each row.
    ''' </summary>
    Private Sub initializeCoordinateList()
        With lstTrackPoints
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add("Coordinate", 180, HorizontalAlignment.Left)
            .VirtualListSize = 0
            .VirtualMode = True
            .MultiSelect = False
        End With
    End Sub

    ''' <summary>
    ''' The last item added corresponds to the track points page, which other code tests with
    ''' GetItemChecked(Items.Count - 1).
    ''' </summary>
    Private Sub loadMyOptions()
        lstFilterOptions.Items.Clear()
        For i As Integer = 0 To TabControl1.TabPages.Count - 1
            lstFilterOptions.Items.Add(TabControl1.TabPages(i).Text)
        Next
    End Sub

    ''' <summary>
    ''' Header for the time column; it matches what lstTracks_RetrieveVirtualItem prints, local time
    ''' when autoConvertUTC is set and the stored time otherwise.
    ''' </summary>
    Private Function getUtcColumnName() As String
        If My.Settings.autoConvertUTC Then
            Return LBL_COL_LOCAL
        Else
            Return LBL_COL_UTC
        End If
    End Function

    ''' <summary>
    ''' The five columns must stay in the same order as the subitems appended in
    ''' lstTracks_RetrieveVirtualItem: date, time, duration, distance, track.
    ''' </summary>
    Private Sub initializeList()
        Dim unitName As String
        If isUsingMetricUnit Then
            unitName = "km"
        Else
            unitName = "mi"
        End If

        With lstTracks
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add("Date", 80, HorizontalAlignment.Left)
            .Columns.Add(getUtcColumnName(), 70, HorizontalAlignment.Left)
            .Columns.Add("Duration", 80, HorizontalAlignment.Left)
            .Columns.Add($"Distance {unitName}", 80, HorizontalAlignment.Left)
            .Columns.Add("Track", 400, HorizontalAlignment.Left)
            .OwnerDraw = False
            .VirtualMode = True
            .VirtualListSize = 0
            .MultiSelect = False
        End With
    End Sub

    ''' <summary>
    ''' One-shot flag: signalMapViewChanged clears it as soon as it sees it set.
    ''' </summary>
    Private Property internalRequest As Boolean
        Get
            Return _internalRequest
        End Get
        Set(value As Boolean)
            _internalRequest = value
        End Set
    End Property

    ''' <summary>
    ''' Stopping first makes the timer fire only once per burst of map events. The search is
    ''' restricted to the current map bounds, and showFeedback is False so a busy database silently
    ''' skips this refresh.
    ''' </summary>
    Private Sub tmrRefreshList_Tick(sender As Object, e As EventArgs) Handles tmrRefreshList.Tick
        tmrRefreshList.Stop()
        If chkSynMainScreen.Checked Then
            Dim options As SearchParameters = Nothing
            If tryReadSearchOptions(options) Then
                Dim Bounds = getBounds.Invoke()
                options.routeBounds = New Area(Bounds.Item1, Bounds.Item2)
                options.checkRouteBounds = True
                startDatabaseSearch(options, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Public entry for map view changes. Each call restarts the 150 ms timer, so a fast series of
    ''' changes leads to a single search after the last one.
    ''' </summary>
    Public Sub signalMapViewChanged()
        If Not internalRequest Then
            'Eventhandler for TrackDB update:
            'Each change event of the map sends a requests for a TrackDB refresh (150ms delay to avoid unnecessary updates)
            tmrRefreshList.Stop()
            tmrRefreshList.Interval = 150
            tmrRefreshList.Start()
        Else
            ' Cleared before the direct call so that later map events go back through the timer.
            internalRequest = False
            Call tmrRefreshList_Tick(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Called on the worker thread through the TrackDatabase.reportProgress event;
    ''' BackgroundWorker.ReportProgress raises ProgressChanged on the UI thread.
    ''' </summary>
    Private Sub backgroundWorkerReportEvent(percentage As Integer, userState As Object)
        bgDatabaseSearcher.ReportProgress(percentage, userState)
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread with a new TrackDatabase for each search; the instance gets the
    ''' worker and forwards its progress events here.
    ''' </summary>
    Private Sub bgDatabaseSearcher_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgDatabaseSearcher.DoWork
        Dim instance As New TrackDatabase
        instance.bgWorker = bgDatabaseSearcher
        AddHandler instance.reportProgress, AddressOf Me.backgroundWorkerReportEvent
        backgroundWorkerReportEvent(-1, Nothing) 'Reset the progress
        Dim firstResults As Integer = 0
        Dim options As SearchParameters = e.Argument
        Dim output As List(Of SearchResult) = instance.executeSearch(options, firstResults)
        ' Stored in the form field and read by RunWorkerCompleted, which only runs after this
        ' method has returned.
        Me.firstResults = firstResults
        If bgDatabaseSearcher.CancellationPending Then
            e.Cancel = True
        End If
        ' The result is set even on cancel, but reading e.Result when Cancelled is set throws,
        ' which is why the completed handler checks e.Cancelled before it touches Result.
        e.Result = output

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Closing the progress dialog lets the modal ShowDialog in
    ''' startDatabaseSearch return, and the button text goes back from cancel to find.
    ''' </summary>
    Private Sub bgDatabaseSearcher_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgDatabaseSearcher.RunWorkerCompleted
        If frmProgress IsNot Nothing AndAlso Not frmProgress.IsDisposed Then
            frmProgress.Close()
            frmProgress.Dispose()
            frmProgress = Nothing
        End If

        cmdSearch.Text = TXT_FIND
        resetSort()

        If e.Error IsNot Nothing Then
            ' On error the old results are dropped, so the list is emptied by updateListCount
            ' below.
            currentSearchResults.Clear()
            lblStatus.Text = "Error"
            Tools.showMessage(String.Format("An error occured while reading the database: {0}", e.Error.Message))
        Else
            If e.Cancelled Then
                currentSearchResults = New List(Of SearchResult)
            Else
                Dim results As List(Of SearchResult) = e.Result
                currentSearchResults = results
                ' firstResults of zero while the last filter (track points) is checked means the
                ' first-stage search found no tracks, so the point analysis never ran.
                If firstResults = 0 AndAlso lstFilterOptions.GetItemChecked(lstFilterOptions.Items.Count - 1) Then
                    Tools.showMessage("No GPX tracks matched the initial search criteria, so the Track Points analysis was not conducted. Please consider adjusting your search parameters (Search Area, ...) for broader results.")
                End If
            End If

            lblStatus.Text = String.Format("{0} results found", currentSearchResults.Count)
        End If

        ' Reached on error, on cancel and on success, so the row count always matches
        ' currentSearchResults.
        updateListCount()
    End Sub


    ''' <summary>
    ''' The virtual row count must equal currentSearchResults.Count, or RetrieveVirtualItem would
    ''' index past the end of the list.
    ''' </summary>
    Private Sub updateListCount()
        lstTracks.VirtualListSize = currentSearchResults.Count
        lstTracks.Refresh()
    End Sub

    ''' <summary>
    ''' Builds each visible row on demand from currentSearchResults at the requested index; nothing
    ''' is cached, so changing a setting takes effect on the next repaint.
    ''' </summary>
    Private Sub lstTracks_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs) Handles lstTracks.RetrieveVirtualItem
        Dim result As SearchResult = currentSearchResults(e.ItemIndex)
        Dim item As New ListViewItem
        item.Text = result.trackStartDate.ToShortDateString
        If My.Settings.autoConvertUTC Then
            item.SubItems.Add(result.trackStartDate.ToLocalTime.ToString("HH:mm"))
        Else
            item.SubItems.Add(result.trackStartDate.ToString("HH:mm"))
        End If

        item.SubItems.Add(ConvertSecondsToHHMMSS(result.duration_Seconds))
        If isUsingMetricUnit Then
            item.SubItems.Add(result.distance.ToString)
        Else
            ' distance is treated as km, so it is multiplied by 1000 before it is handed to Unit
            ' for the mile conversion.
            Dim length As New Unit(result.distance * 1000)
            item.SubItems.Add(length.toMiles(1).ToString)
        End If

        ' The last column shows either the GPX file name or the track name, depending on the menu
        ' check.
        If mnuShowFilenames.Checked Then
            item.SubItems.Add(result.filename)
        Else
            item.SubItems.Add(result.trackName)
        End If

        e.Item = item
    End Sub


    ''' <summary>
    ''' Minutes and seconds come from the TimeSpan components and fractions of a second are dropped,
    ''' e.g. 3725.9 s gives 01:02:05. TimeSpan.FromSeconds throws for NaN or out-of-range values.
    ''' </summary>
    Public Function ConvertSecondsToHHMMSS(totalSeconds As Double) As String
        Dim timeSpan As TimeSpan = TimeSpan.FromSeconds(totalSeconds)
        ' Whole days are counted into the hours, so the hours may exceed 23. For
        ' example, 90000 s shows as 25:00:00.
        Dim totalHours As Long = CLng(Math.Truncate(timeSpan.TotalHours))
        Return $"{totalHours:00}:{timeSpan.Minutes:00}:{timeSpan.Seconds:00}"
    End Function

    Private Sub lstTracks_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstTracks.MouseDoubleClick
        If e.Button = MouseButtons.Left Then
            loadSelectedTrack()
            zoomToCompleteTrack()
            ' Unchecking sync stops later map moves, including the zoom above, from replacing the
            ' result list.
            chkSynMainScreen.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Re-reads the selected track from its GPX file and raises showTrackData with its points; the
    ''' warning about fewer than two points is shown after the event has been raised.
    ''' </summary>
    Private Sub loadSelectedTrack()
        Dim index As Integer = Tools.getSelectedIndex(lstTracks)
        If index > -1 Then
            Dim result As SearchResult = currentSearchResults(index)
            Dim filename As String = result.filename
            Dim trackName As String = result.trackName
            Dim trackData As List(Of coordinate) = calcTrackData(filename, trackName)
            RaiseEvent showTrackData(trackData, mnuShowTrackPoints.Checked)
            If trackData.Count < 2 Then
                Tools.showMessage("The retrieved track doesn't have any waypoints")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the GPX file, reads the track with the given name and keeps only the latitude and
    ''' longitude of each waypoint, in file order.
    ''' </summary>
    Private Function calcTrackData(filename As String, trackName As String) As List(Of coordinate)
        Dim reader As New GpxReader(filename)
        Dim wayPoints As List(Of wptType) = reader.readTrackByName(trackName)
        Dim trackData As New List(Of coordinate)
        For Each w In wayPoints
            trackData.Add(New coordinate(w.lat, w.lon))
        Next
        Return trackData
    End Function

    ''' <summary>
    ''' Clears the track from the map and leaves track point selection mode; the tolerance is
    ''' persisted only when the typed value is valid.
    ''' </summary>
    Private Sub frmTrackDatabase_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RaiseEvent removeTrackData()
        RaiseEvent useTrackPointSelectionMode(False, True)
        Dim tolerance As Double
        If tryGetTolerance(tolerance) Then
            My.Settings.trackPointTolerance = tolerance
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the Copy submenu from the selected row each time. Reading Items on a virtual list
    ''' calls RetrieveVirtualItem, and each menu entry's lambda captures its own menu item, so a
    ''' click copies that cell's text.
    ''' </summary>
    Private Sub lstTracks_MouseDown(sender As Object, e As MouseEventArgs) Handles lstTracks.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim selectedItem As Integer = Tools.getSelectedIndex(lstTracks)
            If selectedItem > -1 Then
                mnuCopyItem.DropDownItems.Clear()
                Dim item As ListViewItem = lstTracks.Items(selectedItem)

                For i As Integer = 0 To item.SubItems.Count - 1
                    Dim sb As New ToolStripMenuItem
                    sb.Text = item.SubItems(i).Text
                    AddHandler sb.Click, Sub() Clipboard.SetText(sb.Text)
                    mnuCopyItem.DropDownItems.Add(sb)
                Next
                conOptions.Show(lstTracks, e.Location)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves selection untouched and returns False when no row is selected.
    ''' </summary>
    Private Function tryGetSelectedTrack(ByRef selection As SearchResult) As Boolean
        Dim selectedItem As Integer = Tools.getSelectedIndex(lstTracks)
        If selectedItem > -1 Then
            selection = currentSearchResults(selectedItem)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Finds photos taken on the track's local start date within 0.1 distance units (100 m per the
    ''' inline comment) of any track point, then loads them through a modal extractor dialog.
    ''' </summary>
    Private Sub mnuOpenPhotos_Click(sender As Object, e As EventArgs) Handles mnuOpenPhotos.Click
        Dim selectedItem As Integer = Tools.getSelectedIndex(lstTracks)
        If selectedItem > -1 Then
            Dim selectedEntry As SearchResult = currentSearchResults(selectedItem)
            Dim result As SearchResult = currentSearchResults(selectedItem)
            Dim filename As String = result.filename
            Dim trackName As String = result.trackName
            Dim trackData As List(Of coordinate) = calcTrackData(filename, trackName)

            ' Track dates are UTC, photo dates local.
            Dim startDate As Date = selectedEntry.trackStartDate.ToLocalTime

            'First get all files from the same date
            Dim fileListReducedByDate As List(Of dbEntry) = pdb.getEntries.Where(Function(c) c.exifDate.Date = startDate.Date).ToList

            'Check the route start and end location
            Dim filesList As New List(Of String)
            For Each entry In fileListReducedByDate
                For Each t In trackData
                    ' Exit For stops at the first close track point, so each photo is added at
                    ' most once.
                    If entry.getCoordinate.distanceTo(t) < 0.1 Then 'maximum tolerance: 100m
                        filesList.Add(entry.filename)
                        Exit For
                    End If
                Next
            Next

            ' The adding mode is switched to overwriteExisting only for this load and then
            ' restored and saved.
            Dim old_mode = My.Settings.googleMaps_addingMode
            If filesList.Count > 0 Then
                My.Settings.googleMaps_addingMode = addingModes.overwriteExisting
                ' The true and false requests bracket the dialog, so the map side knows when the
                ' batch load starts and ends.
                RaiseEvent quickLoaderRequest(True)
                Using frmLoader As New frmExtractorEngine(frmExtractorEngine.operatingModes.MAP_LOADER)
                    frmLoader.MapCanLoadItems = New frmExtractorEngine.MapCanLoadItemsDelegate(Function() MapCanLoadItems.Invoke())
                    AddHandler frmLoader.add_photo_to_map, Sub(file As PhotoInfo)
                                                               RaiseEvent loadPhotoLoader(file)
                                                           End Sub
                    Me.Cursor = Cursors.Default
                    frmLoader.engine = New BatchExtractorEngine(filesList)
                    frmLoader.engine.fileListMode = True
                    frmLoader.engine.singleResultMode = False
                    ' Extraction is started before ShowDialog, which blocks until the user closes
                    ' the loader.
                    frmLoader.engine.startExtraction()
                    frmLoader.ShowDialog()
                    RaiseEvent quickLoaderRequest(False)
                End Using
                My.Settings.googleMaps_addingMode = old_mode
                My.Settings.Save()
            Else
                Tools.showMessage("Nothing to show! There were no matching photos.")
            End If


        End If
    End Sub

    ''' <summary>
    ''' Centers on the track's start point only when Area.IsOverlappingByAtLeast5Percent returns
    ''' False for the current map bounds and the track's area; otherwise the view is left as it is.
    ''' </summary>
    Private Sub zoomToTrackIfRequired()
        'Determine if a track is selected
        Dim selectedTrack As SearchResult = Nothing
        If tryGetSelectedTrack(selectedTrack) Then
            Dim Bounds = getBounds.Invoke()
            Dim myBoundaries_menu As New Area(Bounds.Item1, Bounds.Item2)
            Dim myBoundaries_track As Area = selectedTrack._trackArea
            If Not Area.IsOverlappingByAtLeast5Percent(myBoundaries_menu, myBoundaries_track) Then
                RaiseEvent centerTo(selectedTrack._startPoint)
            End If
        End If
    End Sub

    Private Sub lstTracks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTracks.SelectedIndexChanged
        If chkAutoFollowSelection.Checked Then
            loadSelectedTrack()
            zoomToTrackIfRequired()
        End If

    End Sub


    Private Sub CloseWindowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseWindowToolStripMenuItem.Click
        Close()
    End Sub

    ''' <summary>
    ''' Runs synchronously on the UI thread without the background worker or progress dialog. It
    ''' matches shape, direction and start point, with distance within plus or minus 5 percent: for
    ''' a 20 km track the range is 19 to 21 km.
    ''' </summary>
    Private Sub mnuSearchSimilar_Click(sender As Object, e As EventArgs) Handles mnuSearchSimilar.Click
        Dim selectedItem As Integer = Tools.getSelectedIndex(lstTracks)
        ' Unchecked even when no row is selected, so the map sync stops either way.
        chkSynMainScreen.Checked = False
        If selectedItem > -1 Then
            Dim selectedEntry As SearchResult = currentSearchResults(selectedItem)
            Dim shape As Double = selectedEntry.shapeType
            Dim distance As Double = selectedEntry.distance
            Dim angle As Double = selectedEntry.angle
            Dim options As New SearchParameters
            With options
                .searchShape = True
                .shape = shape
                .checkDistance = True
                .minDistance = distance * 0.95
                .maxDistance = distance * 1.05
                .direction = angle
                .searchStartPoint = True
                .startLocation = selectedEntry._startPoint
            End With

            Dim dbInstance As New TrackDatabase
            Dim output As List(Of SearchResult) = dbInstance.executeSearch(options)
            resetSort()
            currentSearchResults = output
            lblStatus.Text = $"{currentSearchResults.Count} results found"

            lstTracks.VirtualListSize = currentSearchResults.Count
            lstTracks.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' Only one search runs at a time. For track point searches the progress dialog is shown
    ''' modally, so this call blocks until RunWorkerCompleted closes it.
    ''' </summary>
    Private Sub startDatabaseSearch(options As SearchParameters, Optional showFeedback As Boolean = True)
        If Not bgDatabaseSearcher.IsBusy Then
            cmdSearch.Text = TXT_CANCEL
            bgDatabaseSearcher.RunWorkerAsync(options)
            If options.checkRoutePoints Then
                frmProgress = New frmGpxReader(bgDatabaseSearcher)
                frmProgress.ShowDialog(Me)
            End If
        Else
            If showFeedback Then
                Tools.showMessage("The database is currently busy")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selecting filter item i shows tab page i; index 6, the track points page, switches the map
    ''' into point selection mode and any other index switches it off.
    ''' </summary>
    Private Sub processListViewSelectionChanged()
        Dim selectedItem As Integer = lstFilterOptions.SelectedIndex
        If selectedItem > -1 Then
            TabControl1.SelectedIndex = selectedItem
            Dim trackpointsTabSelected As Boolean = selectedItem = 6

            'Switch to trackpoints map mode if the trackpoints tab is selected
            RaiseEvent useTrackPointSelectionMode(trackpointsTabSelected, Not trackpointsTabSelected)

            updateTrackPointsOnMapIfNecessary(trackpointsTabSelected)

        End If
    End Sub

    Private Sub chkOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFilterOptions.SelectedIndexChanged
        processListViewSelectionChanged()
    End Sub

    ''' <summary>
    ''' Editing a tab's inputs checks the matching filter item. It is ignored until the Shown event
    ''' sets allowInputEvents, so values put into the controls during Load don't check any filters.
    ''' </summary>
    Private Sub activateFilterOptionForCurrentTab(enabled As Boolean)
        If allowInputEvents Then
            Dim indexToCheck As Integer = TabControl1.SelectedIndex
            If indexToCheck > -1 Then
                lstFilterOptions.SetItemChecked(indexToCheck, enabled)
            End If
            setFilterCheckboxFromCode(enabled)
        End If
    End Sub

    Private Sub inpTrackName_TextChanged(sender As Object, e As EventArgs) Handles inpTrackName.TextChanged
        activateFilterOptionForCurrentTab(inpTrackName.Text.Trim.Length > 0)
    End Sub

    Private Sub frmTrackDatabase_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        allowInputEvents = True
    End Sub

    Private Sub rbLoop_CheckedChanged(sender As Object, e As EventArgs) Handles rbLoop.CheckedChanged, rbStraightLine.CheckedChanged
        activateFilterOptionForCurrentTab(True)
    End Sub

    ''' <summary>
    ''' Every search-area radio button checks the area filter, and the warning label shows only
    ''' while the any-point option is selected.
    ''' </summary>
    Private Sub rbSelectWholeRoute_CheckedChanged(sender As Object, e As EventArgs) Handles rbSelectWholeRoute.CheckedChanged, rbSelectStartPoint.CheckedChanged, rbSelectEndPoint.CheckedChanged, rbSelectAny.CheckedChanged
        activateFilterOptionForCurrentTab(True)
        lblWarning.Visible = rbSelectAny.Checked
    End Sub

    ''' <summary>
    ''' Needs two numbers with min at least 0 and strictly below max; equal values such as 5 and 5
    ''' fail, and the outputs are written only on success.
    ''' </summary>
    Private Function tryReadMinLengthMaxLength(ByRef minLength As Double, ByRef maxLength As Double) As Boolean
        Dim minL, maxL As Double
        If Double.TryParse(inpMinLength.Text, minL) AndAlso Double.TryParse(inpMaxLength.Text, maxL) AndAlso minL >= 0 AndAlso minL < maxL Then
            minLength = minL
            maxLength = maxL
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Both values are speeds in the displayed unit; min must be strictly below max, and no lower
    ''' bound is enforced.
    ''' </summary>
    Private Function tryReadTrackSpeed(ByRef minDate As Double, ByRef maxDate As Double) As Boolean
        Dim minD, maxD As Double
        If Double.TryParse(inpTrackMinSpeed.Text, minD) AndAlso Double.TryParse(inpTrackMaxSpeed.Text, maxD) AndAlso minD < maxD Then
            minDate = minD
            maxDate = maxD
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A blank side takes the other side's text, so one date searches that single day. Two blanks
    ''' fail, because Date.TryParse rejects an empty string. An equal min and max is allowed.
    ''' </summary>
    Private Function tryReadTrackDates(ByRef minDate As DateTime, ByRef maxDate As DateTime) As Boolean
        Dim minText As String = inpMinDate.Text.Trim
        Dim maxText As String = inpMaxDate.Text.Trim
        If minText.Length = 0 AndAlso maxText.Length > 0 Then
            minText = maxText
        End If
        If maxText.Length = 0 AndAlso minText.Length > 0 Then
            maxText = minText
        End If
        Dim minD, maxD As Date
        If Date.TryParse(minText, minD) AndAlso Date.TryParse(maxText, maxD) AndAlso Date.Compare(minD, maxD) <= 0 Then
            minDate = minD
            maxDate = maxD
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Divides by 0.621371 miles per km, e.g. 10 mi gives about 16.09 km; in metric mode the value
    ''' passes through unchanged.
    ''' </summary>
    Private Function tokilometer(value As Double) As Double
        If isUsingMetricUnit Then
            Return value
        Else
            Return value / 0.621371
        End If
    End Function

    ''' <summary>
    ''' Builds a fresh SearchParameters from the checked filters only; unchecked ones keep the
    ''' defaults. The first invalid filter marks its inputs through EP and returns False without
    ''' touching mOptions, and EP.Clear removes the marks left by a previous attempt.
    ''' </summary>
    Private Function tryReadSearchOptions(ByRef mOptions As SearchParameters) As Boolean
        EP.Clear()

        Dim locOptions As New SearchParameters
        locOptions.useNoAlgorithms = mnuMaxAccuracy.Checked
        For i As Integer = 0 To lstFilterOptions.Items.Count - 1
            If lstFilterOptions.GetItemChecked(i) Then
                Select Case i
                    ' Only the bound type is set here; routeBounds and checkRouteBounds are added
                    ' by runSearchNow and the refresh tick from the map bounds.
                    Case 0
                        'the track must be within the selected search area
                        With locOptions
                            If rbSelectWholeRoute.Checked Then
                                .routeBoundType = SearchParameters.routeBoundMethod.COMPLETE_TRACK
                            ElseIf rbSelectStartPoint.Checked Then
                                .routeBoundType = SearchParameters.routeBoundMethod.START_ONLY
                            ElseIf rbSelectEndPoint.Checked Then
                                .routeBoundType = SearchParameters.routeBoundMethod.END_ONLY
                            ElseIf rbSelectAny.Checked Then
                                .routeBoundType = SearchParameters.routeBoundMethod.ANY
                            End If
                        End With
                    Case 1 'Route Shape: Circle or straight line
                        With locOptions
                            If rbLoop.Checked Then
                                .routeType = SearchParameters.RouteTypes.LOOPER
                            Else
                                If rbAny.Checked Then
                                    .routeType = SearchParameters.RouteTypes.ANY
                                Else
                                    .routeType = SearchParameters.RouteTypes.STRAIGHT_LINE
                                End If
                            End If
                            .checkRouteType = True
                        End With
                    Case 2
                        Dim minLength As Double
                        Dim maxLength As Double
                        If tryReadMinLengthMaxLength(minLength, maxLength) Then
                            locOptions.minDistance = tokilometer(minLength)
                            locOptions.maxDistance = tokilometer(maxLength)
                            locOptions.checkDistance = True
                        Else
                            EP.SetError(inpMinLength, "Set a valid track length range!")
                            EP.SetError(inpMaxLength, "Set a valid track length range!")
                            Return False
                        End If
                    Case 3
                        Dim minDate, maxDate As Date
                        If tryReadTrackDates(minDate, maxDate) Then
                            locOptions.date1 = minDate
                            locOptions.date2 = Tools.setToLastMillisecondOfDay(maxDate)
                            locOptions.searchDatePeriod = True
                        Else
                            EP.SetError(inpMinDate, "Set a valid date range!")
                            EP.SetError(inpMaxDate, "Set a valid date range!")
                            Return False
                        End If
                    ' Case order doesn't matter because each Select Case matches on value. A
                    ' checked name filter with a blank name is ignored without an error.
                    Case 5
                        If inpTrackName.Text.Trim.Length > 0 Then
                            locOptions.trackname = inpTrackName.Text.Trim
                            locOptions.invertTrackName = chkNot.Checked
                            locOptions.checkTrackName = True
                        End If
                    Case 4
                        Dim minSpeed, maxSpeed As Double
                        If tryReadTrackSpeed(minSpeed, maxSpeed) Then
                            locOptions.minSpeed = tokilometer(minSpeed)
                            locOptions.maxSpeed = tokilometer(maxSpeed)
                            locOptions.checkSpeed = True
                            If rbAverageSpeed.Checked Then
                                locOptions.checkSpeedMode = SearchParameters.SPEEDMODE.AVERAGE
                            Else
                                locOptions.checkSpeedMode = SearchParameters.SPEEDMODE.MAXIMUM
                            End If
                        Else
                            EP.SetError(inpTrackMinSpeed, "set a valid speed range!")
                            EP.SetError(inpTrackMaxSpeed, "set a valid speed range!")
                            Return False
                        End If
                    ' Errors are gathered before returning, so an interval error and a tolerance
                    ' error can both be marked at once. Sync is unchecked because it can't be
                    ' active together with this filter.
                    Case 6
                        Dim errorFound As Boolean

                        'Reset synchronisation
                        chkSynMainScreen.Checked = False

                        Dim interval As Integer
                        If Integer.TryParse(inpTestInterval.Text.Trim, interval) AndAlso interval > 0 AndAlso interval <= MAX_TEST_INTERVAL Then
                            locOptions.customScanningInterval = interval
                        Else
                            EP.SetError(inpTestInterval, $"Set a valid interval between 1 and {MAX_TEST_INTERVAL} seconds")
                            errorFound = True
                        End If

                        If currentTrackPointLocations.Count > 0 Then
                            Dim tolerance As Double
                            If tryGetTolerance(tolerance) Then
                                ' Points are compared against twice the tolerance because each
                                ' point's tolerance circle has that radius: with 50 m, any two
                                ' points closer than 100 m are rejected.
                                If Not trackPointsAreOverlapping(tolerance * 2) Then
                                    locOptions.routePoints = currentTrackPointLocations
                                    locOptions.checkRoutePoints = True
                                    locOptions.pointTolerance = tolerance
                                    locOptions.pointsInExactOrder = chkExactOrder.Checked
                                    locOptions.useInterpolation = chkUseInterpolation.Checked
                                    locOptions.firstPointAlsoStartPoint = chkFirstRoutePointIsStart.Checked

                                Else
                                    Tools.showMessage("Some track points are overlapping. Either change the track points or change the tolerance.")
                                    errorFound = True
                                End If

                            Else
                                EP.SetError(inpTolerance, $"Set a valid tolerance between 0 and {MAX_TOLERANCE} meter")
                                errorFound = True
                            End If

                        Else
                            Tools.showMessage("You didn't specify any track points yet.")
                            errorFound = True
                        End If
                        If errorFound Then Return False
                End Select
            End If
        Next
        ' Assigned only after every checked filter has passed.
        mOptions = locOptions
        Return True
    End Function

    ''' <summary>
    ''' The tolerance arrives in meters and is divided by 1000 so it compares with distanceTo in km.
    ''' Each pair is tested once, and zero or one point returns False.
    ''' </summary>
    Private Function trackPointsAreOverlapping(currentTolerance As Double) As Boolean
        currentTolerance /= 1000

        For i As Integer = 0 To currentTrackPointLocations.Count - 1
            For I2 As Integer = i + 1 To currentTrackPointLocations.Count - 1
                If currentTrackPointLocations(i).distanceTo(currentTrackPointLocations(I2)) < currentTolerance Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' The visible map area is always added as a bound, with feedback enabled so a busy database is
    ''' reported.
    ''' </summary>
    Private Sub runSearchNow()
        Dim options As SearchParameters = Nothing
        If tryReadSearchOptions(options) Then
            Dim Bounds = getBounds.Invoke()
            options.routeBounds = New Area(Bounds.Item1, Bounds.Item2)
            options.checkRouteBounds = True
            startDatabaseSearch(options, True)
        End If
    End Sub

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
        ' While a search runs the button reads "Cancel Search ...".
        If bgDatabaseSearcher.IsBusy Then
            bgDatabaseSearcher.CancelAsync()
        Else
            runSearchNow()
        End If
    End Sub


    ''' <summary>
    ''' Sync is refused while the last filter (track points) is checked; setting Checked back to
    ''' False re-enters this handler, which marks the box red. Turning sync on triggers an immediate
    ''' refresh, but only after the form has been shown.
    ''' </summary>
    Private Sub chkSynMainScreen_CheckedChanged(sender As Object, e As EventArgs) Handles chkSynMainScreen.CheckedChanged
        If chkSynMainScreen.Checked Then
            If lstFilterOptions.Items.Count > 0 AndAlso lstFilterOptions.GetItemChecked(lstFilterOptions.Items.Count - 1) Then
                Tools.showMessage("You cannot activate the automatic synchronisation when the Track Points filter option is activated.")
                chkSynMainScreen.Checked = False
            Else
                chkSynMainScreen.BackColor = SystemColors.Control
                If allowInputEvents Then
                    internalRequest = True
                    signalMapViewChanged()
                End If
            End If
        Else
            chkSynMainScreen.BackColor = Color.IndianRed
        End If
    End Sub

    ''' <summary>
    ''' Searches only by the selected track's start day, from 00:00:00.000 to 23:59:59.999 of that
    ''' date. The MaxValue branch avoids AddDays(1), which would throw on the last representable
    ''' day.
    ''' </summary>
    Private Sub mnuSearchSameDay_Click(sender As Object, e As EventArgs) Handles mnuSearchSameDay.Click
        Dim selectedItem As Integer = Tools.getSelectedIndex(lstTracks)
        chkSynMainScreen.Checked = False
        If selectedItem > -1 Then
            Dim selectedEntry As SearchResult = currentSearchResults(selectedItem)
            Dim shape As Double = selectedEntry.shapeType
            Dim distance As Double = selectedEntry.distance
            Dim options As New SearchParameters
            With options
                .date1 = selectedEntry.trackStartDate.Date
                If selectedEntry.trackStartDate.Date >= Date.MaxValue.Date Then
                    .date2 = Date.MaxValue
                Else
                    .date2 = selectedEntry.trackStartDate.Date.AddDays(1).AddMilliseconds(-1)
                End If
                .searchDatePeriod = True
            End With
            startDatabaseSearch(options)

        End If

    End Sub

    ''' <summary>
    ''' Unchecks every filter; the tab inputs keep their values.
    ''' </summary>
    Private Sub mnuClearFilters_Click(sender As Object, e As EventArgs) Handles mnuClearFilters.Click
        For i As Integer = 0 To lstFilterOptions.Items.Count - 1
            lstFilterOptions.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Ctrl with period or semicolon fills in today's short date and checks the date filter. Delete
    ''' clears the whole box, and the filter stays checked only while either date box still has
    ''' text.
    ''' </summary>
    Private Sub inpMinDate_KeyDown(sender As Object, e As KeyEventArgs) Handles inpMaxDate.KeyDown, inpMinDate.KeyDown
        If {Keys.OemPeriod, Keys.OemSemicolon}.Contains(e.KeyCode) AndAlso e.Control Then
            DirectCast(sender, TextBox).Text = Date.Today.ToShortDateString
            DirectCast(sender, TextBox).SelectAll()
            activateFilterOptionForCurrentTab(True)
        Else
            If e.KeyCode = Keys.Delete Then
                'Delete TextBox
                DirectCast(sender, TextBox).Text = ""
                activateFilterOptionForCurrentTab(inpMinDate.Text.Length > 0 OrElse inpMaxDate.Text.Length > 0)
            End If
        End If
    End Sub


End Class
