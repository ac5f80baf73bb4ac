''' <summary>
''' Holds a rectangular area as two coordinate corners, NE and SW.
''' </summary>
Public Class RectangleLocation

    Public Property NE As coordinate
    Public Property SW As coordinate
End Class
