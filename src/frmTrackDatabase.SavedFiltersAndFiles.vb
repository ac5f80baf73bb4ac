' Saves and restores the track-search filter settings as a semicolon-separated text file, and
' handles the track list's menus for properties, zooming, deleting files, adding track points from
' photos and date-range presets. Saving writes one line per direct tab-page control, then one per
' filter-list item, then one per track point; loading clears the track points, applies the lines
' in file order and then refreshes the track list. Map actions leave the form only through events
' and the getBounds delegate, and each zoom unchecks chkSynMainScreen before raising its event.
' Deleting a track goes from the disk, to the gpxDatabase, to currentSearchResults, in that order.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports Microsoft.VisualBasic.FileIO


Partial Public Class frmTrackDatabase
    Inherits System.Windows.Forms.Form

    Public Enum selectedNames
        SEARCH_AREA
        TRACK_TYPE
        TRACK_LENGTH
        TRACK_DATE
        TRACK_SPEED
        TRACK_NAME
        TRACK_POINTS
    End Enum

    ''' <summary>
    ''' Callback and event signatures used to talk to the map host; getMapBoundDelegate returns the
    ''' visible corners as a tuple, which mnuDebug_Click reads as Item1 = NW and Item2 = SE.
    ''' </summary>
    Public Delegate Function MapCanLoadItemsDelegate() As Boolean
    Public Delegate Sub centerToEventHandler(center As coordinate)
    Public Delegate Function getMapBoundDelegate() As (coordinate, coordinate)
    Public Delegate Sub loadPhotoLoaderEventHandler(file As PhotoInfo)
    Public Delegate Sub passFocusToMainFormEventHandler()
    Public Delegate Sub quickLoaderRequestEventHandler(enabled As Boolean)
    Public Delegate Sub removeTrackDataEventHandler()
    Public Delegate Sub showTrackDataEventHandler(data As List(Of coordinate), showAsTrackPoints As Boolean)
    Public Delegate Sub updateTrackPointsOnTheMapEventHandler(locations As List(Of coordinate), tolerance As Double, activePointID As Integer)
    Public Delegate Sub useTrackPointSelectionModeEventHandler(isEnabled As Boolean, removeCircles As Boolean)
    Public Delegate Sub zoomToAreaEventHandler(NE As coordinate, SW As coordinate)
    Public Delegate Sub zoomToEventHandler(location As coordinate)



    ''' <summary>
    ''' Writes one "Type;Name;Value" line per control. Only direct children of each tab page are
    ''' saved, so controls nested in containers are skipped. A TextBox value may contain ';', since
    ''' RetrieveControlValues splits each line into at most three parts.
    ''' </summary>
    Public Sub SaveControlValues(filePath As String)

        Try
            Using writer As New StreamWriter(filePath)

                ' Iterate over all controls in the form
                For Each tab As TabPage In Me.TabControl1.TabPages
                    ' Controls are tested by type in turn, and any type other than TextBox,
                    ' CheckBox or RadioButton writes no line and is not restored on load.
                    For Each ctrl As Object In tab.Controls
                        If TypeOf ctrl Is TextBox Then
                            Dim txtBox As TextBox = DirectCast(ctrl, TextBox)
                            writer.WriteLine($"TextBox;{txtBox.Name};{txtBox.Text}")
                        ElseIf TypeOf ctrl Is CheckBox Then
                            Dim chkBox As CheckBox = DirectCast(ctrl, CheckBox)
                            writer.WriteLine($"CheckBox;{chkBox.Name};{chkBox.Checked}")
                        ElseIf TypeOf ctrl Is RadioButton Then
                            Dim rdoBtn As RadioButton = DirectCast(ctrl, RadioButton)
                            writer.WriteLine($"RadioButton;{rdoBtn.Name};{rdoBtn.Checked}")
                        End If
                    Next
                Next

                'save the check list box
                For itemNumber As Integer = 0 To Me.lstFilterOptions.Items.Count - 1
                    ' Items are stored by their display text, and loading matches on that same
                    ' text, so renaming an item leaves old files unable to set it.
                    Dim itemText As String = Me.lstFilterOptions.Items(itemNumber).ToString()
                    Dim isChecked As Boolean = Me.lstFilterOptions.GetItemChecked(itemNumber)
                    writer.WriteLine($"CheckedListBox;{itemText};{isChecked}")
                Next

                ' Written after all control lines, but loading does not depend on that order,
                ' because each line carries its own type tag.
                For Each location As coordinate In Me.currentTrackPointLocations
                    ' The invariant culture keeps '.' as the decimal mark, so a latitude of 51.5
                    ' is written as "51.5" even under a locale using commas; RetrieveControlValues
                    ' parses with the same culture.
                    writer.WriteLine(String.Format(CultureInfo.InvariantCulture, "Coordinate;{0};{1}", location.latitude, location.longitude))
                Next

            End Using
        Catch ex As Exception
            ' Output written before the failure stays in the file, so an error can leave a partial
            ' query file.
            showMessage($"An error occured: {ex.Message}")
        End Try

    End Sub

    Private Sub mnuSaveFilter_Click(sender As Object, e As EventArgs) Handles mnuSaveFilter.Click
        runSaveQueryFile()
    End Sub

    Private Sub runSaveQueryFile()

        With Me.dlgSave

            ' Re-saving offers the file last saved or loaded; without one the box shows the
            ' extension pattern.
            If Not String.IsNullOrEmpty(Me.currentFilename) Then
                .FileName = Me.currentFilename
            Else
                .FileName = "*.pgquery"
            End If

            .Filter = "(Photo GPS Extract Query File)|*.pgquery"
            .OverwritePrompt = True
            .Title = "Select a filename"

            If .ShowDialog() = DialogResult.OK Then
                ' The name is stored before saving, so it is kept even if SaveControlValues then
                ' reports an error.
                Me.currentFilename = .FileName
                SaveControlValues(.FileName)
            End If

        End With

    End Sub

    Private Sub runLoadQueryFile()

        With Me.dlgOpen

            .FileName = "*.pgquery"
            .Filter = "(Photo GPS Extract Query File)|*.pgquery"

            If .ShowDialog() = DialogResult.OK Then
                ' Like saving, a load remembers the chosen file so the next save defaults to it.
                Me.currentFilename = .FileName
                RetrieveControlValues(.FileName)
            End If

        End With


    End Sub

    Private Sub mnuLoadFilter_Click(sender As Object, e As EventArgs) Handles mnuLoadFilter.Click
        runLoadQueryFile()
    End Sub

    Private Sub setCheckedListBoxItemChecked(itemName As String, value As Boolean)

        ' The loop does not stop at the first match, so every item with the same text gets the
        ' value; a name that matches no item changes nothing.
        For i As Integer = 0 To Me.lstFilterOptions.Items.Count - 1
            If Me.lstFilterOptions.Items(i).ToString = itemName Then
                Me.lstFilterOptions.SetItemChecked(i, value)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Track points are cleared before reading, so a file with no Coordinate lines leaves the list
    ''' empty. Lines are applied in file order, and any line that splits into fewer than three
    ''' parts is ignored.
    ''' </summary>
    Public Sub RetrieveControlValues(filePath As String)

        Try

            ' Cleared before the file is opened, so a file that cannot be opened still leaves the
            ' track points empty.
            Me.currentTrackPointLocations.Clear()

            Using reader As New StreamReader(filePath)
                While Not reader.EndOfStream
                    Dim line As String = reader.ReadLine()
                    ' Limiting the split to three parts keeps later semicolons in the value:
                    ' "TextBox;txtName;a;b" gives "TextBox", "txtName" and "a;b".
                    Dim parts As String() = line.Split(New Char() {";"c}, 3)

                    If parts.Length = 3 Then

                        Dim controlType As String = parts(0)
                        Dim controlName As String = parts(1)
                        Dim controlValue As String = parts(2)

                        ' A CheckedListBox line's middle part is an item's text, not a control
                        ' name.
                        If controlType = "CheckedListBox" Then

                            Dim itemName As String = controlName
                            Dim itemValue As Boolean

                            If Boolean.TryParse(controlValue, itemValue) Then
                                setCheckedListBoxItemChecked(itemName, itemValue)
                            End If

                            ' For each CheckedListBox line, even one whose value fails to parse,
                            ' the last list item is selected and processListViewSelectionChanged
                            ' runs again.
                            Me.lstFilterOptions.SelectedIndex = Me.lstFilterOptions.Items.Count - 1
                            processListViewSelectionChanged()

                        ElseIf controlType = "Coordinate" Then

                            Dim lat As Double
                            Dim lon As Double

                            ' A Coordinate line is added only if both latitude and longitude
                            ' parse; NumberStyles.Any with the invariant culture matches the
                            ' format written by SaveControlValues.
                            If Double.TryParse(parts(1), NumberStyles.Any, CultureInfo.InvariantCulture, lat) AndAlso Double.TryParse(parts(2), NumberStyles.Any, CultureInfo.InvariantCulture, lon) Then
                                Me.currentTrackPointLocations.Add(New coordinate(lat, lon))
                            End If

                        Else
                            ' Iterate over all controls in the form
                            For Each tab As TabPage In Me.TabControl1.TabPages
                                ' Only direct children of the tab pages are searched, mirroring
                                ' what SaveControlValues writes, and a name matching no control is
                                ' skipped.
                                For Each ctrl As Control In tab.Controls

                                    ' The type stored in the file decides the cast, so the named
                                    ' control must be of that type.
                                    If ctrl.Name = controlName Then

                                        If controlType = "TextBox" Then
                                            Dim txtBox As TextBox = DirectCast(ctrl, TextBox)
                                            txtBox.Text = controlValue
                                        ElseIf controlType = "CheckBox" Then
                                            Dim val As Boolean
                                            If Boolean.TryParse(controlValue, val) Then
                                                Dim chkBox As CheckBox = DirectCast(ctrl, CheckBox)
                                                chkBox.Checked = val
                                            End If
                                        ElseIf controlType = "RadioButton" Then
                                            Dim val As Boolean
                                            If Boolean.TryParse(controlValue, val) Then
                                                Dim rdoBtn As RadioButton = DirectCast(ctrl, RadioButton)
                                                rdoBtn.Checked = val
                                            End If
                                        End If

                                        ' Exit For ends only the inner loop, so the remaining tab
                                        ' pages are still searched.
                                        Exit For
                                    End If
                                Next
                            Next
                        End If
                    End If
                End While
            End Using

            ' Runs once after all lines are applied, and is skipped if any step throws.
            refreshTrackList()

        Catch ex As Exception
            showMessage($"An error occured: {ex.Message}")
        End Try


    End Sub

    Private Sub mnuDebug_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDebug.Click

        ' getSelectedIndex gives -1 when no track is selected, and then nothing is shown.
        Dim index As Integer = getSelectedIndex(Me.lstTracks)

        If -1 < index Then
            Dim result As SearchResult = Me.currentSearchResults(index)

            Dim viewPort As (coordinate, coordinate) = Me.getBounds.Invoke()
            Dim viewArea As New Area(viewPort.Item1, viewPort.Item2)
            Dim temp As New StringBuilder

            temp.AppendLine("ViewPort:")
            temp.AppendLine($"NW: {viewPort.Item1.getAsString}")
            temp.AppendLine($"SE: {viewPort.Item2.getAsString}")

            temp.AppendLine("")

            temp.AppendLine("Track:")
            temp.AppendLine($"NW: {result._trackArea.getNW.getAsString}")
            temp.AppendLine($"SE: {result._trackArea.getSE.getAsString}")

            ' Reports whether the selected track's bounding area lies inside the current map view,
            ' built from the getBounds corners.
            Dim d As Boolean = viewArea.containsArea(result._trackArea)

            temp.AppendLine("")
            temp.AppendLine("")

            temp.AppendLine($"isContained: {d}")

            showMessage(temp.ToString)

        End If

    End Sub

    Private Sub mnuShowTrackPoints_Click(sender As Object, e As EventArgs) Handles mnuShowTrackPoints.Click
        Me.mnuShowTrackPoints.Checked = Not Me.mnuShowTrackPoints.Checked
    End Sub

    Private Sub mnuShowTrackOnMap_Click(sender As Object, e As EventArgs) Handles mnuShowTrackOnMap.Click

        ' The selected track is loaded first, then the map is zoomed to its bounding area if a
        ' track is still selected.
        loadSelectedTrack()

        Dim index As Integer = getSelectedIndex(Me.lstTracks)

        If -1 < index Then

            Me.chkSynMainScreen.Checked = False

            Dim result As SearchResult = Me.currentSearchResults(index)

            RaiseEvent zoomToArea(result._trackArea.getNW, result._trackArea.getSE)

        End If
    End Sub

    Private Sub mnuMaxAccuracy_Click(sender As Object, e As EventArgs) Handles mnuMaxAccuracy.Click
        Me.mnuMaxAccuracy.Checked = Not Me.mnuMaxAccuracy.Checked
    End Sub

    Private Sub mnuAddLocationFromPhoto_Click(sender As Object, e As EventArgs) Handles mnuAddLocationFromPhoto.Click

        With Me.dlgOpen

            .FileName = String.Empty
            .CheckFileExists = True
            .CheckPathExists = True
            .Multiselect = True
            .Filter = "Image Files|" & getFileDialogExtensions()

            If (.ShowDialog() = DialogResult.OK) Then

                ' The Using block disposes the extractor window once its dialog closes.
                Using x As New frmExtractorEngine(frmExtractorEngine.operatingModes.MAP_LOADER)
                    With x

                        ' This loader always allows items to be added.
                        .MapCanLoadItems = Function() As Boolean

                                               Return True
                                           End Function
                        ' Each photo read with a location becomes a track point.
                        AddHandler .add_photo_to_map, Sub(photo As PhotoInfo) addCoordinatesToList(photo.getCoordinates)

                        ' Handlers are attached before startExtraction, so no extracted photo is
                        ' missed; singleResultMode False lets all chosen files be processed.
                        Me.Cursor = Cursors.Default

                        .engine = New BatchExtractorEngine(Me.dlgOpen.FileNames.ToList)
                        .engine.singleResultMode = False
                        .engine.startExtraction()
                        .ShowDialog()

                    End With
                End Using


            End If

        End With

    End Sub

    Private Sub PropertiesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropertiesToolStripMenuItem.Click

        Dim searchResult As SearchResult = Nothing

        If tryGetSelectedTrack(searchResult) Then

            Dim txt As New StringBuilder

            txt.AppendLine($"Date: {searchResult.trackStartDate.ToShortDateString}")
            txt.AppendLine($"UTC Time: {searchResult.trackStartDate.ToShortTimeString}")

            txt.AppendLine("")

            txt.AppendLine($"Name: {searchResult.trackName}")

            If Me.isUsingMetricUnit Then
                txt.AppendLine($"Distance: {searchResult.distance} km")
                txt.AppendLine($"Speed Average: {searchResult.speed_Avg} km/h")
                txt.AppendLine($"Speed Max: {searchResult.speed_Max} km/h")
            Else
                ' Kilometres are multiplied by 0.621371 and rounded to one decimal, so 10 km shows
                ' as 6.2 mi; metric values are shown unrounded.
                txt.AppendLine($"Distance: {Math.Round(searchResult.distance * 0.621371, 1)} mi")
                txt.AppendLine($"Speed Average: {Math.Round(searchResult.speed_Avg * 0.621371, 1)} mph")
                txt.AppendLine($"Speed Max: {Math.Round(searchResult.speed_Max * 0.621371, 1)} mph")
            End If

            txt.AppendLine()
            txt.AppendLine("Last Modified: " & searchResult.lastModified.ToShortDateString & " " & searchResult.lastModified.ToShortTimeString)

            showMessage(txt.ToString)

        End If

    End Sub

    ''' <summary>
    ''' Syncs the menu check and the track list's second column header with the saved UTC setting.
    ''' </summary>
    Private Sub setUTCoptions()

        Me.mnuAutoConvertUTC.Checked = My.Settings.autoConvertUTC
        Me.lstTracks.Columns(1).Text = getUtcColumnName()
        Me.lstTrackPoints.Refresh()

    End Sub
    Private Sub mnuAutoConvertUTC_Click(sender As Object, e As EventArgs) Handles mnuAutoConvertUTC.Click
        ' The toggle is saved at once so it persists, then the menu and column are refreshed from
        ' it.
        My.Settings.autoConvertUTC = Not My.Settings.autoConvertUTC
        My.Settings.Save()
        setUTCoptions()
    End Sub

    Private Sub inpDate_MouseDown(sender As Object, e As MouseEventArgs) Handles inpMaxDate.MouseDown, inpMinDate.MouseDown
        If e.Button = MouseButtons.Right Then
            ' Both date inputs share conDateOptions, shown at the click point on whichever input
            ' raised the event.
            conDateOptions.Show(DirectCast(sender, Control), e.Location)
        End If
    End Sub

    Private Sub fillDateOptions()

        ' Each date input gets an empty menu of its own; presets are shown from conDateOptions by
        ' the mouse handlers instead.
        Me.inpMinDate.ContextMenuStrip = New ContextMenuStrip
        Me.inpMaxDate.ContextMenuStrip = New ContextMenuStrip

        ' Clearing first keeps a repeated call from adding each preset twice.
        conDateOptions.Items.Clear()

        addDateOption("Today", DATEFILTERS.TODAY)
        addDateOption("This Week", DATEFILTERS.THIS_WEEK)
        addDateOption("Last Week", DATEFILTERS.LAST_WEEK)
        addDateOption("This Month", DATEFILTERS.THIS_MONTH)
        addDateOption("Last Month", DATEFILTERS.LAST_MONTH)
        addDateOption("Month To Date", DATEFILTERS.MONTH_TO_DATE)
        addDateOption("This Year", DATEFILTERS.THIS_YEAR)
        addDateOption("Last Year", DATEFILTERS.LAST_YEAR)
        addDateOption("Year To Date", DATEFILTERS.YEAR_TO_DATE)
        addDateOption("Clear ...", DATEFILTERS.CLEAR)

    End Sub

    Private Sub addDateOption(name As String, type As DATEFILTERS)

        Dim x As New ToolStripMenuItem(name)
        ' The lambda captures this item's filter type, and clicking it sets both the minimum and
        ' maximum date inputs through setDatesForFilterType.
        AddHandler x.Click, Sub() setDatesForFilterType(type, inpMinDate, inpMaxDate)
        Me.conDateOptions.Items.Add(x)

    End Sub

    Private Sub cmdFilters_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdFilters.MouseDown
        If e.Button = MouseButtons.Left Then
            ' A left click on the filter button opens the same preset menu as a right click on a
            ' date input.
            conDateOptions.Show(Me.cmdFilters, e.Location)
        End If
    End Sub

    Private Sub zoomToCompleteTrack()

        Dim searchResult As SearchResult = Nothing

        If tryGetSelectedTrack(searchResult) Then

            ' Sync with the main screen is turned off before the zoom event is raised, as in the
            ' other zoom handlers.
            Me.chkSynMainScreen.Checked = False

            RaiseEvent zoomToArea(searchResult._trackArea.getNW, searchResult._trackArea.getSE)

        End If
    End Sub

    Private Sub mnuZoomCompleteTrack_Click(sender As Object, e As EventArgs) Handles mnuZoomCompleteTrack.Click
        zoomToCompleteTrack()
    End Sub

    Private Sub mnuZoomStart_Click(sender As Object, e As EventArgs) Handles mnuZoomStart.Click

        Dim searchResult As SearchResult = Nothing

        If tryGetSelectedTrack(searchResult) Then

            Me.chkSynMainScreen.Checked = False

            RaiseEvent zoomTo(searchResult._startPoint)

        End If

    End Sub

    Private Sub muZoomEnd_Click(sender As Object, e As EventArgs) Handles muZoomEnd.Click

        Dim searchResult As SearchResult = Nothing

        If tryGetSelectedTrack(searchResult) Then

            Me.chkSynMainScreen.Checked = False

            RaiseEvent zoomTo(searchResult._endPoint)
        End If
    End Sub

    Private Sub conOptions_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles conOptions.Opening
        ' Delete File is shown only when the allowFileOperations setting is on; the Delete key in
        ' lstTracks checks the same setting.
        Me.mnuDeleteFile.Visible = My.Settings.allowFileOperations
    End Sub

    Private Sub removeFilenameFromSearchResult(filename As String)

        ' Walking backwards keeps RemoveAt from shifting entries not yet visited: removing index 3
        ' leaves 0 to 2 where they were.
        For i As Integer = Me.currentSearchResults.Count - 1 To 0 Step -1
            Dim result As SearchResult = Me.currentSearchResults(i)
            If result.filename = filename Then
                Me.currentSearchResults.RemoveAt(i)
            End If
        Next

        ' The status text and list count are updated even when no entry matched.
        Me.lblStatus.Text = $"{Me.currentSearchResults.Count} results found"
        updateListCount()

    End Sub

    Private Sub deleteSelectedFileFromList()

        Dim searchResult As SearchResult = Nothing

        If tryGetSelectedTrack(searchResult) Then
            If askYesNoQuestion($"Are you sure you want to delete the following file?{vbCrLf}{searchResult.filename}", "Delete File?") Then

                Try

                    'delete file
                    FileIO.FileSystem.DeleteFile(searchResult.filename, UIOption.OnlyErrorDialogs, RecycleOption.SendToRecycleBin)

                    'delete from database
                    Dim trackDatabase As New gpxDatabase
                    ' Only after the database entry is gone is the file removed from the in-memory
                    ' results.
                    trackDatabase.deleteFile(searchResult.filename)

                    removeFilenameFromSearchResult(searchResult.filename)

                Catch ex As Exception
                    showMessage($"An error occured: " & ex.Message)
                End Try
            End If
        End If
    End Sub

    Private Sub mnuDeleteFile_Click(sender As Object, e As EventArgs) Handles mnuDeleteFile.Click
        deleteSelectedFileFromList()
    End Sub

    Private Sub lstTrackPoints_DragEnter(sender As Object, e As DragEventArgs) Handles lstTrackPoints.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            ' Only a single dropped file ending in .jpg, in any letter case such as "IMG.JPG", is
            ' accepted; anything else shows the no-drop cursor.
            If files.Length = 1 AndAlso System.IO.Path.GetExtension(files(0)).Equals(".jpg", StringComparison.OrdinalIgnoreCase) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub lstTrackPoints_DragDrop(sender As Object, e As DragEventArgs) Handles lstTrackPoints.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            ' The same check is repeated on drop, since DragDrop gets its own event data.
            If files.Length = 1 AndAlso System.IO.Path.GetExtension(files(0)).Equals(".jpg", StringComparison.OrdinalIgnoreCase) Then
                loadCoordinatesFromPhotoFile(files(0))
            End If
        End If
    End Sub

    Private Sub loadCoordinatesFromPhotoFile(filename As String)

        ' A Nothing result adds nothing and shows no message here; read errors are handled by the
        ' INTERNAL_MESSAGE mode.
        Dim photoInfo As PhotoInfo = PhotoInfo.readFromFile(filename, PhotoInfo.exceptionHandler.INTERNAL_MESSAGE, True)

        If Not photoInfo Is Nothing Then
            If photoInfo.hasValidCoordinates Then
                addCoordinatesToList(photoInfo.getCoordinates)
            Else
                showMessage("The photo doesn't have any valid GPS coordinates")
            End If
        End If


    End Sub

    Private Sub lstTracks_KeyDown(sender As Object, e As KeyEventArgs) Handles lstTracks.KeyDown

        Select Case e.KeyCode
            Case Keys.Delete
                ' The Delete key follows the same allowFileOperations rule that hides the Delete
                ' File menu item.
                If My.Settings.allowFileOperations Then
                    deleteSelectedFileFromList()
                End If

        End Select

    End Sub
End Class
