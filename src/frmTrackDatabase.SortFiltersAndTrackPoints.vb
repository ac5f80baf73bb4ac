' Handles the track search window's result sorting, filter-tab activation and the editable list of
' track points. Edits to the filter inputs on each tab call activateFilterOptionForCurrentTab.
' lstFilterOptions, chkUseFilter and the selected tab are kept in step through
' setFilterCheckboxFromCode and its guard flag. Column clicks set curSortColumn and curSortMethod,
' and runSorter reorders currentSearchResults in place before repainting lstTracks. Track point
' edits change currentTrackPointLocations, call refreshTrackList to resize the virtual list, and
' most of them raise updateTrackPointsOnTheMap through updateTrackPointsOnMapIfNecessary, with the
' tolerance converted to kilometres.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Xml.Serialization

Partial Public Class frmTrackDatabase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wires the Enter key of every TextBox placed directly on a tab page to runSearchNow. Boxes
    ''' nested inside other containers are not found by Controls.OfType. Each call adds one more
    ''' handler to each box.
    ''' </summary>
    Private Sub setEnterhandlers()
        For i As Integer = 0 To TabControl1.TabPages.Count - 1
            For Each txtField As TextBox In TabControl1.TabPages(i).Controls.OfType(Of TextBox)()
                ' The tolerance box is left out, so pressing Enter there never starts a search.
                If Not (txtField Is inpTolerance) Then
                    AddHandler txtField.KeyDown,
                        Sub(sender As Object, e As KeyEventArgs)
                            If e.KeyCode = Keys.Enter Then
                                runSearchNow()
                            End If
                        End Sub
                End If

            Next
        Next
    End Sub


    ''' <summary>
    ''' The current tab's filter stays ticked while either bound holds text. When both boxes are
    ''' empty it is unticked.
    ''' </summary>
    Private Sub inpLength_TextChanged(sender As Object, e As System.EventArgs) Handles inpMinLength.TextChanged, inpMaxLength.TextChanged
        activateFilterOptionForCurrentTab(inpMinLength.Text.Length > 0 OrElse inpMaxLength.Text.Length > 0)
    End Sub

    Private Sub inpDate_TextChanged(sender As Object, e As System.EventArgs) Handles inpMinDate.TextChanged, inpMaxDate.TextChanged
        activateFilterOptionForCurrentTab(inpMinDate.Text.Length > 0 OrElse inpMaxDate.Text.Length > 0)
    End Sub

    ''' <summary>
    ''' Delete empties the whole box instead of removing one character. The resulting TextChanged
    ''' event then re-evaluates the filter tick.
    ''' </summary>
    Private Sub inpMinLength_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles inpMinLength.KeyDown, inpMaxLength.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim c As TextBox = DirectCast(sender, TextBox)
            c.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Delete unticks the name filter at once but leaves the text as it is.
    ''' </summary>
    Private Sub inpTrackName_KeyDown(sender As Object, e As KeyEventArgs) Handles inpTrackName.KeyDown
        If e.KeyCode = Keys.Delete Then
            activateFilterOptionForCurrentTab(False)
        End If
    End Sub

    Private Sub resetSort()
        ' -1 matches no column, so the next column click always starts with an ascending sort.
        curSortColumn = -1
        curSortMethod = ListViewExtensions.SortOrder.None
        lstTracks.SetSortIcon(0, curSortMethod)
    End Sub

    ''' <summary>
    ''' Clicking a new column sorts ascending. Clicking the same column again flips between
    ''' descending and ascending. For example, after resetSort a click on column 2 gives Ascending,
    ''' a second click gives Descending and a third gives Ascending again.
    ''' </summary>
    Private Sub lstTracks_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstTracks.ColumnClick

        Dim col As Integer = e.Column

        If curSortColumn = col Then
            If curSortMethod <> ListViewExtensions.SortOrder.Descending Then
                curSortMethod = ListViewExtensions.SortOrder.Descending
            ElseIf curSortMethod <> ListViewExtensions.SortOrder.Ascending Then
                curSortMethod = ListViewExtensions.SortOrder.Ascending
            End If
        Else
            curSortMethod = ListViewExtensions.SortOrder.Ascending
        End If
        lstTracks.SetSortIcon(col, curSortMethod)
        curSortColumn = col
        runSorter()
    End Sub

    ''' <summary>
    ''' Sorts currentSearchResults in place by the chosen column. Row indices of lstTracks are used
    ''' as positions in currentSearchResults (see mnuLocateGpxInBrowser_Click), so the Refresh at
    ''' the end shows the new order. An unknown column or SortOrder.None leaves the list unsorted
    ''' and only repaints. List.Sort is not stable, so rows with equal keys may swap places.
    ''' </summary>
    Private Sub runSorter()
        Select Case curSortColumn
            Case 0

                Select Case curSortMethod
                    Case ListViewExtensions.SortOrder.Ascending
                        currentSearchResults.Sort(Function(x, y) x.trackStartDate.CompareTo(y.trackStartDate))
                    Case ListViewExtensions.SortOrder.Descending
                        currentSearchResults.Sort(Function(x, y) y.trackStartDate.CompareTo(x.trackStartDate))
                End Select
            Case 1
                Select Case curSortMethod
                    Case ListViewExtensions.SortOrder.Ascending
                        ' Only the clock time is compared, so tracks from different days are
                        ' interleaved by time of day.
                        currentSearchResults.Sort(Function(x, y) x.trackStartDate.TimeOfDay.CompareTo(y.trackStartDate.TimeOfDay))
                    Case ListViewExtensions.SortOrder.Descending
                        currentSearchResults.Sort(Function(x, y) y.trackStartDate.TimeOfDay.CompareTo(x.trackStartDate.TimeOfDay))
                End Select

            Case 2
                Select Case curSortMethod
                    Case ListViewExtensions.SortOrder.Ascending
                        currentSearchResults.Sort(Function(x, y) x.duration_Seconds.CompareTo(y.duration_Seconds))
                    Case ListViewExtensions.SortOrder.Descending
                        currentSearchResults.Sort(Function(x, y) y.duration_Seconds.CompareTo(x.duration_Seconds))
                End Select
            Case 3
                Select Case curSortMethod
                    Case ListViewExtensions.SortOrder.Ascending
                        currentSearchResults.Sort(Function(x, y) x.distance.CompareTo(y.distance))
                    Case ListViewExtensions.SortOrder.Descending
                        currentSearchResults.Sort(Function(x, y) y.distance.CompareTo(x.distance))
                End Select
            Case 4
                Select Case curSortMethod
                    Case ListViewExtensions.SortOrder.Ascending
                        currentSearchResults.Sort(Function(x, y) x.trackName.CompareTo(y.trackName))
                    Case ListViewExtensions.SortOrder.Descending
                        currentSearchResults.Sort(Function(x, y) y.trackName.CompareTo(x.trackName))
                End Select

        End Select
        lstTracks.Refresh()
    End Sub


    ''' <summary>
    ''' Any change of the negation box, on or off, ticks the current tab's filter.
    ''' </summary>
    Private Sub chkNot_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkNot.CheckedChanged
        activateFilterOptionForCurrentTab(True)
    End Sub

    Private Sub inpTrackMinSpeed_TextChanged(sender As Object, e As System.EventArgs) Handles inpTrackMinSpeed.TextChanged, inpTrackMaxSpeed.TextChanged
        Dim curValue As Boolean = (inpTrackMinSpeed.Text.Length > 0 OrElse inpTrackMaxSpeed.Text.Length > 0)
        activateFilterOptionForCurrentTab(curValue)

    End Sub

    ''' <summary>
    ''' Opens the date chooser on the date already in the box, or on today when the text does not
    ''' parse. On OK, the date is written as a short date in the current culture. That fires the
    ''' box's TextChanged handler, which ticks the date filter.
    ''' </summary>
    Private Sub askDateForTextBox(ByVal txt As TextBox)
        With txt

            Dim maxDate As Date
            If Not Date.TryParse(.Text.Trim, maxDate) Then
                maxDate = Date.Today
            End If

            Using frm As New frmDateChooser(maxDate)
                If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    .Text = frm.getSelectedDate().ToShortDateString
                    .SelectAll()
                End If
            End Using
        End With
    End Sub

    Private Sub inpDate_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles inpMinDate.MouseDoubleClick, inpMaxDate.MouseDoubleClick
        Dim txtDateInput As TextBox = DirectCast(sender, TextBox)
        askDateForTextBox(txtDateInput)

    End Sub

    Private Sub clearErrorsForTab(ByVal tabIndex As Integer)
        ' A copy of the list: Mono's ErrorProvider adds its icon to the same page while it runs.
        For Each ctrl As Control In TabControl1.TabPages(tabIndex).Controls.Cast(Of Control).ToList
            ' Setting Nothing removes the error icon and its text from the control.
            EP.SetError(ctrl, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' ItemCheck is raised before the check state changes, so e.NewValue is used here instead of
    ''' GetItemChecked. Items map one to one onto tab pages by index. Comparing with False matches
    ''' only CheckState.Unchecked.
    ''' </summary>
    Private Sub lstFilterOptions_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstFilterOptions.ItemCheck
        'If the conditions for a tab are cleared, then clear the error conditions
        If e.NewValue = False Then clearErrorsForTab(e.Index)

        If TabControl1.SelectedIndex = e.Index Then
            ' The flag setter stops chkUseFilter_CheckedChanged from calling
            ' activateFilterOptionForCurrentTab again while the list item is still changing.
            setFilterCheckboxFromCode(e.NewValue = CheckState.Checked)
        End If
        ' Ticking the item at index 6 turns chkSynMainScreen off.
        If e.Index = 6 Then
            If e.NewValue = CheckState.Checked Then
                chkSynMainScreen.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged runs synchronously inside the assignment, so the handler sees the flag as
    ''' True during the change.
    ''' </summary>
    Private Sub setFilterCheckboxFromCode(ByVal value As Boolean)
        settingFilterCheckboxFromCode = True
        chkUseFilter.Checked = value
        settingFilterCheckboxFromCode = False
    End Sub

    Private Sub chkUseFilter_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseFilter.CheckedChanged
        If Not settingFilterCheckboxFromCode Then

            activateFilterOptionForCurrentTab(chkUseFilter.Checked)
        End If

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' This assignment is not guarded. If the new tab's state differs, CheckedChanged fires and
        ' passes the same value back to activateFilterOptionForCurrentTab.
        chkUseFilter.Checked = lstFilterOptions.GetItemChecked(TabControl1.SelectedIndex)
    End Sub

    Private Sub lstFilterOptions_ValueMemberChanged(sender As Object, e As EventArgs) Handles lstFilterOptions.ValueMemberChanged
        Dim selectedIndex As Integer = TabControl1.SelectedIndex
        setFilterCheckboxFromCode(lstFilterOptions.GetItemChecked(selectedIndex))
        chkUseFilter.Checked = lstFilterOptions.GetItemChecked(selectedIndex)
    End Sub

    ''' <summary>
    ''' One handler serves both buttons. cmdSetDate1 fills the minimum date, and any other sender
    ''' fills the maximum.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles cmdSetDate2.Click, cmdSetDate1.Click
        If sender Is cmdSetDate1 Then
            askDateForTextBox(inpMinDate)
        Else
            askDateForTextBox(inpMaxDate)
        End If
    End Sub

    Private Sub mnuZoomToTrack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Owner drawing: selected rows are filled light blue, all others get the window colour, and
    ''' then the item text is drawn on top.
    ''' </summary>
    Private Sub lstTracks_DrawItem(sender As Object, e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lstTracks.DrawItem

        ' Draw the background for a selected item.

        If e.Item.Selected Then
            e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)

        Else
            e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds)
        End If
        e.DrawText()


    End Sub

    ''' <summary>
    ''' Only selected sub-items are drawn by hand. All others fall back to default drawing.
    ''' </summary>
    Private Sub lstTracks_DrawSubItem(sender As Object, e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lstTracks.DrawSubItem
        If e.Item.Selected Then
            e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)

            ' Draw the text with narrower bound for better rending
            Dim narrowerBound As Rectangle = e.Bounds
            ' Moving X right by 4 and shrinking Width by 4 keeps the right edge fixed. For
            ' example, X 100 and Width 80 become X 104 and Width 76, still ending at 180.
            narrowerBound.X += 4
            narrowerBound.Width -= 4
            TextRenderer.DrawText(e.Graphics,
                e.SubItem.Text,
                e.Item.Font,
                narrowerBound,
                SystemColors.WindowText,
                TextFormatFlags.[Default])
        Else
            e.DrawDefault = True
        End If

    End Sub

    Private Sub ListView1_DrawColumnHeader(sender As Object, e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lstTracks.DrawColumnHeader
        e.DrawDefault = True

    End Sub

    ''' <summary>
    ''' Repaints rows only when the row under the pointer changes. The old index is range-checked
    ''' because the list may have shrunk since it was stored.
    ''' </summary>
    Private Sub lstTracks_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstTracks.MouseMove
        Dim hitTestInfo = lstTracks.HitTest(e.Location)
        If hitTestInfo.Item IsNot Nothing Then
            If lastHoveredIndex <> hitTestInfo.Item.Index Then
                'mouse hover input was finished on another item:
                If lastHoveredIndex >= 0 AndAlso lastHoveredIndex < lstTracks.Items.Count Then
                    ' Remove highlight from the item that was last hovered over
                    lstTracks.Invalidate(lstTracks.Items(lastHoveredIndex).Bounds)
                End If
                ' Highlight the item that is hovered over
                lstTracks.Invalidate(hitTestInfo.Item.Bounds)
                ' Update the last hovered index
                lastHoveredIndex = hitTestInfo.Item.Index
            End If
        End If
    End Sub

    Private Sub frmTrackDatabase_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' The size is saved only when the form is not minimized, so a minimized size is never
        ' stored as the window size.
        If Me.WindowState <> FormWindowState.Minimized Then
            My.Settings.trackDatabaseSize = Me.Size()
        End If

    End Sub

    ''' <summary>
    ''' Accepts a value greater than 0 and at most MAX_TOLERANCE, in the unit shown to the user, and
    ''' converts it from feet to metres when not metric. The range is checked before conversion. On
    ''' failure the ByRef argument is left unchanged and False is returned. Parsing follows the
    ''' current culture.
    ''' </summary>
    Private Function tryGetTolerance(ByRef tolerance As Double) As Boolean
        Dim val As Double
        If Double.TryParse(inpTolerance.Text.Trim, val) AndAlso val > 0 AndAlso val <= MAX_TOLERANCE Then
            tolerance = val
            If Not isUsingMetricUnit Then
                tolerance = Unit.feetToMeter(tolerance)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Must run after every change to currentTrackPointLocations so the virtual list asks for
    ''' exactly Count rows.
    ''' </summary>
    Private Sub refreshTrackList()
        lstTrackPoints.VirtualListSize = currentTrackPointLocations.Count
        lstTrackPoints.Refresh()
    End Sub


    ''' <summary>
    ''' The stored time opens the undo window used by sendUndoCommando. Passing Nothing stores
    ''' Date.MinValue, which makes any later undo look far too old.
    ''' </summary>
    Private Sub setLastTrackModificationTimeTo(ByVal aDate As Date)
        debug.print("last track point modification set to: " & aDate.ToString("HH:mm:ss") & "   ticks:" & aDate.Ticks)
        lastTrackPointModification = aDate
    End Sub

    ''' <summary>
    ''' Appends without the duplicate check used by addCoordinatesToList. It stamps the time so that
    ''' sendUndoCommando can remove this point within 30 seconds, then refreshes the list, updates
    ''' the map, ticks the filter and re-evaluates the buttons.
    ''' </summary>
    Public Sub pushNewTrackLocation(ByVal location As coordinate)
        setLastTrackModificationTimeTo(Date.Now)
        currentTrackPointLocations.Add(location)
        refreshTrackList()

        updateTrackPointsOnMapIfNecessary(True)
        activateFilterOptionForCurrentTab(True)
        evaluateCoordinateListOptions()
    End Sub

    Private Sub inpTolerance_Validating(sender As Object, e As CancelEventArgs) Handles inpTolerance.Validating
        Dim val As Double
        ' Uses the same range rule as tryGetTolerance. Cancelling keeps the focus in the box until
        ' the value is valid.
        If Not Double.TryParse(inpTolerance.Text.Trim, val) OrElse Not val > 0 OrElse Not val <= MAX_TOLERANCE Then
            showMessage(String.Format("Set a valid value between 0 and {0} meter.", MAX_TOLERANCE))
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Passing False does nothing. The tolerance is in metres and is divided by 1000, so 250 m is
    ''' sent as 0.25. When the text is invalid, no event is raised.
    ''' </summary>
    Private Sub updateTrackPointsOnMapIfNecessary(ByVal showTrackpoints As Boolean)
        If showTrackpoints Then
            Dim tolerance As Double
            Dim selectedIndex As Integer = getSelectedIndex(lstTrackPoints)

            If tryGetTolerance(tolerance) Then
                RaiseEvent updateTrackPointsOnTheMap(currentTrackPointLocations, tolerance / 1000, selectedIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' An invalid value only shows an error icon. A valid one clears the icon, redraws the points
    ''' on the map and ticks the filter.
    ''' </summary>
    Private Sub inpTolerance_TextChanged(sender As Object, e As EventArgs) Handles inpTolerance.TextChanged
        Dim tolerance As Double = 0

        If tryGetTolerance(tolerance) Then
            EP.SetError(inpTolerance, Nothing)
            updateTrackPointsOnMapIfNecessary(True)
            activateFilterOptionForCurrentTab(True)
        Else
            EP.SetError(inpTolerance, String.Format("Please set a valid tolerance between 0 and {0}", MAX_TOLERANCE))
        End If
    End Sub

    Private Sub lstTrackPoints_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTrackPoints.SelectedIndexChanged
        evaluateCoordinateListOptions()
        updateTrackPointsOnMapIfNecessary(True)

    End Sub

    ''' <summary>
    ''' Delete needs a selection, Up needs an index above 0, and Down needs an index below the last
    ''' row. Reverse needs at least one point. MoveItemInList ignores any index that is out of
    ''' range.
    ''' </summary>
    Private Sub evaluateCoordinateListOptions()
        Dim selectedIndex As Integer = getSelectedIndex(lstTrackPoints)
        cmdDelete.Enabled = selectedIndex > -1
        cmdUp.Enabled = selectedIndex > 0
        cmdDown.Enabled = selectedIndex < lstTrackPoints.Items.Count - 1
        cmdReverse.Enabled = currentTrackPointLocations.Count > 0
    End Sub

    Private Sub deleteSelectedTrackPoint()
        Dim selectedIndex As Integer = getSelectedIndex(lstTrackPoints)


        ' getSelectedIndex is compared with -1 throughout, as the "no selection" value.
        If selectedIndex > -1 Then
            currentTrackPointLocations.RemoveAt(selectedIndex)
            refreshTrackList()
            updateTrackPointsOnMapIfNecessary(True)
        End If
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        deleteSelectedTrackPoint()
    End Sub

    ''' <summary>
    ''' Builds each virtual row on demand as "latitude , longitude" with six decimals in the current
    ''' culture. An index past the end of the list gives a blank row instead of an error.
    ''' </summary>
    Private Sub lstTrackPoints_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs) Handles lstTrackPoints.RetrieveVirtualItem
        Dim r As Integer = e.ItemIndex
        Dim lstItem As New ListViewItem

        If r < currentTrackPointLocations.Count Then
            lstItem.Text = currentTrackPointLocations(r).latitude.ToString("0.000000") & " , " & currentTrackPointLocations(r).longitude.ToString("0.000000")
        Else
            lstItem.Text = ""
        End If
        e.Item = lstItem
    End Sub

    Private Sub mnuOpenGPX_Click(sender As Object, e As EventArgs)


    End Sub

    ''' <summary>
    ''' Removes the last point only if the last pushNewTrackLocation was less than 30 seconds ago.
    ''' The stamp is then reset to Nothing, so a second undo is refused. For example, an undo 20
    ''' seconds after a push removes that point, and another undo right after it is logged as too
    ''' old.
    ''' </summary>
    Public Sub sendUndoCommando()
        debug.print("undo received")
        Dim timeSpan As TimeSpan = TimeSpan.FromTicks(Date.Now.Ticks - lastTrackPointModification.Ticks)
        Dim val As Long = Date.Now.Ticks - lastTrackPointModification.Ticks
        debug.print("tick count: " & val)
        If timeSpan.TotalSeconds < 30 Then
            debug.print("creation less than 30 seconds ago: OK")
            If currentTrackPointLocations.Count > 0 Then
                debug.print("there is a point to remove")
                setLastTrackModificationTimeTo(Nothing)
                currentTrackPointLocations.RemoveAt(currentTrackPointLocations.Count - 1)

                updateTrackPointsOnMapIfNecessary(True)
                refreshTrackList()
            End If
        Else
            debug.print("creation too old: " & timeSpan.TotalSeconds)

        End If
    End Sub

    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUp.Click
        MoveItemInList(getSelectedIndex(lstTrackPoints), -1)
    End Sub

    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        MoveItemInList(getSelectedIndex(lstTrackPoints), +1)
    End Sub

    ''' <summary>
    ''' Removes the item and inserts it again at currentIndex + offset, then selects it. Both
    ''' positions must be in range or nothing happens. For example, with [A,B,C], moving index 2 by
    ''' -1 removes C to give [A,B], then inserts it at 1 to give [A,C,B], with row 1 selected.
    ''' </summary>
    Public Sub MoveItemInList(currentIndex As Integer, offset As Integer)
        Dim list As List(Of coordinate) = currentTrackPointLocations
        'check the validity first:
        If currentIndex >= 0 AndAlso currentIndex < list.Count Then
            Dim newIndex As Integer = currentIndex + offset
            If newIndex >= 0 AndAlso newIndex < list.Count Then
                Dim c As coordinate = list(currentIndex)
                list.RemoveAt(currentIndex)
                list.Insert(newIndex, c)
                lstTrackPoints.SelectedIndices.Clear()
                lstTrackPoints.SelectedIndices.Add(newIndex)
                refreshTrackList()
            End If
        End If


    End Sub

    Private Sub lstTrackPoints_KeyDown(sender As Object, e As KeyEventArgs) Handles lstTrackPoints.KeyDown
        If e.KeyCode = Keys.Delete Then
            deleteSelectedTrackPoint()
        End If
    End Sub

    Private Sub cmdDeleteAll_Click(sender As Object, e As EventArgs) Handles cmdDeleteAll.Click
        ' Empties every point and pushes the empty list to the map as well.
        currentTrackPointLocations.Clear()
        refreshTrackList()
        updateTrackPointsOnMapIfNecessary(True)
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises ProgressChanged on the UI thread, so frmProgress can be updated
    ''' directly. It is skipped once that form is gone or disposed.
    ''' </summary>
    Private Sub bgDatabaseSearcher_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgDatabaseSearcher.ProgressChanged
        'Update the text on the form
        If Not frmProgress Is Nothing AndAlso Not frmProgress.IsDisposed Then
            frmProgress.setProgressPercentage(e.ProgressPercentage, e.UserState)
        End If
    End Sub

    Private Sub mnuCopyTable_Click(sender As Object, e As EventArgs) Handles mnuCopyTable.Click
        copyCompleteTableToClipboard()
    End Sub

    Private Sub mnuStatistics_Click(sender As Object, e As EventArgs) Handles mnuStatistics.Click
        ' Shows statistics over the results currently listed, in their current sort order.
        Using frm As New frmPhotoStatistics(currentSearchResults)
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Builds an HTML table with a header from lst's columns and one row per lstTracks item up to
    ''' VirtualListSize. Each Items(i) access makes the virtual list build that row. The table goes
    ''' to the clipboard as both HTML and CSV.
    ''' </summary>
    Private Sub copyListDataToClipboard(ByVal lst As ListView)
        Dim aTable As New htmlTable
        aTable.addHeaderRow(getListViewColumnNames(lst).ToArray)
        For i As Integer = 0 To lstTracks.VirtualListSize - 1
            Dim itm As ListViewItem = lstTracks.Items(i)
            aTable.addRow(getListViewItemNames(lstTracks.Items(i)).ToArray)
        Next


        Dim clp As New HtmlClipboard(aTable.getHTML, aTable.getCSV)
        clp.setToClipboard()
    End Sub


    Private Sub copyCompleteTableToClipboard()
        HtmlClipboard.setVirtualListViewToClipboard(lstTracks, True)
    End Sub

    Private Sub mnuLocateGpxInBrowser_Click(sender As Object, e As EventArgs) Handles mnuLocateGpxInBrowser.Click
        Dim selectedFileIndex As Integer = getSelectedIndex(lstTracks)
        ' The selected row index is used directly as a position in currentSearchResults. Syncing
        ' with the main screen is switched off before Explorer opens.
        If selectedFileIndex > -1 Then
            chkSynMainScreen.Checked = False
            Utilities.selectFileInExplorer(currentSearchResults.Item(selectedFileIndex).filename)
        End If

    End Sub

    Private Sub openSelectedTrackWithDefaultProgram()
        Dim selectedTrack As SearchResult = Nothing
        If tryGetSelectedTrack(selectedTrack) Then
            chkSynMainScreen.Checked = False
            openWithDefaultProgram(selectedTrack.filename, False)
        End If
    End Sub


    Private Sub mnuOpenGpxWithDefaultProgram_Click(sender As Object, e As EventArgs) Handles mnuOpenGpxWithDefaultProgram.Click
        openSelectedTrackWithDefaultProgram()
    End Sub


    Private Sub mnuShowFilenames_Click(sender As Object, e As EventArgs) Handles mnuShowFilenames.Click
        ' The check mark is flipped by hand, and the repaint lets the rows pick up the new state.
        mnuShowFilenames.Checked = Not mnuShowFilenames.Checked
        lstTracks.Refresh()
    End Sub

    ''' <summary>
    ''' F2 and F3 toggle the two sync options, F5 opens the selected track, and F8 searches only
    ''' while the worker is idle. Ctrl+V adds a clipboard coordinate only on the last tab. Ctrl+L
    ''' loads a query file and Ctrl+C saves one.
    ''' </summary>
    Private Sub frmTrackDatabase_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                chkSynMainScreen.Checked = Not chkSynMainScreen.Checked
            Case Keys.F3
                chkAutoFollowSelection.Checked = Not chkAutoFollowSelection.Checked
            Case Keys.F5
                openSelectedTrackWithDefaultProgram()
            Case Keys.F8
                If bgDatabaseSearcher.IsBusy = False Then
                    runSearchNow()
                End If
            Case Keys.V
                If e.Control AndAlso TabControl1.SelectedIndex = TabControl1.TabPages.Count - 1 Then
                    tryAddCoordinateFromClipboard()
                End If
            Case Keys.L
                If e.Control Then runLoadQueryFile()
            Case Keys.C
                If e.Control Then runSaveQueryFile()
        End Select
    End Sub


    Private Sub addCoordinatesToList(ByVal coo As coordinate)
        ' Nothing and coordinates that coordinate.isInList already finds in the list are ignored.
        ' New points are appended at the end.
        If Not coo Is Nothing AndAlso Not coordinate.isInList(coo, currentTrackPointLocations) Then
            currentTrackPointLocations.Add(coo)
            refreshTrackList()
            updateTrackPointsOnMapIfNecessary(True)
            activateFilterOptionForCurrentTab(True)
        End If

    End Sub

    Private Sub tryAddCoordinateFromClipboard()
        Dim lat, lon As Double
        Try
            ' Any exception from clipboard access or parsing is shown as a message instead of
            ' being passed on. Text that tryConverseDual rejects is silently ignored.
            If Clipboard.ContainsText Then
                Dim val As String = Clipboard.GetText.Trim
                If coordinate.tryConverseDual(val, lat, lon) Then
                    Dim coo As New coordinate(lat, lon)
                    addCoordinatesToList(coo)
                End If
            End If
        Catch ex As Exception
            showMessage(String.Format("An error occured while reading the clipboard: {0}", ex.Message))
        End Try
    End Sub

    Private Sub lstTrackPoints_MouseDown(sender As Object, e As MouseEventArgs) Handles lstTrackPoints.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim lst As ListView = DirectCast(sender, ListView)
            ' The context menu opens only on a right-click while a row is selected.
            If getSelectedIndex(lst) > -1 Then
                conCoordinateListOptions.Show(lst, e.Location)

            End If
        End If
    End Sub

    Private Sub mnuCopyCoordinates_Click(sender As Object, e As EventArgs) Handles mnuCopyCoordinates.Click
        Dim selectedIndex As Integer = getSelectedIndex(lstTrackPoints)
        If selectedIndex > -1 Then
            copyToClipboard(currentTrackPointLocations(selectedIndex).getAsString)
        End If
    End Sub

    Private Sub lnkInsertHomeLocation_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkInsertHomeLocation.LinkClicked
        Dim home As New coordinate(My.Settings.homeLatitude, My.Settings.homeLongitude)


        ' The home location goes to the front of the list, as the first track point, and is
        ' skipped if it is already present.
        If Not coordinate.isInList(home, currentTrackPointLocations) Then
            currentTrackPointLocations.Insert(0, home)
            refreshTrackList()
            updateTrackPointsOnMapIfNecessary(True)
            activateFilterOptionForCurrentTab(True)
        End If

    End Sub

    Private Sub centerToSelectedCoordinate()
        Dim selectedIndex As Integer = getSelectedIndex(lstTrackPoints)
        If selectedIndex > -1 Then
            RaiseEvent centerTo(currentTrackPointLocations(selectedIndex))
        End If
    End Sub

    Private Sub mnuZoomTo_Click(sender As Object, e As EventArgs) Handles mnuZoomTo.Click
        centerToSelectedCoordinate()
    End Sub

    Private Sub lstTrackPoints_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstTrackPoints.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            centerToSelectedCoordinate()
        End If
    End Sub

    Private Sub cmdReverse_Click(sender As Object, e As EventArgs) Handles cmdReverse.Click
        ' Reverses the order in place and refreshes the list.
        currentTrackPointLocations.Reverse()
        refreshTrackList()
    End Sub

    Private Sub chkAutoFollowSelection_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoFollowSelection.CheckedChanged
        ' The setting is written and saved immediately, but only while allowInputEvents is set.
        If allowInputEvents Then
            My.Settings.trackAutoFollow = chkAutoFollowSelection.Checked
            My.Settings.Save()
        End If
    End Sub

    Private Sub CheckMousePositionAndFocusMainForm()
        ' MousePosition is in screen coordinates and is converted to client coordinates before the
        ' bounds test. Focus passes to the main form only when the pointer is outside the client
        ' area.
        Dim clientMousePosition As Point = Me.PointToClient(MousePosition)

        If Not Me.ClientRectangle.Contains(clientMousePosition) Then
            RaiseEvent passFocusToMainForm()
        End If
    End Sub

    Private Sub frmTrackDatabase_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Multiplying by 1000/3600 turns km/h into m/s. For example, 36 km/h over 10 s gives 10 m/s ×
    ''' 10 = 100 m.
    ''' </summary>
    Public Function CalculateDistanceKMH(speed As Integer, time As Integer) As Double
        ' Convert speed from km/h to m/s
        Dim speedInMeterPerSecond As Double = speed * (1000 / 3600)

        ' Calculate distance in meters
        Return speedInMeterPerSecond * time
    End Function

    ''' <summary>
    ''' Multiplying by 5280/3600 turns mph into ft/s. For example, 30 mph over 2 s gives 44 ft/s × 2
    ''' = 88 ft.
    ''' </summary>
    Public Function CalculateDistanceMPH(speed As Integer, time As Integer) As Double
        ' Convert speed from mph to feet per second
        Dim speedInFeetPerSecond As Double = speed * (5280 / 3600)

        ' Calculate distance in feet
        Return speedInFeetPerSecond * time
    End Function

    Private Sub cmdHelpMe_Click(sender As Object, e As EventArgs) Handles cmdHelpMe.Click
        ' Check if the user input is valid
        Dim sim As New StringBuilder
        Dim speeds As Integer()
        Dim seconds As Integer

        Dim tx As String

        ' The simulation is built only for a whole number of seconds from 1 to MAX_TEST_INTERVAL.
        ' Otherwise the help text is shown without it. The unit comes from
        ' My.Settings.unit_metric.
        If Integer.TryParse(inpTestInterval.Text, seconds) AndAlso seconds > 0 AndAlso seconds <= MAX_TEST_INTERVAL Then
            'create a simulation
            If My.Settings.unit_metric Then
                speeds = {5, 10, 20, 50, 100, 150}
            Else
                speeds = {3, 6, 12, 30, 60, 90}
            End If

            For Each value In speeds
                Dim distance As Double
                If My.Settings.unit_metric Then
                    distance = CalculateDistanceKMH(value, seconds)
                    If seconds = 1 Then
                        ' For example, 50 km/h at 5 s gives 13.89 m/s × 5 ≈ 69.4, written as "50
                        ' km/h : 69.4 meter/5 sec". With a 1-second interval the line reads
                        ' "meter/sec".
                        sim.AppendLine($"{value} km/h : {distance:0.0} meter/sec")
                    Else
                        sim.AppendLine($"{value} km/h : {distance:0.0} meter/{seconds} sec")
                    End If
                Else
                    distance = CalculateDistanceMPH(value, seconds)
                    If seconds = 1 Then
                        sim.AppendLine($"{value} mph : {distance:0.0} feet/sec")
                    Else
                        sim.AppendLine($"{value} mph : {distance:0.0} feet/{seconds} sec")
                    End If
                End If
            Next
        End If

        tx = "By increasing the interval between track point checks, you can reduce the number of required calculations and shorten processing times. However, be cautious with large intervals, as they may overlook important GPS points, particularly in high-speed recordings like cycling or driving." & "\n\n" &
                "The specified interval will be applied only when feasible. For instance, if a track was recorded at a 10-second interval, the program cannot check at 1-second intervals. Instead, it will automatically adjust to match the track's recording speed." & "\n\n" &
                "You can use the following simulation to estimate if your chosen tolerance/checking interval are plausible."
        ' The simulation block is appended only when the loop produced at least one line.
        If sim.Length > 0 Then
            tx &= "\n\nSimulations: " & vbNewLine & vbNewLine & sim.ToString()
        End If
        showMessage(tx)
    End Sub


End Class
