''' <summary>
''' represents a track in a GPX file
''' </summary>
''' <remarks>
''' Version 2.01
''' </remarks>
Public Class gpxTrack

	'----------------------------------------------------------------------------
	'---------- private content
	'----------------------------------------------------------------------------

	Private path As New List(Of coordinate)


	'----------------------------------------------------------------------------
	'---------- public properties
	'----------------------------------------------------------------------------

	''' <summary>
	''' track name
	''' </summary>
	Public Property name As String


	''' <summary>
	''' fetch the duration of the track
	''' </summary>
	''' <returns>duration as TimeSpan</returns>
	Public ReadOnly Property timespan As TimeSpan
		Get
			' An empty or one-point track has no duration. Otherwise only the first and last
			' points count, so points out of time order can give a negative span.
			If path.Count < 2 Then
				Return New TimeSpan(0)
			End If
			Return New TimeSpan(path.Item(path.Count - 1).timestamp.Ticks - path.Item(0).timestamp.Ticks)
		End Get
	End Property


	''' <summary>
	''' number of trackpoints
	''' </summary>
	''' <returns>Integer</returns>
	Public ReadOnly Property points As Integer
		Get
			Return path.Count
		End Get
	End Property


	''' <summary>
	''' fetch length in meters
	''' </summary>
	Public ReadOnly Property length As Double
		Get
			Dim result As Double = 0
			Dim pos As coordinate = Nothing
			Dim skipped As Boolean = True
			' The first point only sets the start position. Each later point adds its distance
			' from the one before, so zero or one point gives 0.
			For Each waypoint As coordinate In path
				If skipped Then
					skipped = False
				Else
					result += pos.distanceTo(waypoint)
				End If
				pos = waypoint
			Next
			Return result
		End Get
	End Property


	'----------------------------------------------------------------------------
	'---------- construction
	'----------------------------------------------------------------------------

	''' <summary>
	''' create an empty path
	''' </summary>
	Public Sub New(name As String)
		Me.name = name
	End Sub


	''' <summary>
	''' create path from given point sequence
	''' </summary>
	''' <param name="name">path name</param>
	''' <param name="gpxPath">list of coordinates</param>
	Public Sub New(name As String, gpxPath As List(Of coordinate))
		Me.name = name
		' The list is kept by reference, so later changes to it by the caller show up in this
		' track.
		path = gpxPath
	End Sub


	'----------------------------------------------------------------------------
	'---------- public methods
	'----------------------------------------------------------------------------

	''' <summary>
	''' is the timstamp included in the track's timespan?
	''' </summary>
	''' <param name="timestamp">date and time to test UTC</param>
	''' <returns>result as Boolean</returns>
	Public Function containsTimestamp(timestamp As DateTime) As Boolean
		Select Case path.Count
			Case 0
				Return False
			Case 1
				' With a single point, only an exact tick match counts as contained.
				Return path.Item(0).timestamp.Ticks = timestamp.Ticks
			Case Else
				' Both ends are inclusive. Only the first and last points are read, so this
				' assumes the path is in time order.
				Return (path.Item(0).timestamp.Ticks <= timestamp.Ticks AndAlso timestamp.Ticks <= path.Item(path.Count - 1).timestamp.Ticks)
		End Select
	End Function


	''' <summary>
	''' add a coordinate to the track
	''' </summary>
	''' <param name="position">location coordinate</param>
	Public Sub addCoordinate(position As coordinate)
		path.Add(position)
	End Sub


	''' <summary>
	''' add a coordinate to the track
	''' </summary>
	''' <param name="latitude">decimal latitude</param>
	''' <param name="longitude">decimal longitude</param>
	Public Sub addCoordinate(latitude As Double, longitude As Double, timestamp As DateTime)
		Dim coord As New coordinate(latitude, longitude, timestamp)
		path.Add(coord)
	End Sub


	''' <summary>
	''' get path points
	''' </summary>
	''' <returns>list of coordinates</returns>
	Public Function getPathPoints() As List(Of coordinate)
		' This is the internal list itself, so callers that change it change the track.
		Return path
	End Function


	''' <summary>
	''' get path points filtered to max points
	''' </summary>
	''' <returns>list of coordinates</returns>
	''' <param name="maxPoints">maximum number of points</param>
	Public Function getFilteredPathPoints(maxPoints As Integer) As List(Of coordinate)
		' With fewer points than maxPoints, the internal list itself is returned unchanged.
		If path.Count < maxPoints Then
			Return path
		End If
		Dim result As New List(Of coordinate)
		' The stride is rounded up so no more than maxPoints are kept. For example, 2500 points
		' with maxPoints 1000 gives 2.5, which rounds up to a stride of 3 and keeps 834 points.
		Dim step1 As Integer = CInt(Math.Ceiling(path.Count / maxPoints))
		For i As Integer = 0 To path.Count - 1 Step step1
			result.Add(path.Item(i))
		Next
		Return result
	End Function


	''' <summary>
	''' get a filtered track for visualization
	''' </summary>
	''' <param name="maxPoints">maximal number of points to include</param>
	''' <returns>new gpxTrack object</returns>
	Public Function filterTrack(maxPoints As Integer) As gpxTrack
		If path.Count < maxPoints Then
			' This returns the same instance, not a copy.
			Return Me
		End If
		Dim result As New gpxTrack(name)
		' For example, 3000 points with maxPoints 1000 gives a stride of 4, which keeps indices 0,
		' 4 and so on up to 2996.
		Dim step1 As Integer = CInt(Math.Ceiling((path.Count - 1) / Math.Max(maxPoints - 1, 1)))
		For i As Integer = 0 To path.Count - 2 Step step1
			result.addCoordinate(path.Item(i))
		Next
		' The final point is always added once so the thinned track ends where the real one does.
		result.addCoordinate(path.Item(path.Count - 1))
		Return result
	End Function


	''' <summary>
	''' return encoded track
	''' </summary>
	''' <returns></returns>
	Public Function encode() As String
		'-- go through the points, one at a time, and append each one
		Dim encodedPoints As New System.Text.StringBuilder()
		For Each coord As coordinate In path
			' Each point gets a leading separator, and the first one is removed below. An empty
			' path gives an empty string.
			encodedPoints.Append(";")

			encodedPoints.Append(coord.getXYstring)
		Next
		If encodedPoints.Length > 0 Then
			encodedPoints.Remove(0, 1) '// remove the leading separator
		End If
		Return encodedPoints.ToString

	End Function


	'----------------------------------------------------------------------------
	'---------- private methods
	'----------------------------------------------------------------------------

	''' <summary>
	''' This function encodes a single integer using Google's encoding alogorithm, and returns the encoded string.
	''' </summary>
	''' <param name="number">number to encode as integer</param>
	''' <returns>encoded parts as string</returns>
	Private Function encodeSignedNumber(ByVal number As Integer) As String
		' The sign goes into the lowest bit so small negatives stay short. For example, 1 becomes
		' 2 and -1 becomes 1.
		Dim sgn_num As Integer = number << 1 '// shift the binary value
		If (number < 0) Then
			sgn_num = Not (sgn_num)
		End If
		Return encodeNumber(sgn_num)
	End Function

	''' <summary>
	''' This function takes a (binary) signed integer (15 bits + the sign bit), breaks it up into 5 bit chunks, and prepends each chunk
	''' with a sign bit (1 if there are more chunks to follow, 0 if this is the last chunk), converts them to ascii characters by adding 63,
	''' and returns the encoded string
	''' </summary>
	''' <param name="number">number to encode as integer</param>
	''' <returns>encoded string for number</returns>
	Private Function encodeNumber(ByVal number As Integer) As String
		Dim encodeString As New System.Text.StringBuilder
		' Five bits are emitted per character, lowest first. 0x20 marks that more chunks follow,
		' and adding 63 makes the character printable.
		While (number >= &H20)
			Dim nextValue As Integer = (&H20 Or (number And &H1F)) + 63
			encodeString.Append(ChrW(nextValue))
			number >>= 5
		End While
		number += 63
		encodeString.Append(ChrW(number))

		'// replace all backslashes with a double backslash (typically only one backslash when it appears)
		Return encodeString.ToString.Replace("\", "\\")
	End Function


End Class
