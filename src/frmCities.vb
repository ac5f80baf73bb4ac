''' <summary>
''' Lists cities sorted by distance from the photo location, optionally only those whose bearing
''' from the photo falls inside the field of view. The owner must set cities and photoLocation
''' before the form loads, because Load builds the list from them. updateParameters refreshes only
''' the status label; the list rebuilds on Load or when the visibility box changes. Rows come from
''' filteredCities on demand, and selecting one raises citySelected with that city's location.
''' </summary>
Public Class frmCities
    Public Property cities As List(Of City)
    ''' <summary>
    ''' Rows in display order; every virtual or selected list index points into this list.
    ''' </summary>
    Private Property filteredCities As New List(Of City)

    Public Property photoLocation As coordinate

    Public Event citySelected(position As coordinate)

    'Fov info
    Private FOV As Double
    ''' <summary>
    ''' Degrees; the visible span is FovEnd minus FovStart, measured clockwise from FovStart.
    ''' </summary>
    Private FovStart As Double
    Private FovEnd As Double
    ''' <summary>
    ''' Stores the field of view and location and refreshes the label, but does not rebuild
    ''' filteredCities.
    ''' </summary>
    Public Sub updateParameters(FOV As Double, FovStart As Double, FovEnd As Double, photoLocation As coordinate)
        Me.FOV = FOV
        Me.FovStart = FovStart
        Me.FovEnd = FovEnd
        Me.photoLocation = photoLocation
        Me.updateStatusBar()
    End Sub

    Private Sub updateStatusBar()
        lblFOV.Text = String.Format("FOV: {0:0.0}°  (From {1:0.0}° To {2:0.0}°)", Me.FOV, Me.FovStart, Me.FovEnd)
    End Sub

    ''' <summary>
    ''' In virtual mode the control stores no rows and asks for them through RetrieveVirtualItem, so
    ''' the size stays 0 until updateList sets it.
    ''' </summary>
    Private Sub initializeList()
        With lstResults
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add("City", 200, HorizontalAlignment.Left)
            .Columns.Add("Lat", 80, HorizontalAlignment.Left)
            .Columns.Add("Lng", 80, HorizontalAlignment.Left)
            .Columns.Add("Distance", 80, HorizontalAlignment.Left)
            .Columns.Add("Direction", 80, HorizontalAlignment.Left)

            .MultiSelect = False

            .VirtualMode = True
            .VirtualListSize = 0
        End With
    End Sub

    Private Sub frmCities_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        initializeList()
        Me.filteredCities = Me.cities
        updateList()
    End Sub

    ''' <summary>
    ''' VB's Mod keeps the sign of the left operand, so adding 360 and taking Mod again brings any
    ''' offset into 0 to 359. Bearing 10 with FovStart 30 gives -20, then 340, which exceeds a 60°
    ''' span, so it is hidden. Bearing 350 with FovStart -20 gives 370, then 10, so it is shown.
    ''' </summary>
    Private Function bearingIsVisible(bearing As Double) As Boolean
        ' Both bounds are inclusive; the bearing is taken from FovStart round the compass, so a
        ' field of view across north (e.g. -20° to 40°) also passes 350°.
        Return ((bearing - Me.FovStart) Mod 360 + 360) Mod 360 <= Me.FovEnd - Me.FovStart
    End Function

    ''' <summary>
    ''' Builds the row for e.ItemIndex from filteredCities, so VirtualListSize must not exceed its
    ''' count. Distance is 1000 times distanceTo passed through Unit; direction is the bearing from
    ''' photo to city.
    ''' </summary>
    Private Sub lstResults_RetrieveVirtualItem(sender As Object, e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles lstResults.RetrieveVirtualItem
        Dim lvItem As New ListViewItem
        With lvItem
            Dim ci As City = Me.filteredCities(e.ItemIndex)
            Dim u As New Unit(1000 * ci.location.distanceTo(Me.photoLocation))
            .Text = ci.city
            .SubItems.Add(ci.location.latitude.ToString)
            .SubItems.Add(ci.location.longitude.ToString)
            .SubItems.Add(u.getConversion(2))
            .SubItems.Add(String.Format("{0:0.0}°", Me.photoLocation.calcBearingWith(ci.location)))
        End With
        e.Item = lvItem
    End Sub

    ''' <summary>
    ''' Rebuilds filteredCities from all cities and sorts them nearest first. It resizes the virtual
    ''' list only afterwards, so no index outside the new list is requested.
    ''' </summary>
    Private Sub updateList()
        Me.filteredCities = New List(Of City)
        For Each currentCity In Me.cities
            Dim bearing = Me.photoLocation.calcBearingWith(currentCity.location)
            If chkVisibleOnly.Checked Then
                If bearingIsVisible(bearing) Then
                    Me.filteredCities.Add(currentCity)
                End If
            Else
                Me.filteredCities.Add(currentCity)
            End If
        Next
        Me.filteredCities.Sort(Function(x As City, y As City) _
            x.location.distanceTo(Me.photoLocation).CompareTo(y.location.distanceTo(Me.photoLocation)))
        lstResults.VirtualListSize = Me.filteredCities.Count
        lstResults.Refresh()
    End Sub

    ''' <summary>
    ''' Returns the first selected index, or -1 when nothing is selected.
    ''' </summary>
    Private Function getSelectedIndex(lst As ListView) As Integer
        If (lst.SelectedIndices.Count > 0) Then
            Return lst.SelectedIndices(0)
        Else
            Return -1
        End If
    End Function

    Private Sub lstResults_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstResults.SelectedIndexChanged
        Dim index As Integer = getSelectedIndex(lstResults)
        If index > -1 Then
            RaiseEvent citySelected(Me.filteredCities(index).location)
        End If
    End Sub

    Private Sub chkVisibleOnly_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkVisibleOnly.CheckedChanged
        Me.updateList()
    End Sub

    ''' <summary>
    ''' Selects the first row, in distance order, whose name contains the typed text, ignoring case
    ''' and surrounding spaces. Only filteredCities is searched, so cities hidden by the visibility
    ''' filter are reported as not found.
    ''' </summary>
    Private Sub runFilter()
        Dim filterString As String = inpFind.Text.ToUpper.Trim
        For i = 0 To Me.filteredCities.Count - 1
            If filteredCities(i).city.ToUpper.Contains(filterString) Then
                lstResults.SelectedIndices.Clear()
                lstResults.SelectedIndices.Add(i)
                lstResults.EnsureVisible(i)
                lstResults.Select()
                Exit Sub
            End If
        Next
        MessageBox.Show("The entered city could not be found.", "City not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub cmdFind_Click(sender As System.Object, e As System.EventArgs) Handles cmdFind.Click
        runFilter()
    End Sub

    Private Sub inpFind_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles inpFind.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                runFilter()
            ' An empty search text matches every name, so this selects the nearest city, or shows
            ' the message if the list is empty.
            Case Keys.Delete
                inpFind.Text = String.Empty
                runFilter()
        End Select
    End Sub


End Class
