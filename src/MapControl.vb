' Wraps a GMap.NET GMapControl that is handed in through initialize. It keeps thirteen named
' overlays for photo markers, tracks, search circles, field-of-view cones, sun beams, a measuring
' flag and history pins, and turns the control's mouse events into events that carry coordinates,
' marker guids or database entries. Photo markers in markerLayer store their guid in Tag and their
' active state only in their colour (red for active, blue for inactive), so selecting a marker
' means swapping it for a new one. Shapes are built by spherical destination-point and haversine
' helpers that use a radius of 6371.01 km. A rectangle selection mode, switched on by
' setSelectionMode and switched off by a ten-second timer or by releasing the mouse, turns a
' left-drag into drawing a rectangle; outside that mode, a left-drag on a flag-layer marker moves
' the measuring flag.
Imports System.Drawing.Drawing2D
Imports System.Net
Imports System.Web
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Public Class MapControl

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below attach to whatever control initialize
    ''' assigns here; it stays Nothing until then, and every map operation depends on it.
    ''' </summary>
    Private WithEvents myMap As GMapControl = Nothing

    Public Enum GoogleMapType
        [MAP]
        [SATELLITE]
        [HYBRID]
    End Enum

    ''' <summary>
    ''' Raised on any double-click on the map, in or out of selection mode, with the latitude and
    ''' longitude under the pointer.
    ''' </summary>
    Public Delegate Sub mapDoubleClickedEventHandler(location As coordinate, e As MouseEventArgs)
    Public Event mapDoubleClicked As mapDoubleClickedEventHandler

    Public Delegate Sub markerRightClickedEventHandler(ByVal guid As String, ByVal e As MouseEventArgs)
    Public Event markerRightClicked As markerRightClickedEventHandler

    Public Delegate Sub markerLeftClickedEventHandler(ByVal guid As String, ByVal e As MouseEventArgs)
    Public Event markerLeftClicked As markerLeftClickedEventHandler

    Public Delegate Sub markerDoubleClickedEventHandler(ByVal guid As String, ByVal e As MouseEventArgs)
    Public Event markerDoubleClicked As markerDoubleClickedEventHandler

    ''' <summary>
    ''' Raised only outside selection mode, and only when no marker in any overlay lies within the
    ''' pixel threshold of IsMarkerAtLocation; right-clicks on a marker are left to
    ''' gmap_OnMarkerClick.
    ''' </summary>
    Public Delegate Sub mapRightClickedEventHandler(ByVal e As MouseEventArgs, ByVal location As coordinate)
    Public Event mapRightClicked As mapRightClickedEventHandler

    Public Delegate Sub mapLeftClickedEventHandler(ByVal e As MouseEventArgs, ByVal location As coordinate)
    Public Event mapLeftClicked As mapLeftClickedEventHandler

    ''' <summary>
    ''' Raised on every mouse move while a flag is being dragged, so handlers receive many positions
    ''' during a single drag.
    ''' </summary>
    Public Delegate Sub FlagMovedEventHandler(coordinates As coordinate)
    Public Event FlagMoved As FlagMovedEventHandler

    ''' <summary>
    ''' Carries the dbEntry that showHistoryLocations stored in the clicked pin's Tag.
    ''' </summary>
    Public Delegate Sub historyItemClickedEventHandler(mEntry As dbEntry)
    Public Event historyItemClicked As historyItemClickedEventHandler

    ''' <summary>
    ''' Raised after a map drag and after each zoom change, through myMap_ViewChanged.
    ''' </summary>
    Public Delegate Sub mapViewChangedEventHandler()
    Public Event mapViewChanged As mapViewChangedEventHandler

    ''' <summary>
    ''' The corners come clockwise from top-left. They are converted from the selection rectangle's
    ''' pixel corners at mouse-up, so at any zoom they span the on-screen rectangle.
    ''' </summary>
    Public Delegate Sub selectionDrawnEventHandler(ByVal topLeft As coordinate, ByVal topRight As coordinate, ByVal bottomRight As coordinate, ByVal bottomLeft As coordinate)
    Public Event selectionDrawn As selectionDrawnEventHandler

    ''' <summary>
    ''' The id "markerLayer" is passed by name to ZoomAndCenterMarkers in zoomAndCenterToMarkers, so
    ''' it must match that call. Every marker added to this layer has a String Tag, which the guid
    ''' lookups depend on.
    ''' </summary>
    Private markerLayer As New GMapOverlay("markerLayer")
    Private sunLayer As New GMapOverlay("sunLayer")
    Private drawingLayer As New GMapOverlay("drawingLayer")
    Private databaseLayer As New GMapOverlay("databaseLayer")
    Private gpxLayer As New GMapOverlay("gpxLayer")
    Private gpxDatabaseLayer As New GMapOverlay("gpxDatabaseLayer")
    Private photoPathLayer As New GMapOverlay("photoPathLayer")
    Private clutterLayer As New GMapOverlay("clutterLayer")
    Private historyLayer As New GMapOverlay("historyLayer")
    Private fovLayer As New GMapOverlay("fovLayer")
    Private flagLayer As New GMapOverlay("flagLayer")
    Private polygonLayer As New GMapOverlay("polygonLayer")
    Private trackPointLayer As New GMapOverlay("trackPointLayer")

    ''' <summary>
    ''' Used by addMarker in adding mode 3 and by centerAndZoomToMarker.
    ''' </summary>
    Private Const MARKER_ZOOM_LEVEL As Integer = 17

    ''' <summary>
    ''' isMarkerActive compares a marker's Type against MARKER_ACTIVE, and createMarker chooses
    ''' between these two constants, so the colour is the only record of which photo marker is
    ''' active.
    ''' </summary>
    Private Const MARKER_ACTIVE As GMarkerGoogleType = Markers.GMarkerGoogleType.red
    Private Const MARKER_INACTIVE As GMarkerGoogleType = Markers.GMarkerGoogleType.blue


    ''' <summary>
    ''' Rebuilds the track-point layer: one yellow dot per location, plus a circle of radius
    ''' tolerance (in km, passed on as radiusKm) around it. The circle at list index activePointID
    ''' is blue and every other circle is red; for example, activePointID 2 colours the third
    ''' location blue, and an index outside the list leaves them all red.
    ''' </summary>
    Public Sub drawTrackPointLocations(locations As List(Of coordinate), tolerance As Double, activePointID As Integer)
        ' Clearing first means each call replaces the previous points instead of adding to them; a
        ' Nothing list leaves the layer empty.
        trackPointLayer.Clear()

        If locations IsNot Nothing Then
            Dim counter As Integer = 0
            For Each location As coordinate In locations
                Dim aMarker As New GMarkerGoogle(location.getGmapCoordinates, GMarkerGoogleType.yellow_dot)
                trackPointLayer.Markers.Add(aMarker)

                If counter = activePointID Then
                    ' requestMapResize is False here, so drawing the circles never moves or zooms
                    ' the view.
                    DrawCircleOnMap(trackPointLayer, location.latitude, location.longitude, tolerance, False, Color.Blue)
                Else
                    DrawCircleOnMap(trackPointLayer, location.latitude, location.longitude, tolerance, False, Color.Red)
                End If

                counter += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces the single shown polygon; passing Nothing only clears it.
    ''' </summary>
    Public Sub drawPolygon(mPolygon As GMapPolygon)
        polygonLayer.Polygons.Clear()
        If mPolygon IsNot Nothing Then
            polygonLayer.Polygons.Add(mPolygon)
        End If
    End Sub

    ''' <summary>
    ''' Selection-mode timeout: setSelectionMode starts it, and a press in selection mode or any
    ''' double-click stops it before it fires.
    ''' </summary>
    Private WithEvents myTimer As New System.Windows.Forms.Timer
    Private Property currentFlag As GMapMarker = Nothing

    ''' <summary>
    ''' Read by the mouse-down, mouse-move, mouse-up and paint handlers to choose between rectangle
    ''' drawing and normal clicks and flag dragging.
    ''' </summary>
    Private Property selectionMode As Boolean
    Public Sub setSelectionMode(enabled As Boolean)
        selectionMode = enabled

        ' 10000 ms gives the user ten seconds to begin drawing before myTimer_Tick switches
        ' selection mode off again.
        myTimer.Interval = 10000
        myTimer.Start()

        If selectionMode = False Then
            disableSelectionMode()
        End If
        Return
    End Sub

    Private circleOverlay As GMapOverlay
    Private circle As GMapPolygon
    Private centerMarker As GMarkerGoogle
    Private radiusMarker As GMarkerGoogle

    ''' <summary>
    ''' Fixed end of the yellow measuring line; set by addMeasuringFlag and read during flag
    ''' dragging, which relies on it having been set first.
    ''' </summary>
    Private Property flagBaseLocation As coordinate = Nothing

    ''' <summary>
    ''' Photo whose sun beam is currently drawn, compared by reference in isSunPosition.
    ''' </summary>
    Private Property sunPositionOwner As PhotoInfo = Nothing


    ''' <summary>
    ''' Adds a photo as an active (red) marker tagged with its guid, and then may move or zoom the
    ''' view. Photos without valid coordinates add nothing, and other markers keep their colour.
    ''' </summary>
    Public Sub addMarker(photo As PhotoInfo, zoomIsAllowed As Boolean)
        If photo IsNot Nothing Then
            If photo.hasDirection Then
                Dim direct As Double = photo.getDirection
            End If

            If photo.hasValidCoordinates Then
                Dim newMarker As GMarkerGoogle = createMarker(photo.getLocation.latitude, photo.getLocation.longitude, True, photo.guid, photo.getShortFilename)
                markerLayer.Markers.Add(newMarker)

                ' deciding zoom and new position depending on settings
                Dim addingMode As Integer = If(zoomIsAllowed, My.Settings.googleMaps_addingMode, 0)
                '       0 = no-zoom (no center move, no auto-zoom)
                '       1 = center (move center, no auto-zoom) 
                '       2 = fit (zoom and center to fit all active markers)
                '       3 = zoom (center and zoom to level 17)
                Select Case addingMode
                    ' When zoomIsAllowed is False, addingMode is forced to 0, so the view stays
                    ' put whatever the setting holds; unknown setting values also leave the view
                    ' unchanged.
                    Case 0 ' no-zoom
                        Return
                    Case 1 ' center, no zoom
                        setCenterPosition(photo.getLocation)
                    Case 2 ' zoom and center
                        ' Fits the view to every marker in markerLayer, including ones added
                        ' earlier, not just the new photo.
                        zoomAndCenterToMarkers()
                    Case 3 ' center and zoom to level 17
                        setCenterPosition(photo.getLocation)
                        setZoom(MARKER_ZOOM_LEVEL)
                    Case Else
                        Return
                End Select
            End If
        End If
    End Sub


    ''' <summary>
    ''' Converts each photo's coordinates and hands them to the PointLatLng overload, which replaces
    ''' any earlier time line.
    ''' </summary>
    Public Sub showTimeLine(dataPoints As List(Of PhotoInfo))
        Dim locations As New List(Of PointLatLng)
        For Each ppoint As PhotoInfo In dataPoints
            locations.Add(ppoint.getCoordinates.getGmapCoordinates)
        Next
        showTimeLine(locations)
    End Sub

    ''' <summary>
    ''' Shows the measuring flag: the flag layer is emptied, the base location stored, and, if a
    ''' target is given, a small yellow marker plus a yellow line from base to target drawn. With a
    ''' Nothing target only the base is stored and the layer stays empty.
    ''' </summary>
    Public Sub addMeasuringFlag(baseLocation As coordinate, coordinates As coordinate)
        flagLayer.Markers.Clear()
        flagLayer.Routes.Clear()

        flagBaseLocation = baseLocation

        If coordinates IsNot Nothing Then
            Dim flag = New Markers.GMarkerGoogle(coordinates.getGmapCoordinates, Markers.GMarkerGoogleType.yellow_small)
            flag.ToolTipText = "Distance subject"
            ' DrawYellowLine clears the flag routes itself, so at most one measuring line exists.
            DrawYellowLine(flagBaseLocation, coordinates)
            flagLayer.Markers.Add(flag)
        End If
    End Sub

    ''' <summary>
    ''' Switches between the three Google tile providers; each Case assigns the provider's shared
    ''' Instance.
    ''' </summary>
    Public Sub setGoogleMapType(desiredType As GoogleMapType)
        Select Case desiredType
            Case GoogleMapType.HYBRID
                myMap.MapProvider = GoogleHybridMapProvider.Instance
            Case GoogleMapType.MAP
                myMap.MapProvider = GoogleMapProvider.Instance
            Case GoogleMapType.SATELLITE
                myMap.MapProvider = GoogleSatelliteMapProvider.Instance
        End Select
    End Sub

    ''' <summary>
    ''' Writes the name of every registered map provider to the debug output.
    ''' </summary>
    Public Sub showProviders()
        Dim ListMaps As GMapProvider() = GMap.NET.MapProviders.GMapProviders.List.ToArray

        For Maps As Integer = 0 To ListMaps.Length - 1
            Debug.print(ListMaps(Maps).Name)
        Next

    End Sub

    ''' <summary>
    ''' Removes the cone polygon and its centre line together, since AddFovToMap adds one of each.
    ''' </summary>
    Public Sub hideFOV()
        fovLayer.Polygons.Clear()
        fovLayer.Routes.Clear()
    End Sub

    ''' <summary>
    ''' The cone's sides are as long as the visible map is wide, so the cone scales with the zoom;
    ''' at a view about 68.5 km wide, each side is about 68.5 km.
    ''' </summary>
    Public Sub showFOV(targetPhoto As PhotoInfo, direction As Double, FOV As Double)
        hideFOV()
        AddFovToMap(targetPhoto.getCoordinates.getGmapCoordinates, FOV, direction, GetVisibleMapWidthInKilometers())

    End Sub


    Sub AddFovToMap(photoLocation As PointLatLng, fovAngle As Double, direction As Double, fovDistance As Double)
        ' The cone is centred on direction; for example direction 90 and fovAngle 60 give side
        ' bearings 60 and 120 degrees.
        Dim startAngle As Double = direction - (fovAngle / 2)
        Dim endAngle As Double = direction + (fovAngle / 2)

        ' Calculate the two points at the ends of the FOV
        Dim startPoint As PointLatLng = CalculatePointAtBearing(photoLocation, startAngle, fovDistance)
        Dim endPoint As PointLatLng = CalculatePointAtBearing(photoLocation, endAngle, fovDistance)
        ' The midpoint is a plain average of the two end points' latitudes and longitudes, so the
        ' red centre line stops on the straight edge between them and is shorter than the two
        ' sides.
        Dim centerPoint As PointLatLng = New PointLatLng((startPoint.Lat + endPoint.Lat) / 2, (startPoint.Lng + endPoint.Lng) / 2)

        ' Draw the FOV polygon
        Dim fovPoints As New List(Of PointLatLng) From {photoLocation, startPoint, endPoint}
        ' The triangle runs photo, start, end; the fill uses alpha 50 out of 255 so the map shows
        ' through.
        Dim fovPolygon As GMapPolygon = New GMapPolygon(fovPoints, "FOV") With {
            .Stroke = New Pen(Color.Blue, 2),
            .Fill = New SolidBrush(Color.FromArgb(50, Color.Blue))
        }

        ' Draw the center line of the FOV
        Dim centerLine As List(Of PointLatLng) = New List(Of PointLatLng) From {photoLocation, centerPoint}
        Dim centerRoute As New GMapRoute(centerLine, "CenterLine") With {
            .Stroke = New Pen(Color.Red, 1)
        }

        ' Add polygon and route to map
        fovLayer.Polygons.Add(fovPolygon)
        fovLayer.Routes.Add(centerRoute)
    End Sub


    ''' <summary>
    ''' Spherical destination point: the distance is turned into an angle by dividing by the radius,
    ''' then the standard latitude/longitude formulas are applied. For example, from 0,0 at bearing
    ''' 90, a distance of 111.19 km is 1 degree of arc and gives about 0,1. Bearing is in degrees.
    ''' </summary>
    Private Function CalculatePointAtBearing(origin As PointLatLng, bearing As Double, distance As Double) As PointLatLng
        Dim R As Double = 6371.01 ' Average radius in km
        Dim bearingRad As Double = DegreeToRadian(bearing)
        Dim distRad As Double = distance / R

        Dim lat1Rad As Double = DegreeToRadian(origin.Lat)
        Dim lon1Rad As Double = DegreeToRadian(origin.Lng)

        Dim lat2Rad As Double = Math.Asin(Math.Sin(lat1Rad) * Math.Cos(distRad) + Math.Cos(lat1Rad) * Math.Sin(distRad) * Math.Cos(bearingRad))
        ' The result longitude is not wrapped, so points beyond the antimeridian can come out
        ' above 180 or below -180.
        Dim lon2Rad As Double = lon1Rad + Math.Atan2(Math.Sin(bearingRad) * Math.Sin(distRad) * Math.Cos(lat1Rad), Math.Cos(distRad) - Math.Sin(lat1Rad) * Math.Sin(lat2Rad))

        Return New PointLatLng(RadianToDegree(lat2Rad), RadianToDegree(lon2Rad))
    End Function


    ''' <summary>
    ''' Measures along the centre meridian, from the top edge to the bottom edge of the current
    ''' ViewArea.
    ''' </summary>
    Function GetVisibleMapHeightInKilometers() As Double
        Dim topLat As Double = myMap.ViewArea.Top
        Dim bottomLat As Double = myMap.ViewArea.Bottom
        Dim centerLng As Double = (myMap.ViewArea.Left + myMap.ViewArea.Right) / 2

        Return CalculateDistance(topLat, centerLng, bottomLat, centerLng)
    End Function

    ''' <summary>
    ''' Measures along the centre latitude, so the width shrinks with latitude; a view from
    ''' longitude 4 to 5 centred on latitude 52 is about 111.19 × cos 52° ≈ 68.5 km wide.
    ''' </summary>
    Function GetVisibleMapWidthInKilometers() As Double
        Dim leftLng As Double = myMap.ViewArea.Left
        Dim rightLng As Double = myMap.ViewArea.Right
        Dim centerLat As Double = (myMap.ViewArea.Top + myMap.ViewArea.Bottom) / 2

        Return CalculateDistance(centerLat, leftLng, centerLat, rightLng)
    End Function

    ''' <summary>
    ''' Haversine great-circle distance in km, with angles in degrees; for example 0,0 to 0,1 gives
    ''' about 111.19 km.
    ''' </summary>
    Private Function CalculateDistance(lat1 As Double, lng1 As Double, lat2 As Double, lng2 As Double) As Double
        Dim R As Double = 6371.01 ' Average radius in km
        Dim dLat As Double = (lat2 - lat1) * (Math.PI / 180)
        Dim dLng As Double = (lng2 - lng1) * (Math.PI / 180)
        Dim a As Double = Math.Sin(dLat / 2) * Math.Sin(dLat / 2) + Math.Cos(lat1 * (Math.PI / 180)) * Math.Cos(lat2 * (Math.PI / 180)) * Math.Sin(dLng / 2) * Math.Sin(dLng / 2)
        Dim c As Double = 2 * Math.Atan2(Math.Sqrt(a), Math.Sqrt(1 - a))

        Return R * c ' Distance in km
    End Function


    Private Function DegreeToRadian(ByVal degree As Double) As Double
        Return degree * Math.PI / 180
    End Function

    Private Function RadianToDegree(ByVal radian As Double) As Double
        Return radian * 180 / Math.PI
    End Function

    Public Sub hideTimeLine()
        photoPathLayer.Routes.Clear()

    End Sub

    ''' <summary>
    ''' Copies the caller's list into a new one, so later changes to that list do not change the
    ''' drawn route; the old route is removed first.
    ''' </summary>
    Public Sub showTimeLine(coordinates As List(Of PointLatLng))
        hideTimeLine()
        Dim points As New List(Of PointLatLng)(coordinates)
        Dim route As New GMapRoute(points, "MyTrack")
        route.Stroke = New Pen(Color.DarkBlue, 4)
        photoPathLayer.Routes.Add(route)
    End Sub

    ''' <summary>
    ''' Clears only the routes; DrawTrackOnMap never adds markers to this layer.
    ''' </summary>
    Public Sub deleteTrackData()
        gpxLayer.Routes.Clear()
    End Sub

    ''' <summary>
    ''' Adds a purple route without clearing the layer, so tracks pile up until deleteTrackData is
    ''' called.
    ''' </summary>
    Public Sub DrawTrackOnMap(coordinates As List(Of PointLatLng))
        ' Create a new GMapRoute from the GPX coordinates
        Dim points As New List(Of PointLatLng)(coordinates)
        Dim route As New GMapRoute(points, "MyTrack")
        route.Stroke = New Pen(Color.Purple, 4)
        ' Add the route to the route layer
        gpxLayer.Routes.Add(route)
    End Sub

    Public Sub deleteDatabaseTrack()
        gpxDatabaseLayer.Markers.Clear()
        gpxDatabaseLayer.Routes.Clear()
    End Sub

    ''' <summary>
    ''' Builds a 5×5 pixel bitmap holding an anti-aliased red filled circle, used as the icon for
    ''' database track points.
    ''' </summary>
    Function Create4PixelDot() As Bitmap

        Dim myDotsize = 5

        ' Create a new bitmap with the desired size
        Dim bitmap As New Bitmap(myDotsize, myDotsize) ' Use the same size as your marker

        ' Create graphics object from the bitmap
        Using g As Graphics = Graphics.FromImage(bitmap)
            ' Set the smoothing mode to AntiAlias for smoother edges
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            ' Draw a red circle (you can change the color and shape here)
            Using brush As New SolidBrush(Color.Red) ' Create a red brush
                g.FillEllipse(brush, 0, 0, myDotsize, myDotsize) ' Fill the entire bitmap with a red ellipse
            End Using
        End Using

        Return bitmap

    End Function

    ''' <summary>
    ''' Replaces whatever this layer showed with either one dot marker per point or a single red
    ''' route of width 4, chosen by showAsTrackPoint.
    ''' </summary>
    Public Sub DrawDatabaseTrackOnMap(coordinates As List(Of PointLatLng), showAsTrackPoint As Boolean)
        ' Create a new GMapRoute from the GPX coordinates
        Dim points As New List(Of PointLatLng)(coordinates)
        ' One bitmap is created per call and shared by every marker that call adds.
        Dim trackPointStyle As Bitmap = Create4PixelDot()

        gpxDatabaseLayer.Markers.Clear()
        gpxDatabaseLayer.Routes.Clear()

        If showAsTrackPoint Then
            For Each location In points
                Dim marker As New Markers.GMarkerGoogle(location, trackPointStyle)
                gpxDatabaseLayer.Markers.Add(marker)
            Next
        Else
            Dim route As New GMapRoute(points, "MyTrack")
            route.Stroke = New Pen(Color.Red, 4)
            gpxDatabaseLayer.Routes.Add(route)
        End If

    End Sub

    ''' <summary>
    ''' Draws one purple route per dictionary entry; since DrawTrackOnMap does not clear, the
    ''' entries add to the tracks already shown.
    ''' </summary>
    Sub showTrackData(data As Dictionary(Of Integer, List(Of coordinate)))
        For Each gpxId As Integer In data.Keys
            Dim coordinates = data(gpxId)
            Dim points As New List(Of PointLatLng)
            For Each coordinate In coordinates
                points.Add(coordinate.getGmapCoordinates)
            Next
            DrawTrackOnMap(points)
        Next
    End Sub

    ''' <summary>
    ''' Converts the points and passes them on; the layer is cleared in DrawDatabaseTrackOnMap, so
    ''' this replaces the earlier database track.
    ''' </summary>
    Sub showDatabaseTrackData(data As List(Of coordinate), showAsTrackPoints As Boolean)
        Dim points As New List(Of PointLatLng)
        For Each coordinate In data
            points.Add(coordinate.getGmapCoordinates)
        Next
        DrawDatabaseTrackOnMap(points, showAsTrackPoints)
    End Sub

    ''' <summary>
    ''' Hit test in screen pixels over every overlay's markers, using a square box around each
    ''' marker's position point whose half-size is one percent of the map width; on an
    ''' 800-pixel-wide map, a click within 8 pixels horizontally and vertically counts.
    ''' </summary>
    Private Function IsMarkerAtLocation(location As PointLatLng, clickPoint As Point) As Boolean
        Dim threshold As Integer = CInt(myMap.Width / 100)

        ' Iterate through all overlays and their markers to check for a marker at the click location
        For Each layer As GMapOverlay In myMap.Overlays
            For Each marker In layer.Markers
                Dim markerLocal As GPoint = myMap.FromLatLngToLocal(marker.Position)
                Dim markerPoint As New Point(CInt(markerLocal.X), CInt(markerLocal.Y))
                If Math.Abs(markerPoint.X - clickPoint.X) <= threshold AndAlso
                   Math.Abs(markerPoint.Y - clickPoint.Y) <= threshold Then
                    Return True ' Found a marker within the threshold
                End If
            Next
        Next

        Return False ' No marker found within the threshold
    End Function

    ''' <summary>
    ''' Only zooms in: a view already at or past the default zoom is left unchanged.
    ''' </summary>
    Public Sub zoomIfNecessary()
        If myMap.Zoom < My.Settings.defaultZoom Then
            myMap.Zoom = My.Settings.defaultZoom
        End If
    End Sub

    ''' <summary>
    ''' Fires once, ten seconds after setSelectionMode if no press has stopped it, turning selection
    ''' mode off and stopping itself so it does not repeat.
    ''' </summary>
    Private Sub myTimer_Tick(sender As Object, e As EventArgs) Handles myTimer.Tick
        Debug.print("selection mode timeout: disabled again")
        selectionMode = False
        myTimer.Stop()
    End Sub

    ''' <summary>
    ''' Pixel where the selection drag started; MouseMove measures the rectangle from it.
    ''' </summary>
    Private rectStartPoint As Point
    Private draggedMarker As GMarkerGoogle = Nothing
    ''' <summary>
    ''' Set on a left press over a flag marker and cleared on left release, so MouseMove drags only
    ''' between those two events.
    ''' </summary>
    Private isMarkerBeingMoved As Boolean = False
    Private isMouseDown As Boolean = False

    ''' <summary>
    ''' In selection mode a left press starts the rectangle. Otherwise a left press either grabs a
    ''' flag marker for dragging or reports a map click, and a right press reports a map click only
    ''' when no marker is near.
    ''' </summary>
    Private Sub gmapControl_MouseDown(sender As Object, e As MouseEventArgs) Handles myMap.MouseDown
        If selectionMode Then
            ' Stopping the timeout here keeps it from ending selection mode in the middle of a
            ' drag.
            myTimer.Stop()

            If e.Button = MouseButtons.Left Then
                rectStartPoint = e.Location

                ' With no drag button the map no longer pans, so the drag draws the rectangle
                ' instead; disableSelectionMode restores Left.
                myMap.DragButton = MouseButtons.None

                isMouseDown = True
                ' The rectangle starts with zero size, which Paint skips until the mouse moves.
                selectionRect = New Rectangle(New Point(e.X, e.Y), New Size())
            End If
        Else
            Dim clickedLocation As PointLatLng = myMap.FromLocalToLatLng(e.X, e.Y)

            Select Case e.Button
                Case MouseButtons.Left
                    Dim draggableMarker As GMapMarker = Nothing

                    ' Iterate through all overlays
                    For Each element As GMapMarker In flagLayer.Markers
                        ' Only flag-layer markers are candidates for dragging; markers in other
                        ' layers are not checked here.
                        If element.IsMouseOver Then
                            draggableMarker = element
                            Exit For
                        ElseIf draggableMarker IsNot Nothing Then ' Found the draggable marker in a previous iteration
                            Exit For
                        End If
                    Next

                    ' When no flag is under the pointer the press is reported as a plain map
                    ' left-click; otherwise dragging starts and the map repaints.
                    If Not draggableMarker Is Nothing Then
                        isMarkerBeingMoved = True
                        draggedMarker = TryCast(draggableMarker, GMarkerGoogle)
                        myMap.Refresh()
                    Else
                        RaiseEvent mapLeftClicked(e, coordinate.fromGmapCoordinats(clickedLocation))
                    End If

                Case MouseButtons.Right
                    ' The marker test covers every overlay, so right-clicking near any marker,
                    ' including track dots, suppresses mapRightClicked.
                    If Not IsMarkerAtLocation(clickedLocation, e.Location) Then
                        RaiseEvent mapRightClicked(e, coordinate.fromGmapCoordinats(clickedLocation))
                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Reads the four edges of the current ViewArea; topLeft is built from the top and left edges
    ''' and bottomRight from the bottom and right edges.
    ''' </summary>
    Function GetVisibleMapBounds() As (topLeft As coordinate, bottomRight As coordinate)

        Dim left As Double = myMap.ViewArea.Left
        Dim top As Double = myMap.ViewArea.Top
        Dim right As Double = myMap.ViewArea.Right
        Dim bottom As Double = myMap.ViewArea.Bottom

        Dim topLeft As New coordinate(top, left)
        Dim bottomRight As New coordinate(bottom, right)

        Return (topLeft, bottomRight)
    End Function

    ''' <summary>
    ''' Replaces the history pins with one small green pin per entry, with the file name as tooltip;
    ''' a Nothing list just empties the layer.
    ''' </summary>
    Public Sub showHistoryLocations(locationList As List(Of dbEntry))
        historyLayer.Clear()
        If Not locationList Is Nothing Then
            Dim viewbounds = GetVisibleMapBounds()

            For Each dbLocation As dbEntry In locationList
                Dim location As coordinate = dbLocation.getCoordinate()
                Dim myPin As New GMarkerGoogle(location.getGmapCoordinates, GMarkerGoogleType.green_small)

                ' gmap_OnMarkerClick casts this Tag back to dbEntry to raise historyItemClicked,
                ' so history pins must keep a dbEntry here.
                myPin.Tag = dbLocation
                myPin.ToolTipText = dbLocation.filename


                historyLayer.Markers.Add(myPin)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Clears the flag routes before drawing, so the layer never shows more than one measuring
    ''' line.
    ''' </summary>
    Private Sub DrawYellowLine(fromLocation As coordinate, toLocation As coordinate)
        flagLayer.Routes.Clear()
        ' Create a list of coordinates for the route
        Dim startPoint As PointLatLng = fromLocation.getGmapCoordinates
        Dim endPoint As PointLatLng = toLocation.getGmapCoordinates
        Dim points As New List(Of PointLatLng)
        points.Add(startPoint)
        points.Add(endPoint)

        ' Create a GMapRoute object with a yellow stroke
        Dim route As New GMapRoute(points, "MyRoute")
        route.Stroke = New Pen(Color.Yellow, 2) ' Adjust width as needed


        ' Add the route to the layer
        flagLayer.Routes.Add(route)

    End Sub

    ''' <summary>
    ''' Holds the normalised selection rectangle in control pixels; Empty whenever no selection is
    ''' under way.
    ''' </summary>
    Dim selectionRect As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' In selection mode with the button held, this grows the rectangle. Otherwise, while a flag is
    ''' grabbed, it moves the flag to the pointer, redraws the measuring line and raises FlagMoved.
    ''' </summary>
    Private Sub myMap_MouseMove(sender As Object, e As MouseEventArgs) Handles myMap.MouseMove
        If selectionMode Then
            If isMouseDown Then
                Dim currentPoint As Point = e.Location
                ' Taking the minimum corner and absolute sizes lets the drag go in any direction;
                ' for example, a start of 100,100 and a pointer at 60,140 give location 60,100 and
                ' size 40×40.
                selectionRect.Location = New Point(Math.Min(rectStartPoint.X, currentPoint.X), Math.Min(rectStartPoint.Y, currentPoint.Y))
                selectionRect.Size = New Size(Math.Abs(rectStartPoint.X - currentPoint.X), Math.Abs(rectStartPoint.Y - currentPoint.Y))
                ' Invalidate leads to a repaint, and gmapControl_Paint draws the rectangle.
                myMap.Invalidate() ' Force a redraw
            End If
        Else
            If isMarkerBeingMoved AndAlso draggedMarker IsNot Nothing Then
                Dim newPosition As PointLatLng = myMap.FromLocalToLatLng(e.X, e.Y)
                draggedMarker.Position = newPosition

                Dim marker2reference As Double = coordinate.fromGmapCoordinats(newPosition).distanceTo(flagBaseLocation)

                ' The line always runs from flagBaseLocation, so dragging changes only its far
                ' end.
                DrawYellowLine(flagBaseLocation, coordinate.fromGmapCoordinats(newPosition))

                RaiseEvent FlagMoved(coordinate.fromGmapCoordinats(newPosition))

                myMap.Refresh() ' avoid heavy operations here

            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the map to normal use: left-drag pans again, the rectangle is cleared and a repaint
    ''' erases it. It does not stop myTimer.
    ''' </summary>
    Public Sub disableSelectionMode()
        myMap.DragButton = MouseButtons.Left
        isMouseDown = False
        selectionMode = False
        selectionRect = Rectangle.Empty
        myMap.Invalidate()
    End Sub

    ''' <summary>
    ''' In selection mode a left release ends the drawing and reports its corners. Otherwise a left
    ''' release ends any flag drag.
    ''' </summary>
    Private Sub myMap_MouseUp(sender As Object, e As MouseEventArgs) Handles myMap.MouseUp
        If selectionMode Then
            If e.Button = MouseButtons.Left Then
                If isMouseDown Then
                    isMouseDown = False

                    ' The corners must be read before disableSelectionMode runs, because that call
                    ' resets selectionRect to Empty.
                    Dim topLeft As coordinate = coordinate.fromGmapCoordinats(myMap.FromLocalToLatLng(selectionRect.Left, selectionRect.Top))
                    Dim topRight As coordinate = coordinate.fromGmapCoordinats(myMap.FromLocalToLatLng(selectionRect.Right, selectionRect.Top))
                    Dim bottomRight As coordinate = coordinate.fromGmapCoordinats(myMap.FromLocalToLatLng(selectionRect.Right, selectionRect.Bottom))
                    Dim bottomLeft As coordinate = coordinate.fromGmapCoordinats(myMap.FromLocalToLatLng(selectionRect.Left, selectionRect.Bottom))

                    disableSelectionMode()

                    ' The event is raised after selection mode has ended, so a handler that calls
                    ' setSelectionMode(True) starts a new selection cleanly.
                    RaiseEvent selectionDrawn(topLeft, topRight, bottomRight, bottomLeft)
                End If
            End If
        Else
            ' Releasing clears the drag state, so later mouse moves stop moving the flag.
            If e.Button = MouseButtons.Left Then
                If isMarkerBeingMoved Then
                    isMarkerBeingMoved = False
                    draggedMarker = Nothing
                    myMap.Refresh()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds a 100-point ring in 3.6-degree steps (0 to 356.4), with bearings in degrees, by
    ''' calling GetPointAtDistanceFrom.
    ''' </summary>
    Private Function CreateCirclePoints(center As PointLatLng, radiusKm As Double) As List(Of PointLatLng)
        Dim points As New List(Of PointLatLng)()
        For i As Integer = 0 To 99
            Dim angle As Double = 3.6 * i
            points.Add(GetPointAtDistanceFrom(center, angle, radiusKm))
        Next
        Return points
    End Function

    ''' <summary>
    ''' Same spherical destination-point formula as CalculatePointAtBearing, taking the bearing in
    ''' degrees.
    ''' </summary>
    Private Function GetPointAtDistanceFrom(start As PointLatLng, bearing As Double, distanceKm As Double) As PointLatLng
        Dim radiusEarth As Double = 6371.01 ' Earth's radius in km
        Dim distRatio As Double = distanceKm / radiusEarth
        Dim bearRad As Double = Math.PI * bearing / 180.0

        Dim lat1Rad As Double = Math.PI * start.Lat / 180.0
        Dim lon1Rad As Double = Math.PI * start.Lng / 180.0

        Dim lat2Rad As Double = Math.Asin(Math.Sin(lat1Rad) * Math.Cos(distRatio) + Math.Cos(lat1Rad) * Math.Sin(distRatio) * Math.Cos(bearRad))
        Dim lon2Rad As Double = lon1Rad + Math.Atan2(Math.Sin(bearRad) * Math.Sin(distRatio) * Math.Cos(lat1Rad), Math.Cos(distRatio) - Math.Sin(lat1Rad) * Math.Sin(lat2Rad))

        Return New PointLatLng(lat2Rad * 180.0 / Math.PI, lon2Rad * 180.0 / Math.PI)
    End Function

    ''' <summary>
    ''' Haversine distance in km between two PointLatLng values, using the same radius as the other
    ''' helpers.
    ''' </summary>
    Private Function GetDistance(p1 As PointLatLng, p2 As PointLatLng) As Double
        Dim R As Double = 6371.01 ' radius of Earth's mean radius in kilometers
        Dim dLat As Double = (p2.Lat - p1.Lat) * Math.PI / 180.0
        Dim dLng As Double = (p2.Lng - p1.Lng) * Math.PI / 180.0

        Dim a As Double = Math.Sin(dLat / 2) * Math.Sin(dLat / 2) +
                      Math.Cos(p1.Lat * Math.PI / 180.0) * Math.Cos(p2.Lat * Math.PI / 180.0) *
                      Math.Sin(dLng / 2) * Math.Sin(dLng / 2)

        Dim c As Double = 2 * Math.Atan2(Math.Sqrt(a), Math.Sqrt(1 - a))
        Return R * c
    End Function

    ''' <summary>
    ''' Builds a two-point route of width 2 in the given colour; the caller decides which layer
    ''' receives it.
    ''' </summary>
    Public Function createRouteBetweenPoints(point1 As PointLatLng, point2 As PointLatLng, myColor As Color) As GMapRoute
        Dim points As New List(Of PointLatLng)
        points.Add(point1)
        points.Add(point2)

        Dim route As New GMapRoute(points, "MyRoute")
        route.Stroke = New Pen(myColor, 2)
        Return route
    End Function

    ''' <summary>
    ''' Turns any two corners into the rectangle form SetZoomToFitRect needs, with the top latitude
    ''' and the left longitude. For example, lat 52/51 and lng 5/4 give top 52, left 4, and a height
    ''' and width of 1 degree each.
    ''' </summary>
    Public Sub zoomToBounds(lat1 As Double, lng1 As Double, lat2 As Double, lng2 As Double)
        Dim rect As New RectLatLng()
        rect.Lat = Math.Max(lat1, lat2)
        rect.Lng = Math.Min(lng1, lng2)
        rect.HeightLat = Math.Abs(lat1 - lat2)
        rect.WidthLng = Math.Abs(lng1 - lng2)
        myMap.SetZoomToFitRect(rect)
    End Sub

    Public Sub hideDistanceLine()
        drawingLayer.Routes.Clear()
    End Sub

    ''' <summary>
    ''' Adds a red line without clearing, so distance lines pile up until hideDistanceLine.
    ''' </summary>
    Public Sub showDistanceLine(beginPoint As coordinate, EindPoint As coordinate)
        Dim route As GMapRoute = createRouteBetweenPoints(
            beginPoint.getGmapCoordinates,
            EindPoint.getGmapCoordinates,
            Color.Red)

        drawingLayer.Routes.Add(route)
    End Sub

    ''' <summary>
    ''' Returns the larger of the visible width and height in km.
    ''' </summary>
    Public Function getLargestMapSize() As Double
        Dim mWidth As Double = getMapWidth
        Dim mHight As Double = getMapHight

        Dim ReturnValue As Double
        If mWidth > mHight Then
            ReturnValue = mWidth
        Else
            ReturnValue = mHight
        End If

        Return ReturnValue

    End Function

    Public Function getMapWidth() As Double
        ' Get the visible region of the map
        Return GetVisibleMapWidthInKilometers()

    End Function

    Public Function getMapHight() As Double
        ' Get the visible region of the map
        Return GetVisibleMapHeightInKilometers()

    End Function

    ''' <summary>
    ''' Fits the view to the bounding box of the given coordinates; an empty list returns before the
    ''' view is touched.
    ''' </summary>
    Public Sub ZoomToCoordinates(coordinates As List(Of coordinate))
        Dim points As New List(Of PointLatLng)
        For Each coordinate In coordinates
            points.Add(coordinate.getGmapCoordinates)
        Next

        If points.Count = 0 Then Return

        ' The extreme starting values guarantee that the first point sets all four bounds.
        Dim minLat As Double = Double.MaxValue
        Dim maxLat As Double = Double.MinValue
        Dim minLng As Double = Double.MaxValue
        Dim maxLng As Double = Double.MinValue

        For Each point As PointLatLng In points
            If point.Lat < minLat Then minLat = point.Lat
            If point.Lat > maxLat Then maxLat = point.Lat
            If point.Lng < minLng Then minLng = point.Lng
            If point.Lng > maxLng Then maxLng = point.Lng
        Next

        ' FromLTRB takes left, top, right, bottom, so it gets the western longitude, northern
        ' latitude, eastern longitude and southern latitude.
        Dim rect As RectLatLng = RectLatLng.FromLTRB(minLng, maxLat, maxLng, minLat)

        myMap.SetZoomToFitRect(rect)
    End Sub

    ''' <summary>
    ''' Keeps at most one current-location flag: the previous one is removed first, and a Nothing
    ''' centre only removes it.
    ''' </summary>
    Public Sub showFlagAtLocation(center As coordinate)

        If Not currentFlag Is Nothing Then
            markerLayer.Markers.Remove(currentFlag)
            currentFlag = Nothing
        End If

        If Not center Is Nothing Then

            currentFlag = New GMarkerGoogle(
                New PointLatLng(center.latitude, center.longitude),
                GMarkerGoogleType.red_dot)
            ' The Tag is a String, so guid lookups in markerLayer compare against it like a photo
            ' guid; its red_dot type differs from MARKER_ACTIVE, so isMarkerActive reports it as
            ' inactive.
            currentFlag.Tag = "Current Location"
            currentFlag.ToolTipText = "Current Location"

            markerLayer.Markers.Add(currentFlag)
        End If

    End Sub

    ''' <summary>
    ''' centerX is used as latitude and centerY as longitude. The position is set before the zoom is
    ''' calculated because CalculateZoomLevel reads myMap.Position.Lat for the ground resolution.
    ''' </summary>
    Sub CenterMapAndAdjustZoom(centerX As Double, centerY As Double, minRadiusKm As Double)
        ' Step 1: Center the map on the given coordinates
        myMap.Position = New PointLatLng(centerX, centerY)

        ' Step 2: Calculate the necessary zoom level to fit the desired radius
        Dim zoomLevel As Double = CalculateZoomLevel(minRadiusKm)

        ' Step 3: Set the calculated zoom level
        setZoom(zoomLevel)
    End Sub


    Private Function CalculateZoomLevel(minRadiusKm As Double) As Double
        ' Estimate an initial zoom level
        Dim zoomLevel As Double = myMap.Zoom

        ' Check and adjust the zoom level to ensure the circle fits within the view
        Do
            ' Ground resolution is metres per pixel at the given zoom and latitude, so dividing
            ' the radius in metres by it gives the radius in pixels.
            Dim radiusInPixels As Double = (minRadiusKm * 1000) / GMapProviders.OpenStreetMap.Projection.GetGroundResolution(zoomLevel, myMap.Position.Lat)
            Dim viewHeightKm As Double = myMap.Height * GMapProviders.OpenStreetMap.Projection.GetGroundResolution(zoomLevel, myMap.Position.Lat) / 1000
            Dim viewWidthKm As Double = myMap.Width * GMapProviders.OpenStreetMap.Projection.GetGroundResolution(zoomLevel, myMap.Position.Lat) / 1000

            ' The map zooms out while the diameter is larger than the smaller side of the view,
            ' and zooms in while it is less than half of it. For example, with a 1 km radius on a
            ' 600×400 view and about 38.2 m per pixel at zoom 12, the diameter goes from 52 to 105
            ' to 209 pixels and the loop stops at zoom 14.
            If radiusInPixels * 2 > Math.Min(myMap.Height, myMap.Width) OrElse minRadiusKm * 2 > Math.Min(viewHeightKm, viewWidthKm) Then ' Check if the radius fits in both dimensions
                zoomLevel -= 1
            ElseIf radiusInPixels * 2 < Math.Min(myMap.Height, myMap.Width) / 2 AndAlso minRadiusKm * 2 < Math.Min(viewHeightKm, viewWidthKm) / 2 Then ' Optionally, adjust zoom in for better visualization if too small
                zoomLevel += 1
            Else
                Exit Do
            End If
        Loop While zoomLevel > 0 AndAlso zoomLevel <= myMap.MaxZoom

        Return zoomLevel
    End Function

    ''' <summary>
    ''' Only ever zooms out, starting from the current zoom, using a radius scaled down by 1.5,
    ''' until that radius in pixels fits within half of the smaller view side or the zoom reaches 0.
    ''' </summary>
    Private Function CalculateZoomLevel2(minRadiusKm As Double) As Double
        Dim horizontalRation As Double = 1.5
        ' Estimate an initial zoom level
        Dim radiusInPixels As Double = ((minRadiusKm / horizontalRation) * 1000) / GMapProviders.OpenStreetMap.Projection.GetGroundResolution(myMap.Zoom, myMap.Position.Lat)
        Dim zoomLevel As Double = myMap.Zoom

        ' Check and adjust the zoom level to ensure the circle fits within the view
        ' Check and adjust the zoom level to ensure the circle fits within the view
        Do While radiusInPixels > Math.Min(myMap.Height, myMap.Width) / 2 AndAlso zoomLevel > 0
            zoomLevel -= 1
            radiusInPixels = ((minRadiusKm / horizontalRation) * 1000) / GMapProviders.OpenStreetMap.Projection.GetGroundResolution(zoomLevel, myMap.Position.Lat)
        Loop

        Return zoomLevel
    End Function

    ' Param: layer -> The layer to add the circle to
    ' Param: centerX -> The x-coordinate of the center of the circle
    ' Param: centerY -> The y-coordinate of the center of the circle
    ' Param: radiusKm -> The radius of the circle in kilometers
    ' Param: requestMapResize -> A boolean indicating whether the map should be resized to fit the circle
    ' Param: desiredColor -> The color of the circle
    ' Comment: This function draws a circle on the map at the specified coordinates with the specified radius
    Public Sub DrawCircleOnMap(layer As GMapOverlay, centerX As Double, centerY As Double, radiusKm As Double, requestMapResize As Boolean, desiredColor As Color)
        Dim circlePoints As New List(Of PointLatLng)

        For i As Integer = 0 To 99
            ' The angles here are in radians, from 0 to just under 2π, because
            ' FindPointAtDistanceFrom applies Sin and Cos to its angle directly.
            Dim angle As Double = i * Math.PI * 2 / 100
            Dim coordinates As PointLatLng = FindPointAtDistanceFrom(centerX, centerY, angle, radiusKm)
            circlePoints.Add(coordinates)
        Next

        Dim HomeCircle As New GMapPolygon(circlePoints, "Circle")
        HomeCircle.Stroke = New Pen(desiredColor, 2)
        ' The fill uses alpha 50 of the stroke colour, so overlapping circles stay readable.
        HomeCircle.Fill = New SolidBrush(Color.FromArgb(50, desiredColor))

        layer.Polygons.Add(HomeCircle)

        If requestMapResize Then
            CenterMapAndAdjustZoom(centerX, centerY, radiusKm)
        End If


    End Sub

    ''' <summary>
    ''' Destination-point formula like the other helpers, except that angle is taken in radians
    ''' rather than degrees.
    ''' </summary>
    Private Function FindPointAtDistanceFrom(lat As Double, lng As Double, angle As Double, distanceKm As Double) As PointLatLng
        Dim earthRadiusKm As Double = 6371.01
        Dim dRad As Double = distanceKm / earthRadiusKm
        Dim radLat1 As Double = lat * Math.PI / 180
        Dim radLng1 As Double = lng * Math.PI / 180

        Dim newLat As Double = Math.Asin(Math.Sin(radLat1) * Math.Cos(dRad) + Math.Cos(radLat1) * Math.Sin(dRad) * Math.Cos(angle))
        Dim newLng As Double = radLng1 + Math.Atan2(Math.Sin(angle) * Math.Sin(dRad) * Math.Cos(radLat1), Math.Cos(dRad) - Math.Sin(radLat1) * Math.Sin(newLat))

        Return New PointLatLng(newLat * 180 / Math.PI, newLng * 180 / Math.PI)
    End Function

    ''' <summary>
    ''' Keeps a single search circle, always in red, by clearing the database layer's polygons
    ''' first.
    ''' </summary>
    Public Sub setDatabaseSearchRadius(center As coordinate, radius As Double, requestMapResize As Boolean)
        removeDatabaseSearchRadius()

        DrawCircleOnMap(databaseLayer, center.latitude, center.longitude, radius, requestMapResize, Color.Red)
    End Sub

    Public Sub removeDatabaseSearchRadius()
        databaseLayer.Polygons.Clear()
    End Sub

    ''' <summary>
    ''' Reference comparison, so it is true only for the exact PhotoInfo object passed to the last
    ''' successful showSunBeam.
    ''' </summary>
    Function isSunPosition(photo As PhotoInfo) As Boolean
        Return ReferenceEquals(photo, sunPositionOwner)
    End Function

    Public Sub hideSunBeam()
        sunPositionOwner = Nothing
        sunLayer.Routes.Clear()
    End Sub

    ''' <summary>
    ''' Draws an orange line from the photo along the sun's bearing and records the photo as the
    ''' owner. A photo that is Nothing or has no location clears both the line and the owner.
    ''' </summary>
    Public Sub showSunBeam(curPhoto As PhotoInfo, bearing As Double) ' bearing of the sun
        ' first remove any earlier pathway
        sunLayer.Routes.Clear()

        ' now draw the sun-path if there are coordinates
        If curPhoto IsNot Nothing AndAlso curPhoto.hasLocation Then

            ' The beam has a fixed length of 20 km, whatever the zoom.
            Dim endPoint As PointLatLng = CalculateEndPoint(New PointLatLng(curPhoto.getLocation.latitude, curPhoto.getLocation.longitude), bearing, 20)

            Dim points As New List(Of PointLatLng) From {
            New PointLatLng(curPhoto.getLocation.latitude, curPhoto.getLocation.longitude),
            endPoint
            }

            Dim sunPath As New GMapRoute(points, "sunPath")
            sunPath.Stroke = New Pen(Color.DarkOrange, 5)

            ' Add the sunPath to your map
            sunLayer.Routes.Add(sunPath)
            ' The owner is recorded only after the beam has been added, so isSunPosition matches
            ' only a photo whose beam is shown.
            sunPositionOwner = curPhoto

        Else
            hideSunBeam()
        End If
    End Sub

    ' Function to calculate the endpoint of the sun path
    Private Function CalculateEndPoint(startPoint As PointLatLng, bearing As Double, distanceKm As Double) As PointLatLng
        ' Destination point for a bearing in degrees and a distance in km, using the same formula
        ' and radius as CalculatePointAtBearing.
        Dim radiusEarthKm As Double = 6371.01 ' Average radius of the Earth in Kilometers
        Dim bearingRad As Double = DegreesToRadians(bearing)
        Dim lat1Rad As Double = DegreesToRadians(startPoint.Lat)
        Dim lon1Rad As Double = DegreesToRadians(startPoint.Lng)

        Dim lat2Rad As Double = Math.Asin(Math.Sin(lat1Rad) * Math.Cos(distanceKm / radiusEarthKm) +
                                   Math.Cos(lat1Rad) * Math.Sin(distanceKm / radiusEarthKm) * Math.Cos(bearingRad))
        Dim lon2Rad As Double = lon1Rad + Math.Atan2(Math.Sin(bearingRad) * Math.Sin(distanceKm / radiusEarthKm) * Math.Cos(lat1Rad),
                                              Math.Cos(distanceKm / radiusEarthKm) - Math.Sin(lat1Rad) * Math.Sin(lat2Rad))

        Dim lat2 As Double = RadiansToDegrees(lat2Rad)
        Dim lon2 As Double = RadiansToDegrees(lon2Rad)

        Return New PointLatLng(lat2, lon2)
    End Function

    Private Function DegreesToRadians(deg As Double) As Double
        Return deg * (Math.PI / 180)
    End Function

    Private Function RadiansToDegrees(rad As Double) As Double
        Return rad * (180 / Math.PI)
    End Function

    ''' <summary>
    ''' Only left double-clicks are passed on; getGUID returns "N/A" for markers without a String
    ''' Tag.
    ''' </summary>
    Private Sub gmap_OnMarkerDoubleClick(item As GMapMarker, e As MouseEventArgs) Handles myMap.OnMarkerDoubleClick
        Select Case e.Button
            Case MouseButtons.Left
                RaiseEvent markerDoubleClicked(getGUID(item), e)
        End Select
    End Sub

    ''' <summary>
    ''' A marker counts as a time-line marker exactly when it is in historyLayer, whose pins carry a
    ''' dbEntry in Tag.
    ''' </summary>
    Private Function isTimeLineMarker(item As GMapMarker) As Boolean
        If historyLayer.Markers.Contains(item) Then
            Return True
        End If

        Return False
    End Function

    Private Sub gmap_OnMarkerClick(item As GMapMarker, e As MouseEventArgs) Handles myMap.OnMarkerClick
        ' Keep the original code for handling left and right-clicks
        Select Case e.Button
            Case MouseButtons.Left
                If isTimeLineMarker(item) Then
                    ' The history Tag holds a dbEntry rather than a guid, so these pins raise
                    ' historyItemClicked instead of markerLeftClicked.
                    Dim timeLinePoint As dbEntry = CType(item.Tag, dbEntry)
                    RaiseEvent historyItemClicked(timeLinePoint)
                Else
                    RaiseEvent markerLeftClicked(getGUID(item), e)
                End If

            Case MouseButtons.Right
                ' The right-click event is raised before setActiveMarker runs.
                RaiseEvent markerRightClicked(getGUID(item), e)
                setActiveMarker(getGUID(item))

        End Select
    End Sub

    ''' <summary>
    ''' Relies on getMarker's DirectCast, which works because every markerLayer Tag is a String.
    ''' </summary>
    Public Function photoExists(guid As String) As Boolean
        Return getMarker(guid) IsNot Nothing
    End Function

    ''' <summary>
    ''' CType assumes a GMarkerGoogle; every marker added to markerLayer by this class is one.
    ''' </summary>
    Private Function isMarkerActive(curMarker As GMapMarker) As Boolean
        Dim myMarker As GMarkerGoogle = CType(curMarker, GMarkerGoogle)
        Return myMarker.Type = MARKER_ACTIVE

    End Function

    Private Sub setActiveMarker(guid As String)
        For Each marker As GMarkerGoogle In markerLayer.Markers
            If isMarkerActive(marker) Then
                If getGUID(marker) = guid Then
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a replacement with the same position, tooltip and guid but the requested colour, then
    ''' removes the old marker and appends the new one at the end of the layer.
    ''' </summary>
    Public Sub refreshMarker(marker As GMapMarker, guid As String, setAsActive As Boolean)
        Debug.print(String.Format("refreshMarker {0} to active={1}", marker.ToolTipText, setAsActive))
        Dim newMarker As GMarkerGoogle = createMarker(marker.Position.Lat, marker.Position.Lng, setAsActive, guid, marker.ToolTipText)
        markerLayer.Markers.Remove(marker)
        markerLayer.Markers.Add(newMarker)
    End Sub

    ''' <summary>
    ''' Makes the markers whose guid matches active and every other marker inactive, replacing only
    ''' those whose colour must change. Returns True when at least one marker matched.
    ''' </summary>
    Public Function selectMarker(guid As String) As Boolean
        Dim returnValue As Boolean

        ' The loop runs backwards because refreshMarker removes the item at index i and appends
        ' its replacement at the end; lower indices stay put and the appended marker is never
        ' visited again.
        For i = markerLayer.Markers.Count - 1 To 0 Step -1
            Dim marker = markerLayer.Markers(i)
            Dim markerGUID As String = DirectCast(marker.Tag, String)
            If markerGUID = guid Then
                returnValue = True
                If isMarkerActive(marker) = False Then
                    refreshMarker(marker, markerGUID, True)
                End If
            Else
                If isMarkerActive(marker) Then
                    refreshMarker(marker, markerGUID, False)
                End If
            End If
        Next

        Return returnValue
    End Function

    ''' <summary>
    ''' Takes a Double because CenterMapAndAdjustZoom passes calculated levels; the old and new
    ''' levels go to the debug output.
    ''' </summary>
    Public Sub setZoom(zoomLevel As Double)
        Debug.print("zoomlevel changed from {0} to {1}  ", myMap.Zoom, zoomLevel)
        myMap.Zoom = zoomLevel
    End Sub

    ''' <summary>
    ''' Returns the first marker whose Tag equals the guid, or Nothing when there is none.
    ''' </summary>
    Private Function getMarker(guid As String) As GMapMarker
        For Each marker As GMapMarker In markerLayer.Markers
            If DirectCast(marker.Tag, String) = guid Then
                Return marker
            End If
        Next

        Return Nothing
    End Function

    Function IsCoordinateVisibleOnMap(cs As coordinate) As Boolean
        Dim pt1 As PointLatLng = cs.getGmapCoordinates

        ' Convert local screen points to geographic coordinates
        Dim topLeft As PointLatLng = myMap.FromLocalToLatLng(0, 0)
        ' The corners come from the control's pixel corners 0,0 and Width,Height rather than from
        ' ViewArea.
        Dim bottomRight As PointLatLng = myMap.FromLocalToLatLng(myMap.Width, myMap.Height)

        ' Define the area within which you want to measure the 95% contained area
        Dim marginLat As Double = (bottomRight.Lat - topLeft.Lat) * 0.05
        ' The top latitude is larger than the bottom one, so marginLat comes out negative and
        ' moves both latitude limits inward; for a view with lat 52 to 51 and lng 4 to 5, the
        ' inner box is lat 51.95 to 51.05 and lng 4.05 to 4.95.
        Dim marginLng As Double = (bottomRight.Lng - topLeft.Lng) * 0.05

        ' A point counts as visible only inside the view shrunk by 5 percent on each side.
        Dim innerMin As PointLatLng = New PointLatLng(topLeft.Lat + marginLat, topLeft.Lng + marginLng)
        Dim innerMax As PointLatLng = New PointLatLng(bottomRight.Lat - marginLat, bottomRight.Lng - marginLng)

        ' Check if the marker is within the inner area
        Return pt1.Lat < innerMin.Lat AndAlso pt1.Lat > innerMax.Lat AndAlso
           pt1.Lng > innerMin.Lng AndAlso pt1.Lng < innerMax.Lng
    End Function


    Public Sub centerAndZoomToMarker(guid As String)
        ' first check if a marker with that guid exists and center to that position
        For Each marker As GMapMarker In markerLayer.Markers
            ' The loop does not stop at a match, so with duplicate guids the last matching marker
            ' decides the final position.
            If DirectCast(marker.Tag, String) = guid Then
                myMap.Position = marker.Position
                setZoom(MARKER_ZOOM_LEVEL)
            End If
        Next
    End Sub

    Public Sub centerToMarker(guid As String)
        ' first check if a marker with that guid exists and center to that position
        For Each marker As GMapMarker In markerLayer.Markers
            ' Moves the centre only; the zoom stays as it is. If there is no match, nothing
            ' changes.
            If DirectCast(marker.Tag, String) = guid Then
                myMap.Position = marker.Position
            End If
        Next
    End Sub

    Public Function closeMarker(guid As String) As Boolean
        ' checks if a marker is present, and closes it (if present)
        For Each marker As GMapMarker In markerLayer.Markers
            ' Returns right after Remove, so the enumeration never continues over the changed
            ' collection; only the first match is removed.
            If getGUID(marker) = guid Then
                markerLayer.Markers.Remove(marker)
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Clears photo markers and the current-location flag together; other layers are untouched.
    ''' </summary>
    Public Sub DeleteAllMarkers()
        ' delete all markers
        markerLayer.Markers.Clear()
    End Sub


    ''' <summary>
    ''' Converts the map's current centre into this program's coordinate type.
    ''' </summary>
    Public Function getCenterPosition() As coordinate
        Return coordinate.fromGmapCoordinats(myMap.Position)
    End Function

    Public Sub setCenterPosition(position As coordinate)
        myMap.Position = New PointLatLng(position.latitude, position.longitude)
    End Sub

    Public Function markerExists(guid As String) As Boolean
        For Each marker As GMapMarker In markerLayer.Markers
            If getGUID(marker) = guid Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Function getGUID(curMarker As GMapMarker) As String
        ' get the guid of the current marker
        If Not curMarker Is Nothing AndAlso TypeOf curMarker.Tag Is String Then
            ' A Nothing marker or a Tag that is not a String gives "N/A" instead of throwing,
            ' which is what the click handlers rely on for markers of other layers.
            Return DirectCast(curMarker.Tag, String)
        Else
            Return "N/A"
        End If
    End Function


    Private Function createMarker(latitude As Double, longitude As Double, isActive As Boolean, guid As String, toolTipText As String) As GMarkerGoogle
        ' create a marker and set guid and tooltiptext
        Dim aMarker As GMarkerGoogle
        If isActive Then
            ' The isActive flag only picks the colour; being active has no other effect on the
            ' marker.
            aMarker = New GMarkerGoogle(New PointLatLng(latitude, longitude), MARKER_ACTIVE)
        Else
            aMarker = New GMarkerGoogle(New PointLatLng(latitude, longitude), MARKER_INACTIVE)
        End If

        aMarker.Tag = guid
        aMarker.ToolTipText = toolTipText

        Return aMarker

    End Function

    Public Sub addMarker(position As coordinate, guid As String, name As String, overrideZoomSetting As Boolean)

    End Sub

    ''' <summary>
    ''' Centres and zooms the view so that every marker in the overlay with id "markerLayer" fits.
    ''' </summary>
    Public Sub zoomAndCenterToMarkers()
        myMap.ZoomAndCenterMarkers("markerLayer")
    End Sub

    ''' <summary>
    ''' Centres on the stored home position, then zooms in to the default level only if the current
    ''' zoom is lower.
    ''' </summary>
    Public Sub gotoHome()
        myMap.Position = New PointLatLng(My.Settings.homeLatitude, My.Settings.homeLongitude)
        zoomIfNecessary()
    End Sub

    Public Sub setMapProvider(provider As GMapProvider)
        myMap.MapProvider = provider
    End Sub

    Public Sub configureMaps()
        ' configure maps according to the user's settings
        If My.Settings.useGoogleMaps = True Then
            ' With Google maps on, the plain map provider is set first, so selectedMapType values
            ' other than 1, 2 or 3 keep that provider.
            setMapProvider(GMapProviders.GoogleMap)

            Select Case My.Settings.selectedMapType
                Case 1
                    setGoogleMapType(GoogleMapType.MAP)
                Case 2
                    setGoogleMapType(GoogleMapType.SATELLITE)
                Case 3
                    setGoogleMapType(GoogleMapType.HYBRID)
            End Select
        Else
            ' Any other setting falls back to OpenStreetMap tiles.
            setMapProvider(GMapProviders.OpenStreetMap)
        End If
    End Sub

    Public Sub initialize(myMap As GMapControl)

        ' provide GMapControl instance
        Me.myMap = myMap

        ' configure the map
        With myMap
            ' The field must already point at the control here, because configureMaps and gotoHome
            ' go through the field rather than through the parameter.
            configureMaps()
            .MarkersEnabled = True
            .CanDragMap = True
            .MinZoom = 1
            .MaxZoom = 20
            .IgnoreMarkerOnMouseWheel = True
            .DisableFocusOnMouseEnter = True
            ' gotoHome's zoomIfNecessary may raise the zoom, but setZoom(12) two steps later
            ' overrides it, so startup always ends at zoom 12 over home.
            gotoHome()

            .DragButton = MouseButtons.Left
            setZoom(12)

            ' set the center to invisible
            .ShowCenter = False

            ' All thirteen overlays are attached here, so drawing into any layer before initialize
            ' shows nothing on the map.
            .Overlays.Add(markerLayer)
            myMap.Overlays.Add(sunLayer)
            myMap.Overlays.Add(databaseLayer)
            myMap.Overlays.Add(drawingLayer)
            myMap.Overlays.Add(gpxLayer)
            myMap.Overlays.Add(photoPathLayer)
            myMap.Overlays.Add(fovLayer)
            myMap.Overlays.Add(clutterLayer)
            myMap.Overlays.Add(flagLayer)
            myMap.Overlays.Add(historyLayer)
            myMap.Overlays.Add(polygonLayer)
            myMap.Overlays.Add(gpxDatabaseLayer)
            myMap.Overlays.Add(trackPointLayer)
        End With


    End Sub


    Private Sub gmapControl_Paint(sender As Object, e As PaintEventArgs) Handles myMap.Paint
        ' Get the current map position and zoom level
        Dim currentPosition = myMap.Position.Lat
        ' The scale bar is redrawn on every paint from the centre latitude and current zoom, so it
        ' follows panning and zooming.
        Dim zoomLevel = myMap.Zoom

        ' Calculate the ground resolution at the current latitude and zoom level
        Dim groundResolution = CalculateGroundResolution(currentPosition, zoomLevel)

        ' Calculate the real-world distance for 100 pixels
        Dim distance = groundResolution * 100 ' meters per 100 pixels

        ' Define the starting point of the scale on the map (the bottom-right corner)
        Dim marginX = 10, marginY = 10
        ' The bar is 100 pixels long and ends 10 pixels from the right edge and 20 pixels above
        ' the bottom of the control.
        Dim startPoint = New Point(myMap.Width - 100 - marginX, myMap.Height - marginY - 10)
        Dim endPoint = New Point(startPoint.X + 100, startPoint.Y)

        ' Draw the scale line
        Using pen As New Pen(Color.Black, 2)
            e.Graphics.DrawLine(pen, startPoint, endPoint)
        End Using


        ' Determine the scale text and draw it
        Dim meterText As String
        ' At latitude 0 and zoom 12 the resolution is about 38.2 m per pixel, so 100 pixels is
        ' about 3822 m, shown as "3.8 km" or, with 1609.344 m per mile, "2.4 mi".
        If My.Settings.unit_metric Then
            Dim kmDistance = distance / 1000 ' Convert to km
            meterText = String.Format("{0:N1} km", kmDistance)
        Else
            Dim miDistance = distance / 1609.344 ' Convert to miles
            meterText = String.Format("{0:N1} mi", miDistance)
        End If

        'Draw the selection rectangle
        If selectionMode Then
            ' The rectangle is drawn only while the button is held and the drag has given it a
            ' non-zero size.
            If isMouseDown Then
                If Not selectionRect.Size.IsEmpty Then
                    Using pen As New Pen(Color.Red, 2)
                        e.Graphics.DrawRectangle(pen, selectionRect)
                    End Using
                End If
            End If
        End If

        ' Create font and measure text
        Using font As New Font("Arial", 10)
            ' The text is measured so that it can sit right-aligned with the end of the bar, 5
            ' pixels above it, on a white background.
            Dim size = e.Graphics.MeasureString(meterText, font)

            ' Draw the text background and text
            Dim textLocation = New RectangleF(endPoint.X - size.Width, endPoint.Y - size.Height - 5, size.Width, size.Height)
            e.Graphics.FillRectangle(Brushes.White, textLocation)
            e.Graphics.DrawString(meterText, font, Brushes.Black, endPoint.X - size.Width, endPoint.Y - size.Height - 5)
        End Using


    End Sub


    ''' <summary>
    ''' Mercator ground resolution for 256-pixel tiles: the circumference is scaled by the cosine of
    ''' the latitude and divided by 256·2^zoom. For example, 40075016.686 / 256 ≈ 156543 m per pixel
    ''' at zoom 0 on the equator, and half that at latitude 60.
    ''' </summary>
    Private Function CalculateGroundResolution(latitude As Double, zoomLevel As Double) As Double
        ' Earth's circumference in meters
        Dim earthRadius = 40075016.686
        ' Convert latitude to radians and calculate ground resolution
        Return Math.Cos(latitude * Math.PI / 180) * earthRadius / (Math.Pow(2, zoomLevel) * 256)
    End Function

    ''' <summary>
    ''' Replaces the clutter layer with small blue markers; a Nothing list only empties it.
    ''' </summary>
    Public Sub activateClutterMap(coordinates As List(Of coordinate))
        clutterLayer.Clear()
        If coordinates IsNot Nothing Then
            For Each coordinate In coordinates
                Dim newMarker As New GMarkerGoogle(coordinate.getGmapCoordinates, GMarkerGoogleType.blue_small)
                clutterLayer.Markers.Add(newMarker)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Map drags and zoom changes both end up as a single argument-less mapViewChanged event.
    ''' </summary>
    Private Sub myMap_ViewChanged() Handles myMap.OnMapDrag, myMap.OnMapZoomChanged
        RaiseEvent mapViewChanged()
    End Sub

    ''' <summary>
    ''' Stopping the timer cancels the pending selection timeout; the double-click position is then
    ''' reported whatever the mode.
    ''' </summary>
    Private Sub myMap_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles myMap.MouseDoubleClick
        myTimer.Stop()
        Dim clickedLocation As coordinate = coordinate.fromGmapCoordinats(myMap.FromLocalToLatLng(e.X, e.Y))
        RaiseEvent mapDoubleClicked(clickedLocation, e)
    End Sub

End Class
