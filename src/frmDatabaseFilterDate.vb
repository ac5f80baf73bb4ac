''' <summary>
''' Dialog for choosing a date range for filtering, typed by hand, picked with a date chooser, or
''' filled from a preset period in the combo box. The caller sets useFilter, preferredOption,
''' fromDate and toDate before showing it. Load copies them into the controls, then fills the
''' presets and reselects the preferred one. Presets write both boxes with softwareIsChangingText
''' raised, so TextChanged leaves the combo alone, while a user edit resets the combo to its empty
''' entry. OK validates the input, then writes back whole-day bounds and closes with
''' DialogResult.OK.
''' </summary>
Public Class frmDatabaseFilterDate
    Private escapeListener As New escapeKeyListener(Me, True)
    Private formIsShown As Boolean
    Private _useFilter As Boolean
    Private _preferredOption As String
    Private _fromDate As Date
    Private _toDate As Date
    ''' <summary>
    ''' Raised while code fills the date boxes, so inpFromTo_TextChanged can tell preset or load
    ''' text from user edits.
    ''' </summary>
    Private _softwareIsChangingText As Boolean

    ''' <summary>
    ''' Set only by the OK button; once true, every text change re-runs validation so the error
    ''' marks follow the user's corrections.
    ''' </summary>
    Private formHasErrors As Boolean

    Public Property useFilter() As Boolean
        Get
            Return _useFilter
        End Get
        Set(value As Boolean)
            _useFilter = value
        End Set
    End Property
    Public Property preferredOption As String
        Get
            Return _preferredOption
        End Get
        Set(value As String)
            _preferredOption = value
        End Set
    End Property
    Public Property fromDate() As Date
        Get
            Return _fromDate
        End Get
        Set(value As Date)
            _fromDate = value
        End Set
    End Property
    Public Property toDate() As Date
        Get
            Return _toDate
        End Get
        Set(value As Date)
            _toDate = value
        End Set
    End Property
    Private Property softwareIsChangingText() As Boolean
        Get
            Return _softwareIsChangingText
        End Get
        Set(value As Boolean)
            _softwareIsChangingText = value
        End Set
    End Property

    Private Sub loadListOptions()
        With cmbDefaults
            .Items.Clear()
            ' The empty entry at index 0 stands for hand-entered dates; inpFromTo_TextChanged
            ' selects it after a user edit.
            .Items.Add(String.Empty)
            .Items.Add("Today")
            .Items.Add("This week")
            .Items.Add("This month")
            .Items.Add("This year")
            .Items.Add("Previous year")
            .Items.Add("Year to date")
        End With

        print("testing list options")
        For i As Integer = 0 To cmbDefaults.Items.Count - 1
            ' In VB string comparison Nothing equals the empty string, so an unset preferredOption
            ' selects index 0. A preset match fires SelectedIndexChanged, which replaces the
            ' loaded dates with that period measured from today.
            If preferredOption = cmbDefaults.Items(i).ToString Then
                cmbDefaults.SelectedIndex = i
            End If
        Next

        Dim blah As String = preferredOption
    End Sub

    Private Sub cmbDefaults_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDefaults.SelectedIndexChanged
        softwareIsChangingText = True
        Dim currentYear As Integer = Date.Now.Year
        Dim currentMonth As Integer = Date.Now.Month
        Dim currentDay As Integer = Date.Now.Day

        ' Items.Clear in loadListOptions leaves the index at -1, which this skips.
        If cmbDefaults.SelectedIndex > -1 Then
            Select Case cmbDefaults.Items(cmbDefaults.SelectedIndex).ToString

                Case "Today"
                    inpFrom.Text = Date.Now.ToShortDateString
                    inpTo.Text = Date.Now.ToShortDateString

                Case "This week"
                    ' Weekday counts from 1 at the system's first day of the week, so going back
                    ' Weekday-1 days reaches the week's start. With Sunday first and today a
                    ' Wednesday, Weekday is 4 and the start is 3 days back.
                    Dim sunday As Date = Date.Today.AddDays(-Weekday(Date.Now, FirstDayOfWeek.System) + 1)
                    Dim saturday As Date = sunday.AddDays(6)
                    inpFrom.Text = sunday.ToShortDateString
                    inpTo.Text = saturday.ToShortDateString

                Case "This month"
                    inpFrom.Text = New Date(currentYear, Date.Now.Month, 1).ToShortDateString
                    ' DaysInMonth gives the last day, for example 29 for February 2024.
                    inpTo.Text = New Date(currentYear, Date.Now.Month, Date.DaysInMonth(Date.Now.Year, Date.Now.Month)).ToShortDateString

                Case "This year"
                    inpFrom.Text = New Date(currentYear, 1, 1).ToShortDateString
                    inpTo.Text = New Date(currentYear, 12, 31).ToShortDateString

                Case "Previous year"
                    inpFrom.Text = New Date(currentYear - 1, 1, 1).ToShortDateString
                    inpTo.Text = New Date(currentYear - 1, 12, 31).ToShortDateString

                Case "Year to date"
                    'determines the maximum allowed current day
                    Dim maxCurrentDayInPreviousMonth As Integer = Date.DaysInMonth(currentYear - 1, currentMonth)
                    If currentDay <= maxCurrentDayInPreviousMonth Then
                        inpFrom.Text = New Date(currentYear - 1, currentMonth, currentDay).ToString
                    Else
                        inpFrom.Text = New Date(currentYear - 1, currentMonth, maxCurrentDayInPreviousMonth).ToString
                    End If
                    inpTo.Text = Date.Now.ToShortDateString

            End Select
        End If

        softwareIsChangingText = False
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Clears earlier marks, then flags each box that is not a date. The order check runs only when
    ''' both boxes parse. Its marks go on the chooser buttons, because the boxes may already carry
    ''' their own marks. Equal dates pass, since only a strictly greater from-date fails.
    ''' </summary>
    Private Function inputsAreValid() As Boolean
        Dim valid As Boolean = True

        EP.Clear()
        If Not IsDate(inpFrom.Text) Then
            EP.SetError(inpFrom, "Specify a valid from-date")
            valid = False
        End If
        If Not IsDate(inpTo.Text) Then
            EP.SetError(inpTo, "Specify a valid to-date")
            valid = False
        End If

        Dim dateFrom As Date
        Dim dateTo As Date
        If Date.TryParse(inpFrom.Text, dateFrom) And Date.TryParse(inpTo.Text, dateTo) Then
            If dateFrom.Ticks > dateTo.Ticks Then
                EP.SetError(cmdSetFrom, "From-date must be smaller than to-date")
                EP.SetError(cmdSetTo, "To-date must be larger than from-date")
                valid = False
            End If
        End If

        Return valid
    End Function
    Private Sub decodeData()
        ' Relies on inputsAreValid having passed; Date.Parse throws on text that is not a date.
        Dim textFrom As Date = Date.Parse(inpFrom.Text)
        Dim textTo As Date = Date.Parse(inpTo.Text)
        ' Stretching the range from 00:00:00.000 to 23:59:59.999 makes both end days fully
        ' included, so from = to covers one whole day.
        fromDate = New Date(textFrom.Year, textFrom.Month, textFrom.Day, 0, 0, 0, 0)
        toDate = New Date(textTo.Year, textTo.Month, textTo.Day, 23, 59, 59, 999)

        useFilter = chkUseFiltering.Checked()
        If cmbDefaults.SelectedIndex > -1 Then
            preferredOption = cmbDefaults.Items(cmbDefaults.SelectedIndex).ToString
        Else
            preferredOption = String.Empty
        End If
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        formHasErrors = Not inputsAreValid()

        If Not formHasErrors Then
            decodeData()
            ' Setting DialogResult closes the modal dialog; on failure it stays open with the
            ' marks showing.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            showWarningMessage("One or more input values are incorrect.")
        End If

    End Sub

    Private Sub frmDatabaseFilter_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub frmDatabaseFilter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lets the form see Escape before the focused control does.
        KeyPreview = True

        chkUseFiltering.Checked = useFilter

        softwareIsChangingText = True
        ' Date.MinValue and Date.MaxValue stand for an unset bound and show as an empty box.
        If fromDate > Date.MinValue Then
            inpFrom.Text = fromDate.ToShortDateString
        Else
            inpFrom.Text = String.Empty
        End If

        If toDate < Date.MaxValue Then
            inpTo.Text = toDate.ToShortDateString
        Else
            inpTo.Text = String.Empty
        End If
        softwareIsChangingText = False

        ' Runs after the boxes are filled, so a matching preferred preset overrides the loaded
        ' dates.
        loadListOptions()
    End Sub

    Private Sub showDatetimePicker(ByVal mTextbox As TextBox)
        ' The chooser opens on the date in the box, or on today when the box holds none.
        Dim current As Date
        If Not Date.TryParse(mTextbox.Text, current) Then current = Date.Now
        Using frm As New frmDateChooser(current)
            If frm.ShowDialog() = DialogResult.OK Then
                ' This write fires TextChanged with the flag down, so the combo falls back to its
                ' empty entry.
                mTextbox.Text = frm.getSelectedDate().ToShortDateString
            End If
        End Using
    End Sub

    Private Sub cmdSetFrom_Click(sender As Object, e As EventArgs) Handles cmdSetFrom.Click
        showDatetimePicker(inpFrom)
    End Sub

    Private Sub cmdSetTo_Click(sender As Object, e As EventArgs) Handles cmdSetTo.Click
        showDatetimePicker(inpTo)
    End Sub

    Private Sub inpFromTo_TextChanged(sender As Object, e As EventArgs) Handles inpFrom.TextChanged, inpTo.TextChanged
        If Not softwareIsChangingText Then
            ' Selecting index 0 fires SelectedIndexChanged with the empty item, which matches no
            ' case and leaves the boxes untouched.
            cmbDefaults.SelectedIndex = 0
        End If

        evaluateErrors()
    End Sub

    Private Sub evaluateErrors()
        ' Validates only after a failed OK, so errors don't appear while the user is still typing.
        If formHasErrors Then
            formHasErrors = Not inputsAreValid()
        End If
    End Sub

    Private Sub frmDatabaseFilter_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        formIsShown = True
    End Sub
End Class
