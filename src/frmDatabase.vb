''' <summary>
''' Searches the photo database for the photos within a radius around a point, or inside a polygon,
''' lists them and loads the chosen ones on the map. The map itself belongs to the caller, which
''' handles the events below.
''' </summary>
Public Class frmDatabase

#Region "events"
    Public Event updateRadiusHandler(center As coordinate, radius As Double, requestMapResize As Boolean)
    Public Event showFlagAtLocation(center As coordinate)
    Public Event loadPhotoLoader(photo As PhotoInfo)
    Public Event requestShowLocationOnMap(filename As String)
    Public Event quickLoaderRequest(enabled As Boolean)
#End Region

#Region "properties"
    ''' <summary>
    ''' Asked before every photo is handed to the map, as in the batch extractor.
    ''' </summary>
    Public MapCanLoadItems As Func(Of Boolean)
    ''' <summary>
    ''' Shows the positions of all found photos on the map; Nothing clears them.
    ''' </summary>
    Public activateClutterMap As Action(Of List(Of coordinate))
    ''' <summary>
    ''' Width of the visible map in km.
    ''' </summary>
    Public getMapWidth As Func(Of Double)
    Public Property usePolygonMode As Boolean
    Public Property polygonPoints As List(Of coordinate)
    ''' <summary>
    ''' The caller hands over the area to search, so the search runs as soon as the window opens.
    ''' </summary>
    Public Property calledFromMainContextMenu As Boolean
    Public Property mPhotoDatabase As PhotoDatabase
    Public Property defaultZoomKM As Double
    Public Property defaultCoordinates As coordinate

    Private searchResults As New List(Of dbEntry)
    Private searchCenter As coordinate

    Private useDateFilter As Boolean
    Private fromDate As Date = Date.MinValue
    Private toDate As Date = Date.MaxValue
    Private preferredDateOption As String = String.Empty
#End Region

    Private Sub frmDatabase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        initializeList()

        lblPolygon.Visible = usePolygonMode
        For Each ctrl As Control In New Control() {lblCenter, inpLatitude, inpLongitude, lblRadius, inpRadius}
            ctrl.Visible = Not usePolygonMode
        Next
        If usePolygonMode Then
            Me.Text = "Search Photo Database (Polygon)"
        Else
            Me.Text = "Search Photo Database (Radius)"
            If defaultCoordinates IsNot Nothing Then
                inpLatitude.Text = defaultCoordinates.latitude.ToString("0.000000")
                inpLongitude.Text = defaultCoordinates.longitude.ToString("0.000000")
            End If
            inpRadius.Value = Math.Min(inpRadius.Maximum, Math.Max(inpRadius.Minimum, CDec(defaultZoomKM)))
        End If

        showFilterState()
        If calledFromMainContextMenu Then
            runSearch()
        End If
    End Sub

    Private Sub initializeList()
        With lstResults
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add("File", 330, HorizontalAlignment.Left)
            .Columns.Add("Date", 120, HorizontalAlignment.Left)
            .Columns.Add("Distance (km)", 90, HorizontalAlignment.Right)
            .Columns.Add("Elevation", 80, HorizontalAlignment.Right)
            ' rows come from lstResults_RetrieveVirtualItem, which indexes searchResults
            .VirtualMode = True
            .VirtualListSize = 0
            .MultiSelect = True
        End With
    End Sub

#Region "search"
    Private Function passesFilters(entry As dbEntry) As Boolean
        If useDateFilter AndAlso (entry.exifDate < fromDate OrElse entry.exifDate > toDate) Then
            Return False
        End If
        If My.Settings.useElevation AndAlso (entry.elevation < My.Settings.minElevation OrElse entry.elevation > My.Settings.maxElevation) Then
            Return False
        End If
        Return True
    End Function

    Private Sub runSearch()
        Dim found As New List(Of dbEntry)

        If usePolygonMode Then
            For Each entry As dbEntry In mPhotoDatabase.getEntries
                If coordinate.IsPointInPolygon(entry.getCoordinate, polygonPoints) AndAlso passesFilters(entry) Then
                    found.Add(entry)
                End If
            Next
        Else
            If Not coordinate.tryParse(inpLatitude.Text, inpLongitude.Text, searchCenter) Then
                showMessage("Specify a valid latitude and longitude for the center of the search area.")
                Return
            End If
            Dim radius As Double = inpRadius.Value

            For Each entry As dbEntry In mPhotoDatabase.getEntries
                If entry.getCoordinate.distanceTo(searchCenter) <= radius AndAlso passesFilters(entry) Then
                    found.Add(entry)
                End If
            Next
            ' nearest photos first
            found = found.OrderBy(Function(entry) entry.getCoordinate.distanceTo(searchCenter)).ToList

            ' the map zooms out only when the circle doesn't fit in its width
            RaiseEvent updateRadiusHandler(searchCenter, radius, 2 * radius > getMapWidth.Invoke())
        End If

        ' the old rows are unselected while they still stand, before the new list takes their place
        lstResults.SelectedIndices.Clear()
        searchResults = found
        lstResults.VirtualListSize = searchResults.Count
        lstResults.Refresh()
        activateClutterMap.Invoke((From entry As dbEntry In searchResults Select entry.getCoordinate).ToList)
        lblStatus.Text = String.Format("{0} photos found", searchResults.Count)
    End Sub

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
        runSearch()
    End Sub

    Private Sub lstResults_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs) Handles lstResults.RetrieveVirtualItem
        Dim entry As dbEntry = searchResults(e.ItemIndex)
        Dim li As New ListViewItem(entry.filename)
        li.SubItems.Add(entry.exifDate.ToShortDateString & " " & entry.exifDate.ToShortTimeString)
        If searchCenter IsNot Nothing AndAlso Not usePolygonMode Then
            li.SubItems.Add(entry.getCoordinate.distanceTo(searchCenter).ToString("0.000"))
        Else
            li.SubItems.Add(String.Empty)
        End If
        li.SubItems.Add(entry.elevation.ToString("0"))
        e.Item = li
    End Sub
#End Region

#Region "filters"
    Private Sub showFilterState()
        Dim filters As New List(Of String)
        If useDateFilter Then
            filters.Add(String.Format("date {0} - {1}", fromDate.ToShortDateString, toDate.ToShortDateString))
        End If
        If My.Settings.useElevation Then
            filters.Add(String.Format("elevation {0} - {1} m", My.Settings.minElevation, My.Settings.maxElevation))
        End If
        If filters.Count = 0 Then
            lblFilter.Text = "No filters"
        Else
            lblFilter.Text = "Filter: " & String.Join(", ", filters)
        End If
    End Sub

    Private Sub cmdFilterDate_Click(sender As Object, e As EventArgs) Handles cmdFilterDate.Click
        Using frm As New frmDatabaseFilterDate
            frm.useFilter = useDateFilter
            frm.fromDate = fromDate
            frm.toDate = toDate
            frm.preferredOption = preferredDateOption
            If frm.ShowDialog() = DialogResult.OK Then
                useDateFilter = frm.useFilter
                fromDate = frm.fromDate
                toDate = frm.toDate
                preferredDateOption = frm.preferredOption
                showFilterState()
                runSearch()
            End If
        End Using
    End Sub

    Private Sub cmdFilterElevation_Click(sender As Object, e As EventArgs) Handles cmdFilterElevation.Click
        Using frm As New frmDatabaseFilterElevation(My.Settings.minElevation, My.Settings.maxElevation, My.Settings.useElevation)
            If frm.ShowDialog() = DialogResult.OK Then
                My.Settings.minElevation = frm.minElevation
                My.Settings.maxElevation = frm.maxElevation
                My.Settings.useElevation = frm.useElevation
                My.Settings.Save()
                showFilterState()
                runSearch()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Clicking a year in the chart limits the search to that year.
    ''' </summary>
    Private Sub cmdStatistics_Click(sender As Object, e As EventArgs) Handles cmdStatistics.Click
        Using frm As New frmPhotoStatistics(searchResults)
            If frm.ShowDialog() = DialogResult.OK Then
                useDateFilter = True
                fromDate = New Date(frm.selectedYear, 1, 1)
                toDate = New Date(frm.selectedYear, 12, 31, 23, 59, 59, 999)
                preferredDateOption = String.Empty
                showFilterState()
                runSearch()
            End If
        End Using
    End Sub
#End Region

#Region "map"
    Private Function getSelectedEntries() As List(Of dbEntry)
        Dim result As New List(Of dbEntry)
        For Each index As Integer In lstResults.SelectedIndices
            result.Add(searchResults(index))
        Next
        Return result
    End Function

    Private Sub lstResults_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstResults.SelectedIndexChanged
        If lstResults.SelectedIndices.Count = 1 Then
            RaiseEvent showFlagAtLocation(searchResults(lstResults.SelectedIndices(0)).getCoordinate)
        End If
    End Sub

    Private Sub lstResults_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDoubleClick
        If lstResults.SelectedIndices.Count = 1 Then
            RaiseEvent requestShowLocationOnMap(searchResults(lstResults.SelectedIndices(0)).filename)
        End If
    End Sub

    ''' <summary>
    ''' Reads the files again and hands them one by one to the map, as the batch extractor does.
    ''' </summary>
    Private Sub loadOnMap(entries As List(Of dbEntry))
        If entries.Count = 0 Then
            showMessage("There are no photos to load.")
            Return
        End If
        RaiseEvent quickLoaderRequest(True)
        Using extractor As New frmExtractorEngine(frmExtractorEngine.operatingModes.MAP_LOADER)
            extractor.MapCanLoadItems = Function() Me.MapCanLoadItems.Invoke()
            AddHandler extractor.add_photo_to_map, Sub(file As PhotoInfo)
                                                       RaiseEvent loadPhotoLoader(file)
                                                   End Sub
            extractor.engine = New BatchExtractorEngine(dbEntry.getListOfFilenames(entries))
            extractor.engine.fileListMode = True
            extractor.engine.singleResultMode = False
            extractor.engine.startExtraction()
            extractor.ShowDialog()
        End Using
        RaiseEvent quickLoaderRequest(False)
    End Sub

    Private Sub cmdLoadSelected_Click(sender As Object, e As EventArgs) Handles cmdLoadSelected.Click
        loadOnMap(getSelectedEntries())
    End Sub

    Private Sub cmdLoadAll_Click(sender As Object, e As EventArgs) Handles cmdLoadAll.Click
        loadOnMap(searchResults)
    End Sub
#End Region

End Class
