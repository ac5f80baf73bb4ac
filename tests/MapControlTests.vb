Imports GMap.NET
Imports GMap.NET.WindowsForms

''' <summary>
''' Drives the program's MapControl on the map control stand-in: fitting the view and clicking markers.
''' </summary>
Public Class MapControlTests

    ''' <summary>A map whose mouse handlers the test calls as a user's click would.</summary>
    Private Class ClickableMap
        Inherits GMapControl

        Public Sub ClickAt(location As GPoint, button As MouseButtons)
            Dim e As New MouseEventArgs(button, 1, CInt(location.X), CInt(location.Y), 0)
            OnMouseDown(e)
            OnMouseUp(e)
            OnMouseClick(e)
        End Sub
    End Class

    Private ReadOnly map As New ClickableMap With {.Size = New Size(800, 600)}
    Private ReadOnly osm As New MapControl

    Public Sub New()
        osm.initialize(map)
    End Sub

    <Fact>
    Public Sub ZoomToCoordinatesCentresTheBoxAtTheDeepestZoomThatShowsIt()
        ' At zoom 12 the box is about 583 × 474 px (0.2° of longitude, 0.1° of latitude at 52° N);
        ' at zoom 13 twice that no longer fits the 800 × 600 map.
        osm.ZoomToCoordinates(New List(Of coordinate) From {New coordinate(52.1, 4.3), New coordinate(52.0, 4.5)})

        Assert.Equal(12.0, map.Zoom)
        Assert.Equal(4.4, osm.getCenterPosition.longitude, 6)
        Assert.Equal(52.05, osm.getCenterPosition.latitude, 2)
        For Each corner In {New PointLatLng(52.1, 4.3), New PointLatLng(52.0, 4.5)}
            Dim p As GPoint = map.FromLatLngToLocal(corner)
            Assert.InRange(p.X, 0, map.Width)
            Assert.InRange(p.Y, 0, map.Height)
        Next
        ' The visible width follows the zoom: 800 px of about 23.5 m at 52° N.
        Assert.Equal(18.8, osm.getMapWidth, 1)
    End Sub

    <Fact>
    Public Sub ClicksOnAMarkerReachTheMarkerEventsAndRightClicksAwayFromItTheMap()
        Dim leftClicked As String = Nothing, rightClicked As String = Nothing
        Dim mapRightClicks As New List(Of coordinate)
        AddHandler osm.markerLeftClicked, Sub(guid, e) leftClicked = guid
        AddHandler osm.markerRightClicked, Sub(guid, e) rightClicked = guid
        AddHandler osm.mapRightClicked, Sub(e, location) mapRightClicks.Add(location)

        Dim position As New coordinate(48.2, 16.37)
        osm.setCenterPosition(position)
        osm.showFlagAtLocation(position)
        Dim pixel As GPoint = map.FromLatLngToLocal(position.getGmapCoordinates)

        map.ClickAt(pixel, MouseButtons.Left)
        Assert.Equal("Current Location", leftClicked)

        map.ClickAt(pixel, MouseButtons.Right)
        Assert.Equal("Current Location", rightClicked)
        Assert.Empty(mapRightClicks)

        map.ClickAt(New GPoint(pixel.X + 100, pixel.Y + 100), MouseButtons.Right)
        Dim clicked As coordinate = Assert.Single(mapRightClicks)
        Assert.True(clicked.latitude < position.latitude AndAlso clicked.longitude > position.longitude)
    End Sub

End Class
