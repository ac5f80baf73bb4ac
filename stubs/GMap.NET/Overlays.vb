' A stand-in for the GMap.NET map control: overlays, markers, routes and polygons, drawn with
' plain GDI+ by GMapControl.
Imports System.Collections.ObjectModel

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
        Public Property Stroke As Pen = New Pen(Color.MidnightBlue, 3)

        Public Sub New(points As List(Of PointLatLng), name As String)
            Me.Points = points
        End Sub
    End Class

    Public Class GMapPolygon
        Public ReadOnly Property Points As List(Of PointLatLng)
        Public Property Stroke As Pen = New Pen(Color.MidnightBlue, 3)
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(50, Color.MidnightBlue))

        Public Sub New(points As List(Of PointLatLng), name As String)
            Me.Points = points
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
    ''' A coloured pin head, or a bitmap, centred on the position, so that its area is the box
    ''' around the position the host tests clicks against.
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
            Dim s As SizeF = If(bitmap IsNot Nothing, bitmap.Size, If(Type.ToString.EndsWith("_small"), New SizeF(10, 10), New SizeF(14, 14)))
            Return New RectangleF(anchor.X - s.Width / 2, anchor.Y - s.Height / 2, s.Width, s.Height)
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
            Dim dot As Single = If(isDot, r.Width * 0.5F, r.Width * 0.25F)
            Using fill As New SolidBrush(colour), outline As New Pen(ControlPaint.Dark(colour), 1.5F),
                  centre As New SolidBrush(If(isDot, Color.White, ControlPaint.Dark(colour)))
                g.FillEllipse(fill, r)
                g.DrawEllipse(outline, r.X, r.Y, r.Width, r.Height)
                g.FillEllipse(centre, anchor.X - dot / 2, anchor.Y - dot / 2, dot, dot)
            End Using
        End Sub
    End Class

End Namespace
