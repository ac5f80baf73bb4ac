''' <summary>
''' Holds a latitude/longitude rectangle as four bounds. Both constructors and fromCoordinates sort
''' the bounds so each minimum never exceeds its maximum. The corner getters build coordinate
''' objects from those bounds, and Equals, the overlap test and ToString read the rectangle through
''' those corners. increase widens the box in place by a distance in meters. The containment and
''' overlap tests compare plain degree values.
''' </summary>
Public Class Area

    ''' <summary>
    ''' Reached only through the private properties and the getMin/getMax functions, so the
    ''' constructors and increase are the only writers.
    ''' </summary>
    Private _latMin As Double
    Private _latMax As Double
    Private _lonMin As Double
    Private _lonMax As Double

    Private Property latMin As Double
        Get
            Return _latMin
        End Get
        Set(value As Double)
            _latMin = value
        End Set
    End Property

    Private Property latMax As Double
        Get
            Return _latMax
        End Get
        Set(value As Double)
            _latMax = value
        End Set
    End Property

    Private Property lonMin As Double
        Get
            Return _lonMin
        End Get
        Set(value As Double)
            _lonMin = value
        End Set
    End Property

    Private Property lonMax As Double
        Get
            Return _lonMax
        End Get
        Set(value As Double)
            _lonMax = value
        End Set
    End Property

    ''' <summary>
    ''' North is latMax and west is lonMin, so NW pairs the largest latitude with the smallest
    ''' longitude.
    ''' </summary>
    Public Function getNW() As coordinate
        Return New coordinate(latMax, lonMin)
    End Function

    Public Function getNE() As coordinate
        Return New coordinate(latMax, lonMax)
    End Function

    Public Function getSE() As coordinate
        Return New coordinate(latMin, lonMax)
    End Function

    Public Function getSW() As coordinate
        Return New coordinate(latMin, lonMin)
    End Function

    Public Function getMinLat() As Double
        Return latMin
    End Function

    Public Function getMaxLat() As Double
        Return latMax
    End Function

    Public Function getMinLon() As Double
        Return lonMin
    End Function

    Public Function getMaxLon() As Double
        Return lonMax
    End Function

    ''' <summary>
    ''' Bounds may come in either order; New Area(10, 5, 3, 8) stores latMin 5 and latMax 10.
    ''' </summary>
    Public Sub New(latMin As Double, latMax As Double, lonMin As Double, lonMax As Double)
        Me.latMin = Math.Min(latMin, latMax)
        Me.latMax = Math.Max(latMin, latMax)
        Me.lonMin = Math.Min(lonMin, lonMax)
        Me.lonMax = Math.Max(lonMin, lonMax)
    End Sub

    ''' <summary>
    ''' Builds the bounding box of the list. Minimums start at Double.MaxValue and maximums at
    ''' Double.MinValue, so the first coordinate sets all four; a single coordinate gives a
    ''' zero-size area.
    ''' </summary>
    Public Shared Function fromCoordinates(coordinateList As List(Of coordinate)) As Area
        If coordinateList Is Nothing OrElse coordinateList.Count = 0 Then
            Throw New ArgumentException("coordinateList must not be null or empty")
        End If

        Dim latMin As Double = Double.MaxValue
        Dim latMax As Double = Double.MinValue
        Dim lonMin As Double = Double.MaxValue
        Dim lonMax As Double = Double.MinValue

        For Each coord In coordinateList
            If coord.latitude < latMin Then latMin = coord.latitude
            If coord.latitude > latMax Then latMax = coord.latitude
            If coord.longitude < lonMin Then lonMin = coord.longitude
            If coord.longitude > lonMax Then lonMax = coord.longitude
        Next

        Return New Area(latMin, latMax, lonMin, lonMax)
    End Function

    ''' <summary>
    ''' Returns a separate instance, so calling increase on the copy leaves this one unchanged.
    ''' </summary>
    Public Function clone() As Area
        Return New Area(latMin, latMax, lonMin, lonMax)
    End Function

    Public Sub New(point1 As coordinate, point2 As coordinate)
        Me.latMin = Math.Min(point1.latitude, point2.latitude)
        Me.latMax = Math.Max(point1.latitude, point2.latitude)
        Me.lonMin = Math.Min(point1.longitude, point2.longitude)
        Me.lonMax = Math.Max(point1.longitude, point2.longitude)
    End Sub

    ''' <summary>
    ''' The NE and SW corners together fix all four bounds, so comparing them through
    ''' coordinate.Equals compares the whole rectangle.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing OrElse Not TypeOf obj Is Area Then Return False

        Dim other As Area = CType(obj, Area)

        ' Compare the NE and SW corners
        Return other.getNE().Equals(Me.getNE()) AndAlso other.getSW().Equals(Me.getSW())
    End Function

    Public Sub increase(increaseDistance As Double)
        ' Calculate the change in latitude
        Dim earthRadius As Double = 6371000 ' Earth's radius in meters
        ' Converts meters to degrees on a sphere; 1000 m gives about 0.009 degrees of latitude.
        Dim deltaLatitude As Double = (increaseDistance / earthRadius) * (180 / Math.PI)

        ' Calculate the change in longitude
        Dim latitude As Double = (latMin + latMax) / 2
        ' Divides by the cosine of the center latitude because longitude lines converge; at 60
        ' degrees the cosine is 0.5, so 1000 m gives about 0.018 degrees. The center is read
        ' before any bound moves.
        Dim deltaLongitude As Double = (increaseDistance / (earthRadius * Math.Cos(latitude * Math.PI / 180))) * (180 / Math.PI)

        ' Increase the dimensions of the rectangle
        latMin -= deltaLatitude
        ' Each edge moves out by the full distance, so width and height each grow by twice the
        ' delta.
        latMax += deltaLatitude
        lonMin -= deltaLongitude
        lonMax += deltaLongitude
    End Sub

    ''' <summary>
    ''' The test is inclusive, so an area sharing an edge with this one, or equal to it, counts as
    ''' contained.
    ''' </summary>
    Public Function containsArea(area As Area) As Boolean
        Return area.lonMin >= Me.lonMin AndAlso area.lonMax <= Me.lonMax AndAlso area.latMin >= Me.latMin AndAlso area.latMax <= Me.latMax
    End Function

    Public Function containsCoordinate(coordinate As coordinate) As Boolean
        ' Points on the border count as inside.
        Return Me.latMax >= coordinate.latitude AndAlso Me.latMin <= coordinate.latitude AndAlso Me.lonMin <= coordinate.longitude AndAlso Me.lonMax >= coordinate.longitude
    End Function

    ''' <summary>
    ''' Intersects the two boxes: the later west edge and earlier east edge give X, the lower north
    ''' edge and higher south edge give Y. Areas are in square degrees. Example: 0..10 by 0..10
    ''' (100) against lon 9..19, lat 0..10 overlap 1 by 10 = 10, at least 5, so True.
    ''' </summary>
    Public Shared Function IsOverlappingByAtLeast5Percent(area1 As Area, area2 As Area) As Boolean

        ' Vérifie si les rectangles se chevauchent
        Dim overlapX1 As Double = Math.Max(area1.getSW().longitude, area2.getSW().longitude)
        Dim overlapX2 As Double = Math.Min(area1.getSE().longitude, area2.getSE().longitude)
        Dim overlapY1 As Double = Math.Min(area1.getNW().latitude, area2.getNW().latitude)
        Dim overlapY2 As Double = Math.Max(area1.getSW().latitude, area2.getSW().latitude)

        ' The strict comparisons make boxes that only touch return False before any area is
        ' computed.
        If overlapX1 < overlapX2 AndAlso overlapY2 < overlapY1 Then
            ' Calcule la surface de chevauchement
            Dim overlapWidth As Double = overlapX2 - overlapX1
            Dim overlapHeight As Double = overlapY1 - overlapY2
            Dim overlapArea As Double = overlapWidth * overlapHeight

            ' Calcule les surfaces des rectangles
            Dim area1Width As Double = area1.getSE().longitude - area1.getSW().longitude
            Dim area1Height As Double = area1.getNW().latitude - area1.getSW().latitude
            Dim texteArea1 As Double = area1Width * area1Height

            Dim area2Width As Double = area2.getSE().longitude - area2.getSW().longitude
            Dim area2Height As Double = area2.getNW().latitude - area2.getSW().latitude
            Dim texteArea2 As Double = area2Width * area2Height

            ' Vérifie que la surface de chevauchement est au moins 5% de la surface d'un des deux rectangles
            Return overlapArea >= 0.05 * texteArea1 OrElse overlapArea >= 0.05 * texteArea2
        End If

        ' Reached for disjoint or edge-touching rectangles.
        Return False
    End Function

    Public Overrides Function ToString() As String
        ' Emits five lon,lat,0 triples for NW, NE, SE, SW and NW again, closing the ring.
        ' String.Format uses the current culture for the decimal separator.
        Return String.Format("{0},{1},0,{2},{1},0,{2},{3},0,{0},{3},0,{0},{1},0", getNW().longitude, getNW().latitude, getSE().longitude, getSE().latitude)
    End Function

End Class
