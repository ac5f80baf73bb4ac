' Looks up a typed place or coordinate pair and reports the chosen location to the host map
' through events. Text that already parses as a coordinate pair becomes a single result at once;
' anything else goes to a Nominatim search on the BackgroundWorker, throttled to one search per
' five seconds. Results are cached per query in a shared dictionary, and each list row keeps its
' geoResult in Tag. Selection, double-click, buttons and context menu read the Tag back to raise
' navigateToCoordinates or zoomMapToAllCoordinates.
Imports System.ComponentModel
Imports System.Threading
Imports System.Web.Script.Serialization

Public Class frmFindCity
    ' Inhalt geladen?
    Private formIsLoaded As Boolean


    ''' <summary>
    ''' If non-empty when the form is shown, it is put in the search box and searched immediately.
    ''' </summary>
    Public Property defaultSearch As String = ""

    ' Ereignisse für Kartenfunktionen (Ausgabe)
    Public Event navigateToCoordinates(coordinate As coordinate, putFlag As Boolean)
    Public Event zoomMapToAllCoordinates(coordinates As List(Of coordinate))

    ' Heruntergeladene Ergebnisse
    Private Shared Property cachedResults As New Dictionary(Of String, List(Of geoResult))

    ''' <summary>
    ''' MinValue makes the first search wait nothing; DoWork updates it after each successful
    ''' search.
    ''' </summary>
    Private lastSearchAction As DateTime = DateTime.MinValue

    Private Sub frmFindCity_Load(sender As Object, e As EventArgs) Handles Me.Load
        initializeList()
        chkAutoSelect.Checked = My.Settings.frmFindAutoSelect
        cmdCenterMapTo.Enabled = False
    End Sub

    Private Sub initializeList()
        With lstResults
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True

            'Spaltenkopfbezeichnungen einfügen
            .Columns.Add("Location", 490, HorizontalAlignment.Left)
            .Columns.Add("Latitude", 80, HorizontalAlignment.Left)
            .Columns.Add("Longitude", 80, HorizontalAlignment.Left)

            .MultiSelect = False
        End With
    End Sub

    ''' <summary>
    ''' Throws on network or JSON errors; called from DoWork, these reach RunWorkerCompleted as
    ''' e.Error. Items whose lat or lon do not parse are skipped.
    ''' </summary>
    Public Function SearchAddressWithNominatim(query As String) As List(Of geoResult)
        Dim results As New List(Of geoResult)
        Dim baseUrl As String = My.Settings.nominatimSearchUrl

        Using wc As New Net.WebClient()
            wc.Encoding = System.Text.Encoding.UTF8
            wc.Headers.Add("User-Agent", "Photo GPS Extract/9.0")

            ' The escaped query is appended directly, so the configured base URL must already end
            ' with the query parameter. For example "Rue de la Paix" becomes
            ' "Rue%20de%20la%20Paix".
            Dim url As String = baseUrl & Uri.EscapeDataString(query)
            Dim response As String = wc.DownloadString(url)

            Dim serializer As New JavaScriptSerializer()
            Dim data As List(Of Dictionary(Of String, Object)) = serializer.Deserialize(Of List(Of Dictionary(Of String, Object)))(response)

            For Each item In data
                Dim name As String = item("display_name").ToString()
                Dim lat As Double
                Dim lon As Double ' Mit punkt formatiert

                ' The service returns lat/lon as dot-formatted strings; invariant culture keeps
                ' them parsing where the local decimal separator is a comma.
                Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
                If Double.TryParse(item("lat").ToString(), Globalization.NumberStyles.Any, inv, lat) AndAlso
               Double.TryParse(item("lon").ToString(), Globalization.NumberStyles.Any, inv, lon) Then
                    Dim result As New geoResult(name, lat, lon)
                    results.Add(result)
                End If
            Next
        End Using
        Return results
    End Function

    ''' <summary>
    ''' When the input is a coordinate pair, one row named after the raw input replaces the list
    ''' without any download or caching.
    ''' </summary>
    Private Function checkForValidCoordinates() As Boolean
        Dim input As String = inpSearch.Text.Trim()
        Dim latitude As Double
        Dim longitude As Double
        If coordinate.tryConverseDual(input, latitude, longitude) Then
            Dim results As New List(Of geoResult)
            results.Add(New geoResult(input, latitude, longitude))
            showResults(results)
            inpSearch.SelectAll()
            Return True
        End If
        Return False
    End Function

    Private Sub runSearch()
        ' A search request while the worker is running is ignored, not queued.
        If bgw.IsBusy Then
            'abort
        ElseIf checkForValidCoordinates() Then
            ' SKIP
        Else
            cmdFind.Enabled = False
            Cursor = Cursors.WaitCursor
            Debug.print("running background")
            ' The trimmed text goes in as the argument so the worker thread never reads the
            ' control.
            bgw.RunWorkerAsync(inpSearch.Text.Trim())
        End If
    End Sub
    Private Sub cmdFind_Click(sender As Object, e As EventArgs) Handles cmdFind.Click
        runSearch()
    End Sub

    Private Sub setFocusToSearchBox()
        inpSearch.SelectAll()
        inpSearch.Select()
    End Sub

    Private Function tryGetSelectedGeoResult(ByRef result As geoResult) As Boolean
        Dim index As Integer = Tools.getSelectedIndex(lstResults)
        If index > -1 Then
            ' Tag holds the geoResult stored by showResults.
            result = lstResults.Items(index).Tag
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub frmFindCity_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode

            Case Keys.Escape
                ' On a modal form, setting DialogResult closes it.
                Me.DialogResult = DialogResult.Cancel
            Case Keys.F
                If e.Control Then
                    setFocusToSearchBox()
                End If
        End Select
    End Sub

    Private Sub inpSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles inpSearch.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                runSearch()
            Case Keys.Down
                selectFirstListViewItemIfPossible()
            Case Keys.Delete
                inpSearch.Text = ""
        End Select
    End Sub
    Private Sub selectFirstListViewItemIfPossible()
        If lstResults.Items.Count > 0 Then
            lstResults.Items(0).Selected = True
            lstResults.Items(0).Focused = True
            lstResults.Select()
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub lstResults_MouseDown(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDown
        ' The menu only appears when a row is already selected.
        If e.Button = MouseButtons.Right AndAlso Tools.getSelectedIndex(lstResults) > -1 Then
            conFindOptions.Show(lstResults, e.Location)
        End If
    End Sub

    Private Sub cmdCenterMapTo_Click(sender As Object, e As EventArgs) Handles cmdCenterMapTo.Click
        sendResultToPGE(False)
        DialogResult = DialogResult.OK
    End Sub

    Private Sub lstResults_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstResults.SelectedIndexChanged
        Dim selected = Tools.getSelectedIndex(lstResults) > -1
        cmdCenterMapTo.Enabled = selected
        ' With auto-select on, every new selection moves the map at once while the dialog stays
        ' open.
        If selected AndAlso chkAutoSelect.Checked Then
            sendResultToPGE(True)
        End If
    End Sub


    Private Sub CopyCoordinatesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyCoordinatesToolStripMenuItem.Click
        Dim result As geoResult = Nothing
        If tryGetSelectedGeoResult(result) Then
            Tools.copyToClipboard(result.coordinates.getAsString())
        End If
    End Sub

    Private Sub sendResultToPGE(showFlag As Boolean)
        Dim result As geoResult = Nothing
        If tryGetSelectedGeoResult(result) Then
            RaiseEvent navigateToCoordinates(result.coordinates, showFlag)
        End If
    End Sub

    Private Sub mnuCenterMapTo_Click(sender As Object, e As EventArgs) Handles mnuCenterMapTo.Click
        sendResultToPGE(True)
    End Sub

    Private Sub lstResults_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDoubleClick
        sendResultToPGE(False)
        DialogResult = DialogResult.OK
    End Sub

    Private Sub bgw_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgw.DoWork
        Dim span As TimeSpan
        Dim needs As TimeSpan
        ' Polls every millisecond until five seconds have passed since the last search. If that
        ' search ended 2 s ago, needs starts at 3 s and the loop keeps running for about three
        ' more seconds. The body always runs at least once.
        Do
            span = DateTime.Now - lastSearchAction
            needs = TimeSpan.FromSeconds(5) - span
            Thread.Sleep(1)
            Debug.print("wait for " & needs.TotalSeconds & " seconds")
        Loop Until needs <= TimeSpan.Zero
        Dim input As String = DirectCast(e.Argument, String)
        Dim resultSet As List(Of geoResult)
        ' Empty input yields an empty list without a request, which leads to the "no matching
        ' locations" message.
        If input.Length > 0 Then
            If cachedResults.ContainsKey(input) Then
                resultSet = cachedResults(input)
                Debug.print("Restored cached result")
            Else
                resultSet = SearchAddressWithNominatim(input)
                ' A failed download throws before this line, so failures are not cached and are
                ' retried next time; empty result lists are cached.
                cachedResults.Add(input, resultSet)
                Debug.print("Fetched new result")
            End If
        Else
            resultSet = New List(Of geoResult)
        End If
        e.Result = resultSet
        ' Skipped when the download throws, so an error does not start a new five-second wait.
        lastSearchAction = DateTime.Now
    End Sub

    Private Sub showResults(results As List(Of geoResult))
        lstResults.Items.Clear()
        For Each result As geoResult In results
            Dim singleRecord As New ListViewItem()
            singleRecord.Text = result.displayName
            ' Formatted with the current culture, unlike the invariant parsing of the response.
            singleRecord.SubItems.Add(result.coordinates.latitude.ToString())
            singleRecord.SubItems.Add(result.coordinates.longitude.ToString())
            singleRecord.Tag = result
            lstResults.Items.Add(singleRecord)
        Next
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and restores the cursor, focus and Find button after success and error
    ''' alike.
    ''' </summary>
    Private Sub bgw_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        Cursor = Cursors.Default

        If e.Error Is Nothing Then
            ' Result is only read when Error is Nothing, because reading it after a worker
            ' exception rethrows that exception.
            If Not e.Result Is Nothing Then
                Dim resultSet As List(Of geoResult) = CType(e.Result, List(Of geoResult))
                showResults(resultSet)
                If resultSet.Count = 0 Then
                    Tools.showMessage("There are no matching locations")
                End If
            End If
        Else
            Tools.showMessage("An error occured while downloading the data: " & e.Error.Message)
        End If
        setFocusToSearchBox()
        cmdFind.Enabled = True
    End Sub

    Private Sub mnuExpandMapView_Click(sender As Object, e As EventArgs) Handles mnuExpandMapView.Click
        ' Erstellen einer Liste der Orte
        Dim locations As New List(Of coordinate)
        ' Uses every row in the list, not just the selection.
        For Each item As ListViewItem In lstResults.Items
            locations.Add(DirectCast(item.Tag, geoResult).coordinates)
        Next

        ' With an empty list no event is raised.
        If locations.Count > 0 Then
            RaiseEvent zoomMapToAllCoordinates(locations)
        End If
    End Sub

    Private Sub frmFindCity_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        formIsLoaded = True
        ' Automatisch ausführen, wenn Standardsuche festgelegt ist
        If Not String.IsNullOrEmpty(defaultSearch) Then
            inpSearch.Text = defaultSearch
            runSearch()
        End If
    End Sub

    Private Sub chkAutoSelect_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoSelect.CheckedChanged
        ' Skips the change raised by the assignment in Load, so only user clicks are saved.
        If formIsLoaded Then
            My.Settings.frmFindAutoSelect = chkAutoSelect.Checked
            My.Settings.Save()
        End If
    End Sub
End Class
