' A stand-in for the GMap.NET map control: overlays, markers, routes and polygons, drawn with
' plain GDI+ by GMapControl.
Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D
Imports GMap.NET

Namespace GMap.NET.WindowsForms

    Public Enum HelperLineOptions
        DontShow
    End Enum

    Public Enum ScaleModes
        [Integer]
    End Enum

    ''' <summary>
    ''' A layer of markers, routes and polygons. Any change to its lists repaints the map it is on.
    ''' </summary>
    Public Class GMapOverlay
        Public ReadOnly Property Id As String
        Public ReadOnly Property Markers As New ObservableCollection(Of GMapMarker)
        Public ReadOnly Property Routes As New ObservableCollection(Of GMapRoute)
        Public ReadOnly Property Polygons As New ObservableCollection(Of GMapPolygon)
        Friend Property Control As GMapControl

        Public Sub New(id As String)
            Me.Id = id
            AddHandler Markers.CollectionChanged, AddressOf ItemsChanged
            AddHandler Routes.CollectionChanged, AddressOf ItemsChanged
            AddHandler Polygons.CollectionChanged, AddressOf ItemsChanged
        End Sub

        Public Sub Clear()
            Markers.Clear()
            Routes.Clear()
            Polygons.Clear()
        End Sub

        Private Sub ItemsChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If Control IsNot Nothing Then Control.RequestRedraw()
        End Sub
    End Class

    ''' <summary>
    ''' A marker stands with its anchor pixel on Position; Bounds gives its clickable area.
    ''' </summary>
    Public MustInherit Class GMapMarker
        Public Property Position As PointLatLng
        Public Property Tag As Object
        Public Property ToolTipText As String
        ''' <summary>Kept current by the control as the mouse moves.</summary>
        Public Property IsMouseOver As Boolean

        Protected Sub New(position As PointLatLng)
            Me.Position = position
        End Sub

        Friend MustOverride Function Bounds(anchor As PointF) As RectangleF
        Friend MustOverride Sub Render(g As Graphics, anchor As PointF)
    End Class

    Public Class GMapRoute
        Public ReadOnly Property Points As List(Of PointLatLng)
        Public ReadOnly Property Name As String
        Public Property Stroke As Pen = New Pen(Color.MidnightBlue, 3)

        Public Sub New(points As List(Of PointLatLng), name As String)
            Me.Points = points
            Me.Name = name
        End Sub
    End Class

    Public Class GMapPolygon
        Public ReadOnly Property Points As List(Of PointLatLng)
        Public ReadOnly Property Name As String
        Public Property Stroke As Pen = New Pen(Color.MidnightBlue, 3)
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(50, Color.MidnightBlue))

        Public Sub New(points As List(Of PointLatLng), name As String)
            Me.Points = points
            Me.Name = name
        End Sub
    End Class

End Namespace

Namespace GMap.NET.WindowsForms.Markers

    ''' <summary>Pin colour, then size: plain pins are large, _small ones smaller, _dot ones carry a white dot.</summary>
    Public Enum GMarkerGoogleType
        red
        blue
        yellow_dot
        yellow_small
        green_small
        red_dot
        blue_small
    End Enum

    ''' <summary>
    ''' A coloured pin whose tip stands on the position, or a bitmap centred on it.
    ''' </summary>
    Public Class GMarkerGoogle
        Inherits GMapMarker

        Public ReadOnly Property Type As GMarkerGoogleType
        Private ReadOnly bitmap As Bitmap

        Public Sub New(p As PointLatLng, type As GMarkerGoogleType)
            MyBase.New(p)
            Me.Type = type
        End Sub

        Public Sub New(p As PointLatLng, bitmap As Bitmap)
            MyBase.New(p)
            Me.bitmap = bitmap
        End Sub

        Friend Overrides Function Bounds(anchor As PointF) As RectangleF
            If bitmap IsNot Nothing Then
                Return New RectangleF(anchor.X - bitmap.Width / 2.0F, anchor.Y - bitmap.Height / 2.0F, bitmap.Width, bitmap.Height)
            End If
            ' One pixel below the tip belongs to the pin, so a click on the position itself hits it.
            Dim s As New SizeF(20, 32)
            If Type.ToString.EndsWith("_small") Then s = New SizeF(12, 20)
            Return New RectangleF(anchor.X - s.Width / 2, anchor.Y - s.Height, s.Width, s.Height + 1)
        End Function

        Friend Overrides Sub Render(g As Graphics, anchor As PointF)
            Dim r As RectangleF = Bounds(anchor)
            If bitmap IsNot Nothing Then
                g.DrawImage(bitmap, r)
                Return
            End If

            Dim colour As Color
            Select Case Type
                Case GMarkerGoogleType.red, GMarkerGoogleType.red_dot : colour = Color.Red
                Case GMarkerGoogleType.blue, GMarkerGoogleType.blue_small : colour = Color.RoyalBlue
                Case GMarkerGoogleType.green_small : colour = Color.LimeGreen
                Case Else : colour = Color.Gold
            End Select
            Dim isDot As Boolean = Type.ToString.EndsWith("_dot")
            Dim d As Single = r.Width
            Dim dot As Single = If(isDot, d * 0.5F, d * 0.3F)
            ' A round head over the top and a point down to the tip.
            Using path As New GraphicsPath(), fill As New SolidBrush(colour), outline As New Pen(ControlPaint.Dark(colour), 1),
                  centre As New SolidBrush(If(isDot, Color.White, ControlPaint.Dark(colour)))
                path.AddArc(r.X, r.Y, d, d, 150, 240)
                path.AddLine(r.X + d * 0.933F, r.Y + d * 0.75F, anchor.X, anchor.Y)
                path.CloseFigure()
                g.FillPath(fill, path)
                g.DrawPath(outline, path)
                g.FillEllipse(centre, r.X + (d - dot) / 2, r.Y + (d - dot) / 2, dot, dot)
            End Using
        End Sub
    End Class

End Namespace
