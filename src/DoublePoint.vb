''' <summary>
''' The point with double values under the name the sensor dialogs use.
''' </summary>
Public Class DoublePoint
    Inherits dPoint

    Public Sub New()
    End Sub

    Public Sub New(ByVal X As Double, ByVal Y As Double)
        MyBase.New(X, Y)
    End Sub
End Class
