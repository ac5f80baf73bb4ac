''' <summary>
''' Class dPoint (Point with double values)
''' </summary>
Public Class dPoint

    Public Property X As Double
    Public Property Y As Double

    ''' <summary>
    ''' Returns this point is valid, based on its location
    ''' 0/0 = invalid
    ''' </summary>
    <Obsolete("This function is obsolete, use NewFunction instead")>
    Public ReadOnly Property isValid As Boolean
        Get
            ' Points with a zero or negative coordinate also count as invalid, not only 0/0.
            Return X > 0 And Y > 0
        End Get
    End Property

    ''' <summary>
    ''' Initializes a new empty point
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Initializes a new point with double values
    ''' </summary>
    Public Sub New(ByVal X As Double, ByVal Y As Double)
        Me.X = X
        Me.Y = Y
    End Sub

End Class
