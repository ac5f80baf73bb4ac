''' <summary>
''' ListView with double buffering enabled to reduce flicker.
''' </summary>
Public Class ListViewDoubleBuffered
    Inherits ListView

    Public Sub New()
        MyBase.New()
        ' DoubleBuffered is protected on Control, so only a subclass can turn it on.
        Me.DoubleBuffered = True
    End Sub

End Class

Public Class ProgressbarDoubleBuffered
    Inherits ProgressBar

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub

End Class
