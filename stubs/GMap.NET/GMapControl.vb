' A stand-in for the GMap.NET map control: a plain Windows Forms control that keeps a centre and a
' zoom, converts between latitude/longitude and its pixels (Web Mercator, 256-pixel tiles), draws a
' coordinate grid and its overlays, and pans, zooms and reports markers under the mouse. No tiles.
Imports System.Collections.ObjectModel
Imports GMap.NET.MapProviders

Namespace GMap.NET.WindowsForms

    Public Class GMapControl
        Inherits UserControl

        Public Event OnMarkerClick(item As GMapMarker, e As MouseEventArgs)
        Public Event OnMarkerDoubleClick(item As GMapMarker, e As MouseEventArgs)
        Public Event OnMapDrag()
        Public Event OnMapZoomChanged()

        Private mPosition As PointLatLng
        Private mZoom As Double = 2
        Private dragging, dragMoved As Boolean
        Private dragStart As Point
        Private dragStartCenter As (X As Double, Y As Double)

        Public ReadOnly Property Overlays As New ObservableCollection(Of GMapOverlay)
        Public ReadOnly Property Manager As New GMaps
        ''' <summary>Only names the map (shown in a corner): there are no tiles to fetch.</summary>
        Public Property MapProvider As GMapProvider
            Get
                Return provider
            End Get
            Set(value As GMapProvider)
                provider = value
                Invalidate()
            End Set
        End Property
        Private provider As GMapProvider = GMapProviders.OpenStreetMap
        Public Property MinZoom As Integer = 2
        Public Property MaxZoom As Integer = 2
        Public Property DragButton As MouseButtons = MouseButtons.Right
        Public Property CanDragMap As Boolean = True
        Public Property MarkersEnabled As Boolean = True
        Public Property RoutesEnabled As Boolean = True
        Public Property PolygonsEnabled As Boolean = True
        Public Property ShowCenter As Boolean = True
        Public Property MouseWheelZoomEnabled As Boolean = True
        Public Property MouseWheelZoomType As MouseWheelZoomType
        Public Property IgnoreMarkerOnMouseWheel As Boolean
        Public Property ScaleMode As ScaleModes
        Public Property DisableFocusOnMouseEnter As Boolean
        ' Kept for the designer; a map without tiles has no use for them.
        Public Property Bearing As Single
        Public Property EmptyTileColor As Color
        Public Property GrayScaleMode As Boolean
        Public Property NegativeMode As Boolean
        Public Property HelperLineOption As HelperLineOptions
        Public Property LevelsKeepInMemory As Integer
        Public Property RetryLoadTile As Integer
        Public Property SelectedAreaFillColor As Color
        Public Property ShowTileGridLines As Boolean

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            AddHandler Overlays.CollectionChanged, AddressOf OverlaysChanged
        End Sub

        ''' <summary>The map centre.</summary>
        Public Property Position As PointLatLng
            Get
                Return mPosition
            End Get
            Set(value As PointLatLng)
                mPosition = value
                RequestRedraw()
            End Set
        End Property

        ''' <summary>Clamped between MinZoom and MaxZoom, whole levels (ScaleModes.Integer, the only mode); never throws.</summary>
        Public Property Zoom As Double
            Get
                Return mZoom
            End Get
            Set(value As Double)
                If Double.IsNaN(value) Then Return
                value = Math.Max(MinZoom, Math.Min(MaxZoom, Math.Round(value)))
                If value = mZoom Then Return
                mZoom = value
                RequestRedraw()
                RaiseEvent OnMapZoomChanged()
            End Set
        End Property

        Public ReadOnly Property ViewArea As RectLatLng
            Get
                Dim topLeft As PointLatLng = FromLocalToLatLng(0, 0)
                Dim bottomRight As PointLatLng = FromLocalToLatLng(Width, Height)
                Return RectLatLng.FromLTRB(topLeft.Lng, topLeft.Lat, bottomRight.Lng, bottomRight.Lat)
            End Get
        End Property

        ''' <summary>Control pixel of a position: its world pixel relative to the centre's, which sits mid-control.</summary>
        Private Function ToLocal(p As PointLatLng) As PointF
            Dim c = PureProjection.ToPixel(mPosition, mZoom)
            Dim w = PureProjection.ToPixel(p, mZoom)
            Return New PointF(CSng(w.X - c.X + Width / 2), CSng(w.Y - c.Y + Height / 2))
        End Function

        Public Function FromLatLngToLocal(point As PointLatLng) As GPoint
            Dim p As PointF = ToLocal(point)
            Return New GPoint(CLng(Math.Round(p.X)), CLng(Math.Round(p.Y)))
        End Function

        Public Function FromLocalToLatLng(x As Integer, y As Integer) As PointLatLng
            Dim c = PureProjection.ToPixel(mPosition, mZoom)
            Return PureProjection.FromPixel(c.X + x - Width / 2, c.Y + y - Height / 2, mZoom)
        End Function

        ''' <summary>Centres the rectangle at the deepest zoom at which it fits the control.</summary>
        Public Function SetZoomToFitRect(rect As RectLatLng) As Boolean
            If Width <= 0 OrElse Height <= 0 Then Return False
            Dim zoom As Integer = MaxZoom
            Dim tl, br As (X As Double, Y As Double)
            Do
                tl = PureProjection.ToPixel(New PointLatLng(rect.Top, rect.Left), zoom)
                br = PureProjection.ToPixel(New PointLatLng(rect.Bottom, rect.Right), zoom)
                If zoom <= MinZoom OrElse (Math.Abs(br.X - tl.X) <= Width AndAlso Math.Abs(br.Y - tl.Y) <= Height) Then Exit Do
                zoom -= 1
            Loop
            Position = PureProjection.FromPixel((tl.X + br.X) / 2, (tl.Y + br.Y) / 2, zoom)
            Me.Zoom = zoom
            Return True
        End Function

        ''' <summary>Fits the view to the markers of the overlay with this id; False when it has none.</summary>
        Public Function ZoomAndCenterMarkers(overlayId As String) As Boolean
            Dim points = Overlays.Where(Function(o) o.Id = overlayId).SelectMany(Function(o) o.Markers).Select(Function(m) m.Position).ToList
            If points.Count = 0 Then Return False
            Return SetZoomToFitRect(RectLatLng.FromLTRB(points.Min(Function(p) p.Lng), points.Max(Function(p) p.Lat),
                                                        points.Max(Function(p) p.Lng), points.Min(Function(p) p.Lat)))
        End Function

        Private Sub OverlaysChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            For Each overlay As GMapOverlay In If(e.NewItems, New ArrayList)
                overlay.Control = Me
            Next
            RequestRedraw()
        End Sub

        ''' <summary>Repaints soon; safe from any thread.</summary>
        Friend Sub RequestRedraw()
            If Not IsHandleCreated OrElse IsDisposed Then Return
            If InvokeRequired Then BeginInvoke(New MethodInvoker(AddressOf Invalidate)) Else Invalidate()
        End Sub

        ' ---- drawing ----

        ''' <summary>Background and grid, then each overlay in order: polygons, routes, markers.</summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(Color.FromArgb(238, 241, 233))
            DrawGrid(g)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            For Each overlay In Overlays.ToList
                For Each polygon In overlay.Polygons.Where(Function(p) PolygonsEnabled AndAlso p.Points.Count > 1).ToList
                    Dim pts As PointF() = LocalPoints(polygon.Points)
                    If polygon.Fill IsNot Nothing Then g.FillPolygon(polygon.Fill, pts)
                    If polygon.Stroke IsNot Nothing Then g.DrawPolygon(polygon.Stroke, pts)
                Next
                For Each route In overlay.Routes.Where(Function(r) RoutesEnabled AndAlso r.Points.Count > 1 AndAlso r.Stroke IsNot Nothing).ToList
                    g.DrawLines(route.Stroke, LocalPoints(route.Points))
                Next
                For Each marker In overlay.Markers.Where(Function(m) MarkersEnabled).ToList
                    Dim anchor As PointF = ToLocal(marker.Position)
                    If ClientRectangle.IntersectsWith(Rectangle.Ceiling(marker.Bounds(anchor))) Then marker.Render(g, anchor)
                Next
            Next
            Dim hover As GMapMarker = MarkerAt(PointToClient(MousePosition))
            If hover IsNot Nothing AndAlso Not String.IsNullOrEmpty(hover.ToolTipText) Then
                Dim r As RectangleF = hover.Bounds(ToLocal(hover.Position))
                Dim size As SizeF = g.MeasureString(hover.ToolTipText, Font)
                g.FillRectangle(Brushes.LightYellow, r.Right + 4, r.Top, size.Width, size.Height)
                g.DrawString(hover.ToolTipText, Font, Brushes.Black, r.Right + 4, r.Top)
            End If
            g.SmoothingMode = Drawing2D.SmoothingMode.Default
            If ShowCenter Then
                g.DrawLine(Pens.Red, Width \ 2 - 5, Height \ 2, Width \ 2 + 5, Height \ 2)
                g.DrawLine(Pens.Red, Width \ 2, Height \ 2 - 5, Width \ 2, Height \ 2 + 5)
            End If
            g.DrawString(MapProvider?.Name & " (no tiles)", Font, Brushes.DimGray, 4, Height - Font.Height - 4)
            ' The Paint event comes last, so the host draws on top of the map.
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>Lines of latitude and longitude on a round degree step, about one per hundred pixels.</summary>
        Private Sub DrawGrid(g As Graphics)
            Dim degreesPer100px As Double = 100 * 360 / PureProjection.MapSize(mZoom)
            Dim stepDeg As Double
            For Each stepDeg In {0.0001, 0.0002, 0.0005, 0.001, 0.002, 0.005, 0.01, 0.02, 0.05, 0.1, 0.2, 0.5, 1, 2, 5, 10, 15, 30, 45, 90}
                If stepDeg >= degreesPer100px Then Exit For
            Next
            Dim topLeft = FromLocalToLatLng(0, 0), bottomRight = FromLocalToLatLng(Width, Height)
            Using pen As New Pen(Color.FromArgb(70, Color.Black)), gridFont As New Font(Font.FontFamily, 7)
                For lng As Double = Math.Ceiling(Math.Max(-180, topLeft.Lng) / stepDeg) * stepDeg To Math.Min(180, bottomRight.Lng) Step stepDeg
                    Dim x As Single = ToLocal(New PointLatLng(0, lng)).X
                    g.DrawLine(pen, x, 0, x, Height)
                    g.DrawString(Math.Round(lng, 4).ToString, gridFont, Brushes.DimGray, x + 2, 2)
                Next
                For lat As Double = Math.Ceiling(Math.Max(-85, bottomRight.Lat) / stepDeg) * stepDeg To Math.Min(85, topLeft.Lat) Step stepDeg
                    Dim y As Single = ToLocal(New PointLatLng(lat, 0)).Y
                    g.DrawLine(pen, 0, y, Width, y)
                    g.DrawString(Math.Round(lat, 4).ToString, gridFont, Brushes.DimGray, 2, y + 2)
                Next
            End Using
        End Sub

        ' Far-away points are kept within the range the graphics library can draw.
        Private Function LocalPoints(points As List(Of PointLatLng)) As PointF()
            Const limit As Single = 4000000
            Return points.Select(Function(p) ToLocal(p)).Select(Function(p) New PointF(Math.Max(-limit, Math.Min(limit, p.X)), Math.Max(-limit, Math.Min(limit, p.Y)))).ToArray
        End Function

        ' ---- mouse ----

        ''' <summary>The topmost marker whose area holds the point: last overlay first, last marker first.</summary>
        Private Function MarkerAt(location As Point) As GMapMarker
            If Not MarkersEnabled Then Return Nothing
            For i As Integer = Overlays.Count - 1 To 0 Step -1
                Dim markers = Overlays(i).Markers
                For j As Integer = markers.Count - 1 To 0 Step -1
                    If markers(j).Bounds(ToLocal(markers(j).Position)).Contains(location) Then Return markers(j)
                Next
            Next
            Return Nothing
        End Function

        Private Sub UpdateMouseOver(location As Point)
            Dim hit As GMapMarker = MarkerAt(location)
            For Each marker In Overlays.SelectMany(Function(o) o.Markers).Where(Function(m) m.IsMouseOver <> (m Is hit)).ToList
                marker.IsMouseOver = marker Is hit
                Invalidate()
            Next
        End Sub

        ''' <summary>The host sees the press first and may set DragButton to None to keep the map still; a press on a marker never pans.</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            ' Focused, the map receives the wheel.
            Focus()
            UpdateMouseOver(e.Location)
            MyBase.OnMouseDown(e)
            dragMoved = False
            dragging = CanDragMap AndAlso e.Button = DragButton AndAlso DragButton <> MouseButtons.None AndAlso MarkerAt(e.Location) Is Nothing
            dragStart = e.Location
            dragStartCenter = PureProjection.ToPixel(mPosition, mZoom)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If (e.Button And DragButton) = 0 Then dragging = False
            Dim dx As Integer = e.X - dragStart.X, dy As Integer = e.Y - dragStart.Y
            If dragging AndAlso (dragMoved OrElse Math.Abs(dx) > 2 OrElse Math.Abs(dy) > 2) Then
                dragMoved = True
                mPosition = PureProjection.FromPixel(dragStartCenter.X - dx, dragStartCenter.Y - dy, mZoom)
                Invalidate()
                RaiseEvent OnMapDrag()
            ElseIf Not dragging Then
                UpdateMouseOver(e.Location)
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            dragging = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            If Not DisableFocusOnMouseEnter Then Focus()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            UpdateMouseOver(New Point(-10000, -10000))
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            Dim marker As GMapMarker = MarkerAt(e.Location)
            If marker IsNot Nothing AndAlso Not dragMoved Then RaiseEvent OnMarkerClick(marker, e)
            MyBase.OnMouseClick(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            Dim marker As GMapMarker = MarkerAt(e.Location)
            If marker IsNot Nothing Then RaiseEvent OnMarkerDoubleClick(marker, e)
            MyBase.OnMouseDoubleClick(e)
        End Sub

        ''' <summary>One zoom level per notch; the point under the mouse becomes the centre.</summary>
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            Dim newZoom As Double = Math.Max(MinZoom, Math.Min(MaxZoom, mZoom + Math.Sign(e.Delta)))
            If MouseWheelZoomEnabled AndAlso newZoom <> mZoom AndAlso (IgnoreMarkerOnMouseWheel OrElse MarkerAt(e.Location) Is Nothing) Then
                Position = FromLocalToLatLng(e.X, e.Y)
                Zoom = newZoom
            End If
            MyBase.OnMouseWheel(e)
        End Sub

    End Class

End Namespace
