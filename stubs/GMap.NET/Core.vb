' A stand-in for the GMap.NET map control: positions, rectangles and the Web Mercator projection
' (256-pixel tiles) as the program uses them. No tiles and no network.

Namespace GMap.NET

    Public Structure PointLatLng
        Public Property Lat As Double
        Public Property Lng As Double

        Public Sub New(lat As Double, lng As Double)
            Me.Lat = lat
            Me.Lng = lng
        End Sub
    End Structure

    ''' <summary>
    ''' Lat/Lng is the north-west corner; HeightLat and WidthLng are positive spans.
    ''' </summary>
    Public Structure RectLatLng
        Public Property Lat As Double
        Public Property Lng As Double
        Public Property HeightLat As Double
        Public Property WidthLng As Double

        Public ReadOnly Property Top As Double
            Get
                Return Lat
            End Get
        End Property

        Public ReadOnly Property Left As Double
            Get
                Return Lng
            End Get
        End Property

        Public ReadOnly Property Bottom As Double
            Get
                Return Lat - HeightLat
            End Get
        End Property

        Public ReadOnly Property Right As Double
            Get
                Return Lng + WidthLng
            End Get
        End Property

        Public Shared Function FromLTRB(leftLng As Double, topLat As Double, rightLng As Double, bottomLat As Double) As RectLatLng
            Return New RectLatLng With {.Lat = topLat, .Lng = leftLng, .HeightLat = topLat - bottomLat, .WidthLng = rightLng - leftLng}
        End Function
    End Structure

    Public Structure GPoint
        Public Property X As Long
        Public Property Y As Long

        Public Sub New(x As Long, y As Long)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

    Public Enum MouseWheelZoomType
        MousePositionAndCenter
    End Enum

    ''' <summary>
    ''' The tile manager. This stand-in loads no tiles, so there is no caching to cancel.
    ''' </summary>
    Public Class GMaps
        Public Sub CancelTileCaching()
        End Sub
    End Class

    ''' <summary>
    ''' Spherical Web Mercator with 256-pixel tiles: the world is 256 × 2^zoom pixels wide.
    ''' </summary>
    Public Class PureProjection
        Private Const EarthRadius As Double = 6378137
        Private Const MaxLatitude As Double = 85.05112878

        Friend Shared Function MapSize(zoom As Double) As Double
            Return 256 * Math.Pow(2, zoom)
        End Function

        ''' <summary>Metres per pixel at this zoom and latitude.</summary>
        Public Function GetGroundResolution(zoom As Integer, latitude As Double) As Double
            Return Math.Cos(latitude * Math.PI / 180) * 2 * Math.PI * EarthRadius / MapSize(zoom)
        End Function

        Friend Shared Function ToPixel(p As PointLatLng, zoom As Double) As (X As Double, Y As Double)
            Dim lat As Double = Math.Max(-MaxLatitude, Math.Min(MaxLatitude, p.Lat))
            Dim sinLat As Double = Math.Sin(lat * Math.PI / 180)
            Dim size As Double = MapSize(zoom)
            Dim x As Double = (p.Lng + 180) / 360 * size
            Dim y As Double = (0.5 - Math.Log((1 + sinLat) / (1 - sinLat)) / (4 * Math.PI)) * size
            Return (x, y)
        End Function

        Friend Shared Function FromPixel(x As Double, y As Double, zoom As Double) As PointLatLng
            Dim size As Double = MapSize(zoom)
            Dim lng As Double = x / size * 360 - 180
            Dim lat As Double = 90 - 360 * Math.Atan(Math.Exp(-(0.5 - y / size) * 2 * Math.PI)) / Math.PI
            Return New PointLatLng(lat, lng)
        End Function
    End Class

End Namespace

Namespace GMap.NET.MapProviders

    ''' <summary>
    ''' A map source. Without tiles a provider only names the map; all use the same projection.
    ''' </summary>
    Public Class GMapProvider
        Public ReadOnly Property Name As String
        Public ReadOnly Property Projection As New PureProjection

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class GoogleMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Instance As New GoogleMapProvider
        Private Sub New()
            MyBase.New("GoogleMap")
        End Sub
    End Class

    Public Class GoogleSatelliteMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Instance As New GoogleSatelliteMapProvider
        Private Sub New()
            MyBase.New("GoogleSatelliteMap")
        End Sub
    End Class

    Public Class GoogleHybridMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Instance As New GoogleHybridMapProvider
        Private Sub New()
            MyBase.New("GoogleHybridMap")
        End Sub
    End Class

    Public Class GMapProviders
        Public Shared ReadOnly GoogleMap As GoogleMapProvider = GoogleMapProvider.Instance
        Public Shared ReadOnly OpenStreetMap As New GMapProvider("OpenStreetMap")
        Public Shared ReadOnly List As New List(Of GMapProvider) From {
            GoogleMap, GoogleSatelliteMapProvider.Instance, GoogleHybridMapProvider.Instance, OpenStreetMap}
    End Class

End Namespace
