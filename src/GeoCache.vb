''' <summary>
''' Holds a latitude, longitude and address as public strings; the empty constructor leaves all
''' three Nothing.
''' </summary>
Public Class GeoCache
    Public latitude As String
    Public longitude As String

    Public address As String

    Public Sub New(latitude As String, longitude As String, address As String)
        Me.latitude = latitude
        Me.longitude = longitude
        Me.address = address
    End Sub

    Public Sub New()
    End Sub
End Class
