' Lets the user filter photo database entries by year, month and weekday, using rows of
' button-style checkboxes built at load time in three flow panels. Every selection change ends in
' runSearchFilter. In MODE_FROM_PGE that scans mPhotoDatabase itself, limits the results to the
' visible map bounds and raises showHistoryLocations with the matches. In the other mode it raises
' filter_selection_changed, so the host can call getMatchesFromSelection on its own entries. Three
' flags coordinate the handlers: formIsLoaded keeps setup from searching, performingBatchUpdate
' turns bulk changes into a single search, and changedFromCode stops the single-year rule from
' re-entering itself. mPhotoDatabase and defaultYear must be set before the form loads, and
' GetVisibleMapBounds before any search in MODE_FROM_PGE.
Imports PGE.frmHistoryViewer

Public Class frmHistoryViewer

    ''' <summary>
    ''' Raised with the filtered entries to show, or with Nothing when the markers should be cleared
    ''' (too many results, or the form closing).
    ''' </summary>
    Event showHistoryLocations(locationList As List(Of dbEntry))
    Property mPhotoDatabase As PhotoDatabase
    Event filter_selection_changed()
    Property defaultYear As Integer
    ''' <summary>
    ''' Supplies the two corner coordinates of the visible map, which are passed unchanged to
    ''' coordinate.IsCoordinateWithinBounds during a search.
    ''' </summary>
    Delegate Function GetDataDelegate() As (coordinate, coordinate)

    ''' <summary>
    ''' Stays False until the Shown event, so checkbox changes made while the buttons are being
    ''' created never start a search.
    ''' </summary>
    Dim formIsLoaded As Boolean
    Dim ACTIVE_COLOR As Color = Color.LightGreen
    Public GetVisibleMapBounds As GetDataDelegate
    ''' <summary>
    ''' Holds the entries found by the last successful runDefaultSearch; the batch extractor button
    ''' reads it, and it is emptied when the result count exceeds the limit.
    ''' </summary>
    Dim currentFilter As New List(Of dbEntry)
    ''' <summary>
    ''' Set while disableAllYearsExcept runs from inside years_CheckedChanged, so the nested
    ''' CheckedChanged events of the other year buttons skip the deselect step.
    ''' </summary>
    Dim changedFromCode As Boolean
    ''' <summary>
    ''' While True, CheckedChanged handlers only update colours; the code that sets it runs one
    ''' search itself after resetting it.
    ''' </summary>
    Dim performingBatchUpdate As Boolean


    Public Enum userModes
        MODE_FROM_PGE
        MODE_FROM_DATABASE
    End Enum
    ''' <summary>
    ''' Decides in runSearchFilter whether this form searches the database itself or hands the
    ''' filter change to its host, and whether the batch extractor button is shown.
    ''' </summary>
    Private Property currentUserMode As userModes

    Public Sub New(userMode As userModes)
        MyBase.New
        ' This call is required by the designer.
        InitializeComponent()
        currentUserMode = userMode
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Year buttons whose text does not parse as an integer are skipped; with no year checked the
    ''' list is empty and every search matches nothing.
    ''' </summary>
    Private Function getSelectedYears() As List(Of Integer)
        Dim retvalList As New List(Of Integer)
        For Each chk As CheckBox In yearBox.Controls.OfType(Of CheckBox)
            Dim curYear As Integer
            If chk.Checked = True Then
                If Int32.TryParse(chk.Text, curYear) = True Then
                    retvalList.Add(curYear)
                End If
            End If
        Next
        Return retvalList

    End Function

    ''' <summary>
    ''' Returns (oldest year, current year). Both start at the current year, and only entries dated
    ''' after 1950 and before the current year can lower the first value. Example: in 2024 with
    ''' photos from 1900, 2015 and 2019 the result is (2015, 2024); with no qualifying photos it is
    ''' (2024, 2024).
    ''' </summary>
    Function getDatabaseMinMaxYear() As (Integer, Integer)
        'get first and last available year based on database contents
        Dim firstyear As Integer = DateTime.Now.Year
        Dim lastyear As Integer = DateTime.Now.Year

        For Each CurEntry In mPhotoDatabase.getEntries()
            If CurEntry.exifDate.Year < lastyear Then
                If CurEntry.exifDate.Year > 1950 Then
                    lastyear = CurEntry.exifDate.Year
                End If

            End If
        Next
        Return (lastyear, firstyear)
    End Function

    ''' <summary>
    ''' Every child of yearBox must be a checkbox whose text is a year, because DirectCast and
    ''' Int32.Parse throw otherwise.
    ''' </summary>
    Sub setAvailableYears(availableYears As List(Of Integer))
        ' Set color of year checkboxes based on whether they are available based on filter 
        For i = 0 To yearBox.Controls.Count - 1
            Dim ctrl As CheckBox = DirectCast(yearBox.Controls(i), CheckBox)
            Dim year As Integer = Int32.Parse(ctrl.Text)
            If availableYears.Contains(year) Then
                ctrl.ForeColor = SystemColors.ControlText
            Else
                ctrl.ForeColor = Color.DarkGray
            End If
        Next
    End Sub

    ''' <summary>
    ''' Relies on the month buttons having been added in calendar order, so the button at position i
    ''' stands for month i + 1.
    ''' </summary>
    Sub setAvailableMonths(availableMonths As List(Of Integer))
        ' Set color of month checkboxes based on whether they are available based on filter 
        For i = 0 To monthsBox.Controls.Count - 1
            Dim ctrl As CheckBox = DirectCast(monthsBox.Controls(i), CheckBox)
            Dim month As Integer = i + 1
            If availableMonths.Contains(month) Then
                ctrl.ForeColor = SystemColors.ControlText
            Else
                ctrl.ForeColor = Color.DarkGray
            End If
        Next
    End Sub

    Private Sub initializeYearButtons()
        Dim yearRange = getDatabaseMinMaxYear()
        'Create checkboxes starting with the oldest year up to the current year
        For year As Integer = yearRange.Item1 To yearRange.Item2
            Dim yearBtn As New CheckBox
            yearBtn.Appearance = Appearance.Button
            yearBtn.Checked = False
            'mark the default year
            If defaultYear > -1 AndAlso year = defaultYear OrElse defaultYear <= -1 AndAlso year = yearRange.Item2 Then
                yearBtn.Checked = True
                yearBtn.BackColor = ACTIVE_COLOR
            End If

            yearBtn.Text = year.ToString
            yearBtn.Width = 45
            yearBtn.Margin = New Padding(0)
            ' Handlers are attached after Checked is set, so the initial state raises no
            ' CheckedChanged.
            AddHandler yearBtn.CheckedChanged, AddressOf years_CheckedChanged
            AddHandler yearBtn.MouseDown, AddressOf checkBox_MouseDown
            AddHandler yearBtn.Enter, AddressOf cmdShow_Enter
            yearBox.Controls.Add(yearBtn)
        Next

    End Sub

    Private Sub years_CheckedChanged(sender As Object, e As EventArgs)
        If formIsLoaded = True Then
            Dim yearBtn As CheckBox = DirectCast(sender, CheckBox)
            If yearBtn.Checked = True Then
                yearBtn.BackColor = ACTIVE_COLOR
            Else
                yearBtn.BackColor = SystemColors.Control
            End If
            ' Applies only to year buttons in single-select mode. Unchecking the other years
            ' raises their CheckedChanged events, and each of those can still run a search when it
            ' is not part of a batch.
            If changedFromCode = False AndAlso Object.ReferenceEquals(getOwnerControl(yearBtn),  Me.yearBox) Then
                'width selection by clicking years select only that year
                If chkUseMultiSelection.Checked = False Then
                    changedFromCode = True
                    disableAllYearsExcept(yearBtn)
                    changedFromCode = False
                End If
            End If
            ' Only run search if we are not performing a batch update
            If performingBatchUpdate = False Then
                runSearchFilter()
            End If
        End If
    End Sub

    Private Sub initializeDayButtons()
        'Create checkboxes for the individual weekdays
        For Each day In {"Mon", "Tue", "Wed", "Thu", "Fri", "Sat", "Sun"}
            Dim onButton As New CheckBox
            onButton.Appearance = Appearance.Button
            onButton.Checked = True
            onButton.BackColor = ACTIVE_COLOR
            onButton.Text = day
            onButton.Width = 37
            onButton.Margin = New Padding(0)
            ' This runs during Load, while formIsLoaded is still False, so it returns without
            ' effect; the colours are set directly above.
            years_CheckedChanged(onButton, Nothing)
            ' Day buttons share the month handler, which only recolours the button and refreshes
            ' the search and has no single-select rule.
            AddHandler onButton.CheckedChanged, AddressOf Months_CheckedChanged
            AddHandler onButton.MouseDown, AddressOf checkBox_MouseDown
            dayBox.FlowDirection = FlowDirection.LeftToRight
            dayBox.Controls.Add(onButton)
        Next
    End Sub

    Private Sub initializeMonthButtons()
        'Create checkboxes for the individual monts
        For Each month As String In {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}
            Dim onButton As New CheckBox
            onButton.Appearance = Appearance.Button
            onButton.Checked = True
            onButton.BackColor = ACTIVE_COLOR
            onButton.Text = month
            onButton.Width = 37
            onButton.Margin = New Padding(0)
            years_CheckedChanged(onButton, Nothing)
            AddHandler onButton.CheckedChanged, AddressOf Months_CheckedChanged
            AddHandler onButton.MouseDown, AddressOf checkBox_MouseDown
            monthsBox.FlowDirection = FlowDirection.LeftToRight
            monthsBox.Controls.Add(onButton)
        Next
    End Sub

    Private Sub cmdShow_Enter(sender As Object, e As EventArgs)
        'if active control gets changed by keyboard and not by click select only target item
        If chkUseMultiSelection.Checked = False AndAlso MouseButtons = MouseButtons.None Then
            DirectCast(sender, CheckBox).Checked = True
            disableAllYearsExcept(DirectCast(sender, CheckBox))
        End If
    End Sub

    ''' <summary>
    ''' Any checkbox that is not in the months or year panel is treated as a weekday button.
    ''' </summary>
    Private Function getOwnerControl(chk As CheckBox) As FlowLayoutPanel
        If monthsBox.Controls.Contains(chk) Then return monthsBox
        If yearBox.Controls.Contains(chk) Then Return yearBox
        Return dayBox
    End Function

    Private Function getMonthStates() As Boolean()
        ' Index 0 is never set, so the array can be indexed directly with Date.Month (1 to 12).
        Dim retVal = New Boolean(0 To 12) {}

        For i As Integer = 0 To monthsBox.Controls.Count - 1
            Dim ctrl As CheckBox = DirectCast(monthsBox.Controls(i), CheckBox)
            retVal(i + 1) = ctrl.Checked
        Next

        Return retVal
    End Function

    Private Function getDayStates() As HashSet(Of DayOfWeek)
        Dim retval As New HashSet(Of DayOfWeek)
        For i As Integer = 0 To dayBox.Controls.Count - 1
            Dim ctrl As CheckBox = DirectCast(dayBox.Controls(i), CheckBox)
            If ctrl.Checked Then
                'bits reaoder are different to DayOfWeek type, sunday is #0
                Dim curday As Integer = (i + 1) Mod 7
                retval.Add(CType(curday, DayOfWeek))
            End If
        Next
        Return retval
    End Function

    Public Sub selectYear(selectedYear As Integer)
        selectOnlyButton(selectedYear)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmHistoryViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblStatus.Text = ""
        'Initialize the year and month buttons
        initializeYearButtons()
        initializeMonthButtons()
        initializeDayButtons()
        cmdOpenWithBatchExtractor.Visible = (currentUserMode = userModes.MODE_FROM_PGE)
    End Sub

    ''' <summary>
    ''' Returns True only when the focused control is one of the year buttons.
    ''' </summary>
    Private Function tryGetActiveYear(ByVal year As Integer) As Boolean
        'get year value from active control
        If yearBox.Controls.Contains(Me.ActiveControl) Then
            year = Int32.Parse(DirectCast(Me.ActiveControl, CheckBox).Text)
            Return True
        End If
        Return False
    End Function

    Function IsMonthMatch(ByVal dateToCheck As Date, monthStates As Boolean()) As Boolean
        Return monthStates(dateToCheck.Month)
    End Function


    Function isDayMatch(dateToCheck As Date, allowedDays As HashSet(Of DayOfWeek)) As Boolean
        Return allowedDays.Contains(dateToCheck.DayOfWeek)
    End Function

    ''' <summary>
    ''' Years, months and weekdays are read from the buttons once before the loop. AndAlso
    ''' short-circuits, so the map-bounds test runs only for entries whose date already matches.
    ''' </summary>
    Private Sub runDefaultSearch()
        'this function gets the photos matching the selected time span within the visible map area
        Static MAX_HISTORY_ITEMS As Boolean = False
        'get all selected years
        Dim yearList As List(Of Integer) = getSelectedYears()
        currentFilter.Clear()
        Dim output As New List(Of dbEntry)
        Dim monthsToFind As Boolean() = getMonthStates()
        Dim daysToFind = getDayStates()
        ' Invoking the delegate throws a NullReferenceException if the host has not assigned
        ' GetVisibleMapBounds.
        Dim currentViewBox As (coordinate, coordinate) = GetVisibleMapBounds.Invoke

        For Each CurEntry In mPhotoDatabase.getEntries
            If yearList.Contains(CurEntry.exifDate.Year) AndAlso
                    IsMonthMatch(CurEntry.exifDate, monthsToFind) AndAlso
                    isDayMatch(CurEntry.exifDate, daysToFind) AndAlso
                    coordinate.IsCoordinateWithinBounds(currentViewBox, CurEntry.getCoordinate) Then
                output.Add(CurEntry)
                currentFilter.Add(CurEntry)
            End If
        Next
        ' Above the limit nothing is shown at all rather than a partial list. currentFilter is
        ' emptied as well, so the batch extractor then reports an empty area.
        If output.Count > Tools.MAX_HISTORY_ITEMS Then
            currentFilter.Clear()
            RaiseEvent showHistoryLocations(Nothing)
            lblStatus.ForeColor = Color.Red
            lblStatus.Text = $"Too many result! ({Tools.MAX_HISTORY_ITEMS}). Please narrow down your search area..."
        Else
            lblStatus.ForeColor = SystemColors.ControlText
            lblStatus.Text = $"{output.Count} matches ..."
            RaiseEvent showHistoryLocations(output)
        End If
    End Sub
    ''' <summary>
    ''' Works the same way as runDefaultSearch: date filters plus visible map bounds, the same
    ''' result limit and the same events.
    ''' </summary>
    Private Sub runDbResultsSearch()

        Static MAX_HISTORY_ITEMS As Boolean = False
        'get all selected years
        Dim yearList As List(Of Integer) = getSelectedYears()
        currentFilter.Clear()
        Dim output As New List(Of dbEntry)
        Dim monthsToFind As Boolean() = getMonthStates()
        Dim daysToFind = getDayStates()
        Dim currentViewBox As (coordinate, coordinate) = GetVisibleMapBounds.Invoke

        For Each CurEntry In mPhotoDatabase.getEntries
            If yearList.Contains(CurEntry.exifDate.Year) AndAlso
                    IsMonthMatch(CurEntry.exifDate, monthsToFind) AndAlso
                    isDayMatch(CurEntry.exifDate, daysToFind) AndAlso
                    coordinate.IsCoordinateWithinBounds(currentViewBox, CurEntry.getCoordinate) Then
                output.Add(CurEntry)
                currentFilter.Add(CurEntry)
            End If
        Next
        If output.Count > Tools.MAX_HISTORY_ITEMS Then
            currentFilter.Clear()
            RaiseEvent showHistoryLocations(Nothing)
            lblStatus.ForeColor = Color.Red
            lblStatus.Text = $"Too many result! ({Tools.MAX_HISTORY_ITEMS}). Please narrow down your search area..."
        Else
            lblStatus.ForeColor = SystemColors.ControlText
            lblStatus.Text = $"{output.Count} matches ..."
            RaiseEvent showHistoryLocations(output)
        End If
    End Sub

    'This function cannot be static as  from foreign source for example history viewer psot modify
    Public Function getMatchesFromSelection(unfilteredEntries As List(Of dbEntry)) As List(Of dbEntry)
        Dim retVal As New List(Of dbEntry)
        'get all selected years
        Static showAll As Boolean = False
        Dim yearList As List(Of Integer) = getSelectedYears()
        Dim monthsToFind As Boolean() = getMonthStates()
        Dim daysToFind = getDayStates()

        For Each CurEntry In unfilteredEntries
            If yearList.Contains(CurEntry.exifDate.Year) AndAlso
                    IsMonthMatch(CurEntry.exifDate, monthsToFind) AndAlso
                    isDayMatch(CurEntry.exifDate, daysToFind) Then
                retVal.Add(CurEntry)
            End If
        Next
        Return retVal
    End Function
    Private Sub runSearchFilter()

        ' In the other mode the host receives only a signal and is expected to call
        ' getMatchesFromSelection for the actual matches.
        If currentUserMode = userModes.MODE_FROM_PGE Then
            runDefaultSearch()
        Else
            'post a request to change filter criteria on the outer form/window (if it was started from outside)
            RaiseEvent filter_selection_changed()
        End If

    End Sub

    Private Sub checkBox_MouseDown(sender As Object, e As MouseEventArgs)
        Select Case e.Button
            Case MouseButtons.Left
                'do nothing special
            Case MouseButtons.Right
                'activate options menu
                conButtonOptions.Tag = sender
                ' Select All is always available for months and weekdays, but for years only in
                ' multi-select mode, so the menu cannot check several years while single selection
                ' is active.
                mnuSelectAll.Enabled = (chkUseMultiSelection.Checked OrElse Object.ReferenceEquals(getOwnerControl(DirectCast(sender, CheckBox)), monthsBox) OrElse Object.ReferenceEquals(getOwnerControl(DirectCast(sender, CheckBox)), dayBox))
                mnuSelectOnlyThis.Enabled = True
                conButtonOptions.Show(DirectCast(sender, CheckBox), e.Location)

        End Select
    End Sub

    Private Sub frmHistoryViewer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Raising the event with Nothing asks the listener to remove the markers this form added.
        RaiseEvent showHistoryLocations(Nothing)
    End Sub

    Private Sub tmrMapChangeRequest_Tick(sender As Object, e As EventArgs) Handles tmrMapChangeRequest.Tick
        'a previously posted searrch request for filtering the entries based on the
        'time sppans from the ponts cover area ha been loadeddeg. now to the search
        runSearchFilter()
    End Sub

    ''' <summary>
    ''' Turning the timer off and on restarts its interval. Repeated map-change requests therefore
    ''' push the search back until they stop, instead of searching on every map move.
    ''' </summary>
    Public Sub requestMapChange()
        tmrMapChangeRequest.Enabled = False
        tmrMapChangeRequest.Enabled = True
    End Sub

    Private Sub disableAllYearsExcept(ctrl As CheckBox)
        'disable all checkboxes except for the one that is active
        For Each otherControl As Control In yearBox.Controls
            If Not Object.ReferenceEquals(ctrl, otherControl) Then
                ' Each uncheck raises CheckedChanged for that button, which recolours it.
                DirectCast(otherControl, CheckBox).Checked = False
            End If
        Next
    End Sub

    Private Sub Months_CheckedChanged(sender As Object, e As EventArgs)
        ' Handle Checkbox state changed
        Dim chk As CheckBox = CType(sender, CheckBox)
        If chk.Checked Then
            chk.BackColor = ACTIVE_COLOR
        Else
            chk.BackColor = SystemColors.Control
        End If
        ' The colour above is updated even before loading; only the search waits for formIsLoaded
        ' and for any batch update to finish.
        If formIsLoaded AndAlso performingBatchUpdate = False Then
            runSearchFilter()
        End If
    End Sub

    Private Sub frmHistoryViewer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'when started set to current year, or of no current year items available, slect latest year after loading showed
        formIsLoaded = True

        ' If defaultYear matched no button, check the current-year button. Its CheckedChanged then
        ' runs the first search.
        If countSelectedButtons(yearBox) = 0 Then
            selectButtonWithText(yearBox, DateTime.Now.Year.ToString)
        End If
    End Sub

    Private Sub cmdShow_Click(sender As Object, e As EventArgs) Handles cmdOpenWithBatchExtractor.Click
        ' currentFilter is only filled by runDefaultSearch, which runs in MODE_FROM_PGE, the only
        ' mode in which this button is visible.
        If currentFilter IsNot Nothing AndAlso currentFilter.Count > 0 Then
            Using batchExtractor As New frmBatchExtractor(dbEntry.getListOfFilenames(currentFilter))
                batchExtractor.ShowDialog()
            End Using
        Else
            Tools.showMessage("The viewed area does not contain any photos for this time span.")
        End If
    End Sub

    Private Sub mnuSelectAll_Click(sender As Object, e As EventArgs) Handles mnuSelectAll.Click
        ' selects all buttons of the panel that the menu was opened on
        Dim ownerCtrl As FlowLayoutPanel = getOwnerControl(DirectCast(conButtonOptions.Tag, CheckBox))

        ' Without the flag, every checkbox switched on would start its own search; this way only
        ' the single call below runs.
        performingBatchUpdate = True

        For Each chk As CheckBox In ownerCtrl.Controls.OfType(Of CheckBox)
            chk.Checked = True
        Next

        performingBatchUpdate = False

        runSearchFilter()

    End Sub

    ''' <summary>
    ''' Checks exactly the year whose text matches and unchecks the rest, then searches once. If no
    ''' button matches, for example 1990 when the buttons cover 2015 to 2024, all years end up
    ''' unchecked and the search finds nothing.
    ''' </summary>
    Private Sub selectOnlyButton(desiredYear As Integer)
        performingBatchUpdate = True
        For Each chk As CheckBox In yearBox.Controls.OfType(Of CheckBox)
            If chk.Text = desiredYear.ToString = True Then
                chk.Checked = True
            Else
                chk.Checked = False
            End If
        Next
        performingBatchUpdate = False

        runSearchFilter()
    End Sub

    Private Sub selectButtonWithText(source As FlowLayoutPanel, textToSet As String)
        For Each chk As CheckBox In source.Controls.OfType(Of CheckBox)
            If chk.Text = textToSet Then
                chk.Checked = True
            End If
        Next
    End Sub

    Private Function countSelectedButtons(source As FlowLayoutPanel) As Integer
        ' The function name serves as the counter and is returned when the loop ends.
        countSelectedButtons = 0
        For Each chk As CheckBox In source.Controls.OfType(Of CheckBox)
            If chk.Checked Then countSelectedButtons += 1
        Next
    End Function

    Private Sub mnuSelectOnlyThis_Click(sender As Object, e As EventArgs) Handles mnuSelectOnlyThis.Click
        'unchecks all buttons of the panel except the menu's source button
        Dim ownerCtrl As FlowLayoutPanel = getOwnerControl(DirectCast(conButtonOptions.Tag, CheckBox))
        performingBatchUpdate = True

        For Each chk As CheckBox In ownerCtrl.Controls.OfType(Of CheckBox)
            ' Identity comparison with the stored button, so only that one instance stays checked
            ' in its panel.
            If Object.ReferenceEquals(conButtonOptions.Tag, chk) = False Then
                chk.Checked = False
            Else
                chk.Checked = True
            End If
        Next
        performingBatchUpdate = False

        runSearchFilter()
    End Sub

    Private Sub chkUseMultiSelection_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseMultiSelection.CheckedChanged
        'save as default setting
        If formIsLoaded Then
            My.Settings.historySearchMultiYear = chkUseMultiSelection.Checked
            My.Settings.Save()
            performingBatchUpdate = True
            ' Switching to multi-select checks every year; all resulting CheckedChanged events are
            ' suppressed by the batch flag.
            If chkUseMultiSelection.Checked = True Then
                'select all 
                For Each chk As CheckBox In yearBox.Controls.OfType(Of CheckBox)
                    chk.Checked = True
                Next
            Else
                'change chkbox selections to single mode unless exactly one is selected
                Dim selectedItems As List(Of Integer) = getSelectedYears()
                ' Switching to single-select keeps a lone selected year. Otherwise only the
                ' current year is kept; for example, 2019 and 2021 selected in 2024 leaves only
                ' 2024 checked.
                If selectedItems.Count <> 1 Then
                    For Each chk As CheckBox In yearBox.Controls.OfType(Of CheckBox)
                        chk.Checked = (chk.Text = DateTime.Now.Year.ToString)
                    Next
                End If
            End If
            performingBatchUpdate = False
            ' Run the search:
            runSearchFilter()
        End If
    End Sub


    Private Sub frmHistoryViewer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' Escape closes the form, which in turn raises showHistoryLocations(Nothing) through
            ' FormClosing.
            Case Keys.Escape
                Me.Close()
            Case Else
                'Do nothing
        End Select
    End Sub

End Class
