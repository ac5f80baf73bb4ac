''' <summary>
''' container for geo locator results
''' </summary>
Public Class geoResult

	Public Property displayName As String = ""
	Public Property coordinates As coordinate = Nothing

	'---------- Construction   ------------------------------------------------

	''' <summary>
	''' initialize with coordinates
	''' </summary>
	''' <param name="displayName">name of position</param>
	''' <param name="latitude">decimal latitude</param>
	''' <param name="longitude">decimal longitude</param>
	Public Sub New(displayName As String, latitude As Double, longitude As Double)
		Me.displayName = displayName
		' The point is built from latitude and longitude only, so no timestamp is given for a
		' search result.
		coordinates = New coordinate(latitude, longitude)
	End Sub

End Class
