''' <summary>
''' Holds a circle as a center coordinate plus a radius, both settable after construction.
''' </summary>
Public Class Circle

    Public Property center As coordinate
    Public Property radius As Double

    Public Sub New()
    End Sub

    Public Sub New(center As coordinate, radius As Double)

        Me.center = center
        Me.radius = radius

    End Sub

End Class
