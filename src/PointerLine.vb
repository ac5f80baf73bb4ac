''' <summary>
''' Pairs a name with a coordinate location.
''' </summary>
Public Class PointerLine
    Public name As String
    Public location As coordinate
End Class
