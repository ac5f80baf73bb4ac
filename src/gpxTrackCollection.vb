''' <summary>
''' create a collection of tracks, e.g. in a gpx file
''' </summary>
''' <remarks>
''' 2018-06-02
''' </remarks>
Public Class gpxTrackCollection

	'----------------------------------------------------------------------------
	'---------- privates
	'----------------------------------------------------------------------------

	Private tracks As New List(Of gpxTrack)


	'----------------------------------------------------------------------------
	'---------- properties
	'----------------------------------------------------------------------------

	''' <summary>
	''' fetch the number of stored tracks
	''' </summary>
	''' <returns>integer</returns>
	Public ReadOnly Property count As Integer
		Get
			' This counts tracks, not trackpoints.
			Return tracks.Count
		End Get
	End Property


	'----------------------------------------------------------------------------
	'---------- track access methods
	'----------------------------------------------------------------------------

	''' <summary>
	''' fetch a reference to the whole collection content
	''' </summary>
	''' <returns>list of gpxTrack objects</returns>
	Public Function getTracks() As List(Of gpxTrack)
		' The internal list is returned, so changes made through it change the collection.
		Return tracks
	End Function


	''' <summary>
	''' fetch a selected track by index
	''' </summary>
	''' <param name="index">>selected track index</param>
	''' <returns>gpxTrack object</returns>
	Public Function getTrack(index As Integer) As gpxTrack
		' An out-of-range index returns Nothing instead of raising an exception.
		If index > -1 AndAlso index < tracks.Count Then
			Return tracks.Item(index)
		End If
		Return Nothing
	End Function


	''' <summary>
	''' fetch a selected track by track name
	''' </summary>
	''' <param name="name">track name</param>
	''' <returns>gpxTrack object</returns>
	Public Function getTrackByName(name As String) As gpxTrack
		' Names are compared ignoring case and surrounding spaces. When names repeat, the first
		' track added wins.
		name = name.ToUpper.Trim
		For Each track As gpxTrack In tracks
			If track.name.ToUpper.Trim = name Then
				Return track
			End If
		Next
		Return Nothing
	End Function


	'----------------------------------------------------------------------------
	'---------- track manipulation methods
	'----------------------------------------------------------------------------

	''' <summary>
	''' add a track as gpxTrack object
	''' </summary>
	''' <param name="path">new track</param>
	Public Sub addTrack(path As gpxTrack)
		tracks.Add(path)
	End Sub


	''' <summary>
	''' fetch a path from the list
	''' </summary>
	''' <param name="index">track index, zero based</param>
	''' <returns>gpxTrack object or Nothing</returns>
	Public Function getPath(index As Integer) As gpxTrack
		If index > -1 AndAlso index < tracks.Count Then
			Return tracks.Item(index)
		End If
		Return Nothing
	End Function


	''' <summary>
	''' join all paths into one track
	''' </summary>
	''' <returns>new gpxTrack object</returns>
	Public Function join() As gpxTrack
		' Points are appended in collection order and are not sorted. Because the joined track
		' reads only its first and last points, its time span follows the order the tracks were
		' added.
		Dim newPoints As New List(Of coordinate)
		For Each track As gpxTrack In tracks
			newPoints.AddRange(track.getPathPoints)
		Next
		Return New gpxTrack("combined track", newPoints)
	End Function


	'----------------------------------------------------------------------------
	'---------- represent methods
	'----------------------------------------------------------------------------

	''' <summary>
	''' get the track, that contains the timestamp
	''' </summary>
	''' <param name="utcTimestamp">track date and time UTC</param>
	''' <returns>gpxTrack object or nothing</returns>
	Public Function getTrackForTimestamp(utcTimestamp As Date) As gpxTrack
		' When time spans overlap, the first matching track in the list is returned. If none
		' covers the time, Nothing is returned.
		For Each track As gpxTrack In tracks
			If track.containsTimestamp(utcTimestamp) Then
				Return track
			End If
		Next
		Return Nothing
	End Function


End Class
