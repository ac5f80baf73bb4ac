' Lets the user build a set of photo filters, run them over mapData on a background worker, and
' then export or hand off the matches. The filters list and the checked list box
' lstAvailableFilters are kept index for index. The min/max boxes and the compare-method combo
' always edit the filter at the list's selected index. A search validates every enabled filter,
' copies the map-search checkbox states into fields, and lets BgFilterer test each photo against
' all enabled filters plus the optional shape selection, filling mapDataFiltered and reporting a
' running count to the progress bar. When the worker finishes, export is enabled only if something
' matched, and later edits to the settings flag those results as stale.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO

Public Class frmFilter
    Dim escapeListener As New escapeKeyListener(Me, True)
    ''' <summary>
    ''' Entry i here is the same filter as item i of lstAvailableFilters, because frmFilter_Load
    ''' adds both in one loop; ItemCheck, validation and the editor handlers all rely on that
    ''' pairing.
    ''' </summary>
    Dim filters As New List(Of Filter)
    Public Event receivedList(ByVal data As Photo_Collection)
    Public Property mapData As Photo_Collection
    ''' <summary>
    ''' Filled by the background search and read by every export, save and hand-off action, so it
    ''' holds the matches of the most recent run, including a cancelled one.
    ''' </summary>
    Public Property mapDataFiltered As New Photo_Collection
    ''' <summary>
    ''' photoBelongsToSelections only recognises Circle and RectangleLocation items in this
    ''' collection and ignores anything else.
    ''' </summary>
    Dim loadedShapes As New Collection
    Public batchIsSynchronized As Boolean = False

    'Constants to change button text
    Const LBL_RUN As String = "Run Filter"
    Const LBL_CANCEL As String = "Cancel"
    ''' <summary>
    ''' Set to True just before code writes to the min/max boxes or the combo, so their change
    ''' handlers skip filterChanged. Each handler resets it to False after running, which is why the
    ''' flag is set again before every programmatic assignment.
    ''' </summary>
    Dim changeByCode As Boolean = False
    ''' <summary>
    ''' Only the export button depends on having results; it stays disabled until a search returns
    ''' at least one photo.
    ''' </summary>
    Private Sub doLabels(ByVal enable As Boolean)
        cmdExport.Enabled = enable
    End Sub

    'call this function every time you change something on the filter page
    Public Sub filterChanged()
        ' Nothing is flagged before the first search, or when the last search found no matches and
        ' export is already off.
        If Not firstSearch And cmdExport.Enabled Then
            EP.SetError(cmdExport, "Warning: the filter settings were changed since the last search." & vbNewLine & "You need to perform a new search before you can export the results.")
        End If
    End Sub

    Private Sub frmFilter_Load(sender As Object, e As EventArgs) Handles Me.Load
        mapDataFiltered.setStandAlone(True)
        ' Export stays off and the map link stays disabled until a search has run or map search is
        ' switched on.
        doLabels(False)
        lblResultCounter.Text = "No search executed yet"
        lblShowMap.Enabled = False
        Dim elevationUnit As String
        Dim elevationFactor As Double
        ' Imperial settings use the metre-per-foot and kilometre-per-mile factors (0.3048 and
        ' 1.609344), while metric uses 1; each factor and its unit label are handed to the
        ' matching Filter.
        If My.Settings.elevationInMeter Then
            elevationUnit = "m"
            elevationFactor = 1
        Else
            elevationUnit = "ft"
            elevationFactor = 0.3048
        End If
        Dim distanceUnit As String
        Dim distanceFactor As Double
        If My.Settings.unit_metric Then
            distanceUnit = "km"
            distanceFactor = 1
        Else
            distanceUnit = "mi"
            distanceFactor = 1.609344
        End If
        ' The culture's short date pattern is shown as the hint for the date filter, the same
        ' culture IsDate uses when validateInputType checks the input.
        Dim dateFormat As String = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        ' These names are also the keys BgFilterer_DoWork switches on, so renaming or adding a
        ' filter needs a matching Case there; the order here fixes each filter's index in the list
        ' box.
        filters.Add(New Filter("Filter on filename", Filter.filterType.STRING, Filter.selectionType.CONTAINS, String.Empty, 0))
        filters.Add(New Filter("Date Taken", Filter.filterType.DATE, Filter.selectionType.EQUALS, dateFormat, 0))
        filters.Add(New Filter("Distance from home", Filter.filterType.NUMBER, Filter.selectionType.BETWEEN, String.Format("distance ({0})", distanceUnit), distanceFactor))
        filters.Add(New Filter("Elevation", Filter.filterType.NUMBER, Filter.selectionType.BETWEEN, String.Format("elevation ({0})", elevationUnit), elevationFactor))
        filters.Add(New Filter("Direction", Filter.filterType.NUMBER, Filter.selectionType.BETWEEN, "direction (°)", 0))
        filters.Add(New Filter("Focal length", Filter.filterType.NUMBER, Filter.selectionType.BETWEEN, "mm", 1))
        filters.Add(New Filter("ISO sensitivity", Filter.filterType.NUMBER, Filter.selectionType.BETWEEN, "ISO (200)", 1))
        filters.Add(New Filter("Aperture", Filter.filterType.NUMBER, Filter.selectionType.BETWEEN, "F-num (2.8)", 1))
        ' Filling the list box in the same order as the filters list keeps item i bound to
        ' filters(i).
        For Each f In filters
            lstAvailableFilters.Items.Add(f.name)
        Next
        prgBar.Visible = False
        loadComboOptions()
        ' Selecting the first item raises lstAvailableFilters_SelectedIndexChanged, which loads
        ' that filter's values, cue text and compare options into the editors.
        lstAvailableFilters.SelectedIndex = 0


    End Sub
    ''' <summary>
    ''' Numeric filters get comparison and range options, while other filters get equality and
    ''' containment options; clearing the items first drops the current selection, so callers
    ''' reselect afterwards.
    ''' </summary>
    Public Sub loadComboOptions(Optional ByVal showNumericOptions As Boolean = True)
        cmbCompareMethods.Items.Clear()
        With cmbCompareMethods.Items
            If showNumericOptions Then
                .Add("Equals")
                .Add("Does not equal")
                .Add("Less than")
                .Add("More than")
                .Add("Between")
                .Add("Not Between")
            Else
                .Add("Equals")
                .Add("Does not equal")
                .Add("Contains")
                .Add("Contains not")
            End If
        End With
    End Sub
    ''' <summary>
    ''' Turns a combo caption back into the enum; the captions must match loadComboOptions exactly,
    ''' and any unknown text, including an empty one, falls back to EQUALS.
    ''' </summary>
    Private Function getMethodFromName(ByVal name As String) As Filter.selectionType
        Select Case name
            Case "Equals" : Return Filter.selectionType.EQUALS
            Case "Does not equal" : Return Filter.selectionType.EQUALS_NOT
            Case "Less than" : Return Filter.selectionType.LESS_THAN
            Case "More than" : Return Filter.selectionType.MORE_THAN
            Case "Between" : Return Filter.selectionType.BETWEEN
            Case "Not Between" : Return Filter.selectionType.NOT_BETWEEN
            Case "Contains" : Return Filter.selectionType.CONTAINS
            Case "Contains not" : Return Filter.selectionType.CONTAINS_NOT
            Case Else : Return Filter.selectionType.EQUALS
        End Select
    End Function
    ''' <summary>
    ''' Only the two range methods need an upper bound, so only BETWEEN and NOT_BETWEEN show the max
    ''' box and its "and" label.
    ''' </summary>
    Private Sub setVisibility(ByVal method As Filter.selectionType)
        Select Case method
            Case Filter.selectionType.BETWEEN : inpMaxValue.Visible = True 'as soon as we use a between statement, we need to show the max value
            Case Filter.selectionType.CONTAINS : inpMaxValue.Visible = False 'if we use an equals or equals not, we need to hide the max value
            Case Filter.selectionType.CONTAINS_NOT : inpMaxValue.Visible = False
            Case Filter.selectionType.EQUALS : inpMaxValue.Visible = False
            Case Filter.selectionType.EQUALS_NOT : inpMaxValue.Visible = False
            Case Filter.selectionType.LESS_THAN : inpMaxValue.Visible = False
            Case Filter.selectionType.MORE_THAN : inpMaxValue.Visible = False
            Case Filter.selectionType.NOT_BETWEEN : inpMaxValue.Visible = True
        End Select
        lblAnd.Visible = inpMaxValue.Visible 'lblAnd is linked to the visibility of inpMaxValue
    End Sub


    Private Sub lstAvailableFilters_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstAvailableFilters.ItemCheck
        Dim indexNum As Integer = e.Index
        ' Uses NewValue because the item's checked state has not yet changed when ItemCheck fires.
        filters(indexNum).enabled = e.NewValue = CheckState.Checked
        filterChanged()
    End Sub

    Private Sub lstAvailableFilters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAvailableFilters.SelectedIndexChanged
        'remove possible error provider messages, as these were set when switching filter
        EP.SetError(inpMinValue, String.Empty)
        EP.SetError(inpMaxValue, String.Empty)
        Dim indexNum As Integer = getCurrentIndex()
        ' Both text assignments are preceded by setting the flag, because the first TextChanged
        ' handler clears it.
        changeByCode = True
        inpMinValue.Text = filters(indexNum).min
        changeByCode = True
        inpMaxValue.Text = filters(indexNum).max
        CuebannerText.SetCueText(inpMinValue, filters(indexNum).previewText)
        CuebannerText.SetCueText(inpMaxValue, filters(indexNum).previewText)
        ' Rebuilding the combo for this filter's kind means the method captions offered depend on
        ' which filter is selected.
        loadComboOptions(filters(indexNum).isNumericFilter)

        'checks which method is selected for the selected Filter
        Dim methodname As Filter.selectionType = filters(indexNum).selection
        Debug.print("our selection from memory:" & CInt(methodname))
        ' Scans the freshly loaded captions for the one whose enum matches the stored method.
        ' Selecting it fires cmbCompareMethods_SelectedIndexChanged, which sets max-box visibility
        ' and writes the same method back without flagging a change.
        For i = 0 To cmbCompareMethods.Items.Count - 1
            If (methodname = getMethodFromName(cmbCompareMethods.Items(i).ToString)) Then
                changeByCode = True
                cmbCompareMethods.SelectedIndex = i
            End If
        Next


    End Sub

    Private Function getCurrentIndex() As Integer
        Return lstAvailableFilters.SelectedIndex
    End Function
    ''' <summary>
    ''' Stores the text into the selected filter on every change, whether typed or loaded. Text in
    ''' either box checks the filter, and the filter is unchecked only when both boxes are empty.
    ''' </summary>
    Private Sub inpMinValue_TextChanged(sender As Object, e As EventArgs) Handles inpMinValue.TextChanged
        Dim indexNum As Integer = getCurrentIndex()
        filters(indexNum).min = inpMinValue.Text
        If Not changeByCode Then filterChanged()
        If inpMinValue.Text.Length > 0 Then
            'if one of the textboxes is filled in, we check the appropriate box
            lstAvailableFilters.SetItemChecked(lstAvailableFilters.SelectedIndex, True)
        ElseIf inpMaxValue.Text.Length = 0 Then
            'uncheck the box as soon as both boxes are empty
            lstAvailableFilters.SetItemChecked(lstAvailableFilters.SelectedIndex, False)
        End If
        changeByCode = False
    End Sub

    ''' <summary>
    ''' Mirrors inpMinValue_TextChanged for the upper bound, with the same rule that the filter
    ''' stays checked while either box has text.
    ''' </summary>
    Private Sub inpMaxValue_TextChanged(sender As Object, e As EventArgs) Handles inpMaxValue.TextChanged
        Dim indexNum As Integer = getCurrentIndex()
        filters(indexNum).max = inpMaxValue.Text
        If Not changeByCode Then filterChanged()
        If inpMaxValue.Text.Length > 0 Then
            'if one of the textboxes is filled in, we check the appropriate box
            lstAvailableFilters.SetItemChecked(lstAvailableFilters.SelectedIndex, True)
        ElseIf inpMinValue.Text.Length = 0 Then
            'uncheck the box as soon as both boxes are empty
            lstAvailableFilters.SetItemChecked(lstAvailableFilters.SelectedIndex, False)
        End If
        changeByCode = False
    End Sub

    Private Sub cmbCompareMethods_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCompareMethods.SelectedIndexChanged
        Dim indexNum As Integer = getCurrentIndex()
        ' Reads the caption rather than the index, because numeric and non-numeric filters list
        ' different captions at the same positions.
        Dim method As Filter.selectionType = getMethodFromName(cmbCompareMethods.Text)
        setVisibility(method)
        filters(indexNum).selection = method
        If Not changeByCode Then filterChanged()
        changeByCode = False
    End Sub
    Private Function validateInputType(ByVal value As String, ByVal type As Filter.filterType) As Boolean
        Select Case type
            ' Dates must parse and contain no space, so "5/3/2021 10:00" is rejected while
            ' "5/3/2021" passes, provided the current culture reads it as a date.
            Case Filter.filterType.DATE : Return value.Contains(" ") = False AndAlso IsDate(value)
            Case Filter.filterType.NUMBER : Return IsNumeric(value)
            ' Filename filters accept any input, including an empty string.
            Case Filter.filterType.STRING : Return True
            Case Else : Return False
        End Select
    End Function
    Private Function validateLine(ByVal currentLine As Filter) As Boolean
        ' Range methods need both bounds to parse; every other method checks only min, so a
        ' leftover max value is ignored.
        If currentLine.selection = Filter.selectionType.BETWEEN OrElse currentLine.selection = Filter.selectionType.NOT_BETWEEN Then
            Return validateInputType(currentLine.min, currentLine.type) AndAlso validateInputType(currentLine.max, currentLine.type)
        Else
            Return validateInputType(currentLine.min, currentLine.type)
        End If
    End Function
    ''' <summary>
    ''' Walks every filter but validates only the enabled ones, stopping at the first bad one;
    ''' lijnNummer counts disabled filters too, so it stays equal to the list box index.
    ''' </summary>
    Private Function validateFilters() As Boolean
        Dim foutmelding As String = String.Empty
        Dim lijnNummer As Integer = -1
        validateFilters = True 'set the default value for validation to true, assuming that nothing is wrong...
        For Each i As Filter In filters
            lijnNummer += 1
            If i.enabled Then 'if the checkbox for this field is not selected, we don't need to check it
                If validateLine(i) = True Then
                    ' A passing filter clears any error marker left by an earlier check.
                    EP.SetError(inpMinValue, String.Empty)
                    EP.SetError(inpMaxValue, String.Empty)
                Else
                    validateFilters = False 'set it to false to set the return value to false
                    ' The list is switched to the failing filter before the errors are set,
                    ' because SelectedIndexChanged clears both error markers; reversing the order
                    ' would wipe the new messages.
                    lstAvailableFilters.SelectedIndex = lijnNummer
                    EP.SetError(inpMinValue, String.Format("Wrong input type. Expected: {0},{1}", filters(lijnNummer).formatDescription(), filters(lijnNummer).previewText))
                    EP.SetError(inpMaxValue, String.Format("Wrong input type. Expected: {0},{1}", filters(lijnNummer).formatDescription(), filters(lijnNummer).previewText))
                    Exit For
                End If
            End If
        Next
    End Function


    'Very elaborate function to check whether the user activated the distance from reference functionality 
    Private Function referenceOptionChecked() As Boolean
        ' Matches items by caption text and returns the check state of the first item with that
        ' caption, or False when no item carries it.
        For i = 0 To lstAvailableFilters.Items.Count - 1
            If CStr(lstAvailableFilters.Items(i)) = "Distance from reference" Then
                Return lstAvailableFilters.GetItemCheckState(i) = CheckState.Checked
            End If
        Next
        Return False
    End Function

    Dim mapSearch As Boolean = False
    Dim mapSearchIncludes As Boolean = True
    Dim firstSearch As Boolean = True
    Dim defaultLatitude As Double
    Dim defaultLongitude As Double
    Dim defaultZoom As Double
    Private Sub cmdFindResults_Click(sender As Object, e As EventArgs) Handles cmdFindResults.Click
        ' With no shapes, include mode would drop every photo and exclude mode would keep every
        ' photo, so the run continues only on an explicit Yes.
        If chkEnableMapSearch.Checked And loadedShapes.Count = 0 Then
            If MsgBox("You have enabled the map-search but didn't create any selection shapes. Are you sure you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "No selection shapes made") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        ' The checkbox states are copied into fields before the worker starts, and DoWork reads
        ' only these fields, so changing the controls during a run does not affect it.
        mapSearch = chkEnableMapSearch.Checked
        mapSearchIncludes = cbIncludeSelections.Checked

        'first, check if everything is filled in correctly...
        If Not validateFilters() Then
            MsgBox("One or more inputs are not filled in correctly. Please correct them first.", MsgBoxStyle.Information, "Wrong input")
            Exit Sub
        End If

        'check if the selected options is active before canceling it
        If BgFilterer.IsBusy Then
            If MsgBox("There is already a search in progress. Do you want to cancel the current search?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Cancel active search?") = MsgBoxResult.Yes Then
                BgFilterer.CancelAsync()
            End If
            Exit Sub
        End If
        firstSearch = False
        ' The filtered collection is emptied before the run, because DoWork adds matches to it
        ' directly.
        mapDataFiltered.closeAll(False)

        prgBar.Minimum = 0
        ' The maximum is the photo count rather than 100, because the worker reports how many
        ' photos it has processed.
        prgBar.Maximum = mapData.count
        prgBar.Value = 0
        prgBar.Visible = True

        Cursor = Cursors.WaitCursor
        BgFilterer.RunWorkerAsync()

        'change button text so user can cancel it
        cmdFindResults.Text = LBL_CANCEL
    End Sub

    ''' <summary>
    ''' The actual selection function. For each foto, the code checks if all selected filters are passed.
    ''' </summary>
    ''' <param name="sender">unused</param>
    ''' <param name="e">unused</param>
    Private Sub BgFilterer_DoWork(sender As Object, e As DoWorkEventArgs) Handles BgFilterer.DoWork
        ' Every enabled filter is evaluated for each photo with no early exit, and a photo is kept
        ' only if none of them fails. The home latitude and longitude from settings serve as the
        ' reference point for the distance filter.
        Dim result As Photo_Collection = New Photo_Collection
        Dim progress As Integer = 0
        Dim referenceCoord As coordinate = New coordinate(My.Settings.homeLatitude, My.Settings.homeLongitude)
        For Each p As PhotoInfo In mapData.getPhotos()
            Dim include As Boolean = True
            For Each f In filters
                If f.enabled Then
                    Select Case f.name 'depending on the type of field, the requested action is performed
                        Case "Filter on filename"
                            ' Only the file name part is tested, so folder names in the path never
                            ' match.
                            If f.testString(IO.Path.GetFileName(p.FileName)) = False Then include = False
                        Case "Date Taken"
                            If f.testDate(p.exifDate) = False Then include = False
                        Case "Distance from home"
                            ' Photos without a location are never excluded by this filter; only
                            ' photos that have one are tested.
                            If p.hasLocation Then
                                Dim firstCoord As New coordinate(p.latitude, p.longitude)
                                Dim distanceTo As Double = referenceCoord.distanceTo(firstCoord)
                                If f.testNumber(distanceTo) = False Then include = False
                            End If
                        Case "Elevation"
                            ' A photo with no recorded elevation is tested as 0 rather than
                            ' skipped, so it passes or fails like a photo at exactly 0.
                            Dim photoValue As Double = 0
                            If p.elevation.HasValue Then photoValue = p.elevation
                            If f.testNumber(photoValue) = False Then include = False
                        Case "Direction"
                            ' A missing direction is likewise tested as 0.
                            Dim photoValue As Double = 0
                            If p.direction.HasValue Then photoValue = p.direction
                            If f.testNumber(photoValue) = False Then include = False
                        Case "Focal length"
                            If f.testNumber(p.focalLength) = False Then include = False
                        Case "ISO sensitivity"
                            If f.testNumber(p.ISO) = False Then include = False
                        Case "Aperture"
                            If f.testNumber(p.aperture) = False Then include = False
                    End Select
                End If
                'Add handling for new entry here
            Next
            'if we get to this point, we can perform a final check whether the photo should be included or not.
            If mapSearch AndAlso mapSearchIncludes <> photoBelongsToSelections(p) Then include = False

            'Before we check the next photo, we need to report the progress in the progressbar
            progress = progress + 1
            ' The value is a running count (1, 2, 3 ...) that lines up with the progress bar
            ' maximum set to mapData.count.
            BgFilterer.ReportProgress(progress)

            'Add the photo to the export list only when it passed the selection
            If include Then
                ' Each match goes into both the form's mapDataFiltered and the local result, which
                ' becomes e.Result.
                mapDataFiltered.addPhoto(p, False)
                result.addPhoto(p, False)
            End If

            'if there is a request to cancel this background worker, we should cancel it
            If BgFilterer.CancellationPending Then
                Exit For
            End If
        Next
        ' A cancelled run returns Nothing, but photos matched before the cancel stay in
        ' mapDataFiltered.
        If BgFilterer.CancellationPending Then
            e.Result = Nothing
        Else
            e.Result = result
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the photo lies in at least one loaded shape; a photo without valid
    ''' coordinates is never inside one.
    ''' </summary>
    Private Function photoBelongsToSelections(ByVal photo As PhotoInfo) As Boolean
        Dim result As Boolean = False
        If photo.hasValidCoordinates Then
            Dim coord As New coordinate(photo.latitude, photo.longitude)
            For Each shape In loadedShapes
                If TypeOf (shape) Is Circle Then
                    With DirectCast(shape, Circle)
                        ' The radius is divided by 1000 before being compared with distanceTo, so
                        ' a radius of 2500 is tested against a distance of 2.5; a point exactly on
                        ' the edge counts as outside.
                        If .center.distanceTo(coord) < .radius / 1000 Then result = True
                    End With
                End If
                If TypeOf (shape) Is RectangleLocation Then
                    With DirectCast(shape, RectangleLocation)
                        ' Strict comparisons on both axes mean points on the border count as
                        ' outside, and NE must hold the larger latitude and longitude for any
                        ' point to match.
                        If .NE.latitude > coord.latitude And .NE.longitude > coord.longitude And .SW.latitude < coord.latitude And .SW.longitude < coord.longitude Then result = True
                    End With
                End If
            Next
        End If
        Return result
    End Function

    Private Sub BgFilterer_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BgFilterer.ProgressChanged
        ' ProgressPercentage carries the photo count sent by DoWork, not a percentage.
        prgBar.Value = e.ProgressPercentage
    End Sub

    Private Sub BgFilterer_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BgFilterer.RunWorkerCompleted
        Dim result As Object = e.Result
        Dim data As New Photo_Collection
        prgBar.Visible = False
        ' A cancelled run gives Nothing here, so data stays an empty collection, the counter shows
        ' 0 and export stays disabled.
        If Not result Is Nothing AndAlso TypeOf (result) Is Photo_Collection Then
            data = CType(result, Photo_Collection)
        End If
        ' The stale-results warning is cleared, since the counter now reflects the settings just
        ' used.
        EP.SetError(cmdExport, String.Empty)
        Cursor = Cursors.Default
        cmdFindResults.Text = LBL_RUN
        doLabels(data.count > 0)
        lblResultCounter.Text = String.Format("There are {0} matching photos", data.count)
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' Setting DialogResult closes the form when it is shown modally; Exit reports OK, while
        ' cmdClose reports Cancel.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        ' The check is on the unfiltered mapData, and the export menu opens at the button's
        ' centre.
        If mapData.count > 0 Then
            mnuExportMethods.Show(cmdExport, CInt(cmdExport.Width / 2), CInt(cmdExport.Height / 2))
        Else
            showMessage("Unable to continue: There is no data to export.")
        End If
    End Sub

    Private Sub cmdExportClipboard_Click(sender As Object, e As EventArgs) Handles cmdExportClipboard.Click
        ' Each export action builds a new Exporter over the photos found by the last search.
        Dim exp As New Exporter(mapDataFiltered.getPhotos)
        exp.copyToCSV(False)
    End Sub

    Private Sub cmdExportCSV_Click(sender As Object, e As EventArgs) Handles cmdExportCSV.Click
        Dim exp As New Exporter(mapDataFiltered.getPhotos)
        exp.doExport(Exporter.ExportType.EXPORT_CSV)
    End Sub

    Private Sub cmdExportGoogleEarth_Click(sender As Object, e As EventArgs) Handles cmdExportGoogleEarth.Click
        Dim exp As New Exporter(mapDataFiltered.getPhotos)
        Dim destinationFile As String = String.Empty
        ' GPS decoding is switched off only for the KML export.
        exp.enableGpsDecoder = False

        exp.doExport(Exporter.ExportType.EXPORT_KML)
    End Sub

    Private Sub cmdExportToGPX_Click(sender As Object, e As EventArgs) Handles cmdExportToGPX.Click
        Dim exp As New Exporter(mapDataFiltered.getPhotos)
        exp.doExport(Exporter.ExportType.EXPORT_GPX)
    End Sub

    Private Sub cmdExportHTML_Click(sender As Object, e As EventArgs) Handles cmdExportHTML.Click
        Dim exp As New Exporter(mapDataFiltered.getPhotos)
        exp.doExport(Exporter.ExportType.EXPORT_HTML)
    End Sub

    Private Sub cmdSaveMap_Click(sender As Object, e As EventArgs) Handles cmdSaveMap.Click
        'save data as a mapfile
        Try
            Using SD As New SaveFileDialog
                With SD
                    .FileName = String.Empty
                    .CheckPathExists = True
                    .OverwritePrompt = True
                    .Title = "Select a file to save your map to"
                    .Filter = PGE_Filter
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Writes UTF-8 text and overwrites any existing file (append is False);
                        ' the serializer is built for the runtime type of the collection getPhotos
                        ' returns.
                        Dim file As New System.IO.StreamWriter(.FileName, False, System.Text.Encoding.UTF8)
                        Dim x As New XmlSerializer(mapDataFiltered.getPhotos.GetType())
                        x.Serialize(file, mapDataFiltered.getPhotos)
                        file.Close()
                        MsgBox("The file has been saved", MsgBoxStyle.Information, "Mapfile saved")
                    End If
                End With
            End Using
        Catch ex As Exception
            MsgBox("An error occured while saving the map: " & ex.Message, MsgBoxStyle.Critical, "Error while saving map")
        End Try
    End Sub


    Private Sub chkEnableMapSearch_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableMapSearch.CheckedChanged
        ' The include/exclude options and the map link can be used only while map search is on.
        cbIncludeSelections.Enabled = chkEnableMapSearch.Checked
        cbExcludeSelections.Enabled = chkEnableMapSearch.Checked
        lblShowMap.Enabled = chkEnableMapSearch.Checked
        filterChanged()
    End Sub

    Private Function calcArea() As Area
        ' Bounds start at the opposite extremes and close in on the photos. For photos at
        ' latitudes 10 and 20, top ends at 10, the smallest latitude, and bottom at 20, the
        ' largest; left and right take the smallest and largest longitude. With no valid
        ' coordinates, the initial 90, -90, 180 and -180 are returned unchanged.
        Dim top As Double = 90
        Dim bottom As Double = -90
        Dim left As Double = 180
        Dim right As Double = -180
        For Each foto In mapData.getPhotos
            If foto.hasValidCoordinates Then
                If foto.latitude < top Then top = foto.latitude
                If foto.latitude > bottom Then bottom = foto.latitude
                If foto.longitude < left Then left = foto.longitude
                If foto.longitude > right Then right = foto.longitude
            End If
        Next
        Return New Area(top, bottom, left, right)
    End Function

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        'save the filters to a file
        Try
            Using SD As New SaveFileDialog
                With SD
                    .FileName = String.Empty
                    .CheckPathExists = True
                    .OverwritePrompt = True
                    .Title = "Select a file to save your filters to"
                    .Filter = "Photo GPS Extract Selection Filter (*.PGEF)|*.PGEF"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The whole filters list, including disabled entries with their min, max
                        ' and method, is wrapped in a FilterFile and serialised as XML.
                        Dim fileData As New FilterFile
                        fileData.filters = filters

                        Dim file As New System.IO.StreamWriter(.FileName)
                        Dim x As New XmlSerializer(fileData.GetType)
                        x.Serialize(file, fileData)
                        file.Close()
                        MsgBox("The filters has been saved", MsgBoxStyle.Information, "Filters saved")
                    End If
                End With
            End Using
        Catch ex As Exception
            MsgBox("An error occured while saving the map: " & ex.Message, MsgBoxStyle.Critical, "Error while saving map")
        End Try
    End Sub

    Private Sub cmdCopyToFolder_Click(sender As Object, e As EventArgs) Handles cmdCopyToFolder.Click
        Dim exp As New Exporter(mapDataFiltered.getPhotos)
        ' Copying goes ahead only when the Exporter's loadedList has at least one entry.
        If exp.loadedList IsNot Nothing AndAlso exp.loadedList.Count > 0 Then
            With dlgFolder
                .Description = "Select a folder you want to copy the loaded photos to"
                .ShowNewFolderButton = True
                ' Any dialog result other than Cancel proceeds with the selected path.
                If .ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                    Using cf As New frmCopyFiles
                        cf.fileList = exp.loadedList
                        cf.destFolder = .SelectedPath
                        ' Offers to open the folder only when the copy dialog returns OK and
                        ' reports at least one copied file.
                        If cf.ShowDialog = Windows.Forms.DialogResult.OK And cf.someFilesCopied Then
                            If MsgBox("Do you want to open the folder with the copied files in Windows Explorer?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Open folder?") = MsgBoxResult.Yes Then openWithDefaultProgram(.SelectedPath, False)
                        End If
                    End Using
                End If
            End With
        Else
            MsgBox("there are currently no photos loaded", MsgBoxStyle.Information, "No photos to copy")
        End If
    End Sub

    Private Sub mnuResultsToBatchExtractor_Click(sender As Object, e As EventArgs) Handles mnuResultsToBatchExtractor.Click
        ' isSynchronized is read from Photo_Collection itself rather than from this form's data,
        ' so the hand-off is blocked whenever linked mode is active.
        If Photo_Collection.isSynchronized Then
            MsgBox("The data in the Batch Extractor is currently linked to the Google Maps on the main screen. You cannot export the data while this linked-mode is active..", MsgBoxStyle.Information, "Linked-mode enabled")
            Exit Sub
        End If
        ' Listeners receive the collection filled by the last search.
        RaiseEvent receivedList(mapDataFiltered)
    End Sub

    Private Sub cbIncludeSelections_CheckedChanged(sender As Object, e As EventArgs) Handles cbIncludeSelections.CheckedChanged
        filterChanged()
    End Sub

    Private Sub cbExcludeSelections_CheckedChanged(sender As Object, e As EventArgs) Handles cbExcludeSelections.CheckedChanged
        filterChanged()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        DialogResult = DialogResult.Cancel
    End Sub
End Class
