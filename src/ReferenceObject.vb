''' <summary>
''' Holds a name, a file name, and a width and height as plain properties.
''' </summary>
Public Class ReferenceObject
    Public Property name As String
    Public Property filename As String
    Public Property width As Double
    Public Property height As Double

End Class
