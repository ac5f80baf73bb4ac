' Connects the main form's menus and toolbar to the photo database, the GPX track database and the
' map control `OSM`. The track manager window is created on demand and kept in `frmTracks`; its
' events are wired back to map drawing, zooming and centring calls. Track point selection uses the
' shared `TrackSelectionMode` flag, which the map context menu and the track window both depend
' on. Spot history is shown modally, with the map search radius drawn only while that dialog is
' open.
Imports System.IO
Imports System.ComponentModel
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

#Region "OSM"

    Private Sub mnuExactSpot_Click(sender As Object, e As EventArgs) Handles mnuExactSpot.Click
        If Not isDatabaseEnabled() Then Exit Sub
        ' The map context menu's Tag is expected to hold the right-clicked location; it is
        ' converted to a coordinate before the history search.
        Dim position As coordinate = getCoordinateFromObject(conMapOptions.Tag)
        showSpotHistoryForm(position)
    End Sub

    Private Sub showSpotHistoryForm(ByVal center As coordinate)
        Using frm As New frmSpotHistory(center, mPhotoDatabase)
            ' The search radius is drawn before the modal dialog opens and removed once ShowDialog
            ' returns, so it stays on the map only while the history form is visible.
            OSM.setDatabaseSearchRadius(center, 0.05, False)
            frm.ShowDialog()
            OSM.removeDatabaseSearchRadius()
        End Using
    End Sub


    Private Sub mnuShowPlaceHistory_Click(sender As Object, e As EventArgs) Handles mnuShowPlaceHistory.Click
        If Not isDatabaseEnabled Then Exit Sub
        ' The marker context menu's Tag holds the PhotoInfo of the clicked marker; with no marker
        ' attached there is nothing to centre the history on.
        If mnuMarkerContext.Tag Is Nothing Then
            Exit Sub
        End If
        Dim img As PhotoInfo = mnuMarkerContext.Tag
        Dim center As coordinate = img.getLocation
        showSpotHistoryForm(center)
    End Sub

    ''' <summary>
    ''' Returns True only when the track database setting is on and, unless the caller skips the
    ''' check, at least one distinct file has been imported. In every other case it offers to open
    ''' the "GPX Database" settings page and still returns False, so the user must repeat the action
    ''' after setting things up.
    ''' </summary>
    Private Function trackDatabaseIsActive(ByVal ignoreEmptyDatabaseCheck As Boolean) As Boolean
        Dim msg As String = String.Empty
        If My.Settings.useTrackDatabase Then
            If ignoreEmptyDatabaseCheck OrElse gpxDatabase.GetDistinctFilenameCount() > 0 Then
                Return True
            Else
                msg = "The GPX track database doesn't contain any tracks yet. Do you want to setup the database now?"
            End If
        Else
            msg = "The GPX track database is not set up. Do you want to set it up now?"
        End If
        If Not String.IsNullOrEmpty(msg) Then
            If askYesNoQuestion(msg, "Setup track database") Then
                showSettings("GPX Database")
            End If
        End If
        Return False
    End Function
    Private Sub mnuOpenTrackDatabase_Click(sender As Object, e As EventArgs) Handles mnuOpenTrackDatabase.Click, tabGpxDatabase.Click
        If Not trackDatabaseIsActive(False) Then Exit Sub ' Check if the GPX database is enabled
        openTrackManagerWindow()
    End Sub

    ''' <summary>
    ''' A window that was closed by the user is disposed, so this reports False both before the
    ''' first creation and after closing.
    ''' </summary>
    Private Function trackWindowIsActive() As Boolean
        If frmTracks Is Nothing Then
            Return False
        Else
            Return If(frmTracks.IsDisposed, False, True)
        End If
    End Function

    Private Sub mnuClearAllTracks_Click(sender As Object, e As EventArgs) Handles mnuClearAllTracks.Click
        OSM.deleteTrackData()
    End Sub

    ''' <summary>
    ''' A Nothing coordinate is ignored; otherwise the map centres on it and always uses zoom level
    ''' 17.
    ''' </summary>
    Private Sub zoomToCoordinates(coordinates As coordinate)
        If coordinates Is Nothing Then Return
        OSM.setCenterPosition(coordinates)
        OSM.setZoom(17)
    End Sub

    Private Sub openTrackManagerWindow()
        ' The window is built only when none is open, so repeated clicks never create a second
        ' track manager or duplicate event handlers.
        If Not trackWindowIsActive() Then
            Debug.print("defining our track manager window ...")
            frmTracks = New frmTrackDatabase() With {.getBounds = AddressOf OSM.GetVisibleMapBounds, .pdb = mPhotoDatabase}
            AddHandler frmTracks.loadPhotoLoader, AddressOf add_photo_to_map
            ' The track window calls this delegate to ask whether the map loader is currently free
            ' before it requests items.
            frmTracks.MapCanLoadItems =
                Function()
                    Return mapLoaderIsAvaiable
                End Function
            AddHandler frmTracks.zoomTo, AddressOf zoomToCoordinates
            AddHandler frmTracks.passFocusToMainForm, Sub()
                                                          Me.Activate()
                                                      End Sub
            AddHandler frmTracks.quickLoaderRequest, Sub(enabled As Boolean)
                                                         Me.quickLoaderEnabled = enabled
                                                     End Sub
            AddHandler frmTracks.showTrackData, AddressOf OSM.showDatabaseTrackData
            AddHandler frmTracks.removeTrackData, AddressOf OSM.deleteDatabaseTrack
            AddHandler frmTracks.zoomToArea, AddressOf zoomToBounds
            AddHandler frmTracks.useTrackPointSelectionMode, AddressOf setTrackSelectionMode
            AddHandler frmTracks.updateTrackPointsOnTheMap, AddressOf updateTrackPointsOnTheMap
            AddHandler frmTracks.centerTo, AddressOf OSM.setCenterPosition
            ' Passing Me makes the main form the owner of this modeless window.
            frmTracks.Show(Me)
        End If
    End Sub

    Private Sub updateTrackPointsOnTheMap(locations As List(Of coordinate), tolerance As Double, activePointID As Integer)
        OSM.drawTrackPointLocations(locations, tolerance, activePointID)
    End Sub

    ''' <summary>
    ''' When the track window has been closed, the point is dropped and selection mode is switched
    ''' off, with the drawn circles cleared.
    ''' </summary>
    Private Sub addTrackPoint(location As coordinate)
        If trackWindowIsActive() Then
            frmTracks.pushNewTrackLocation(location)
        Else
            setTrackSelectionMode(False, True)
        End If
    End Sub

    Private Sub setTrackSelectionMode(isEnabled As Boolean, removeCircles As Boolean)
        Me.TrackSelectionMode = isEnabled
        If removeCircles Then
            ' Calls the drawing routine with no locations, zero tolerance and -1 as the active
            ' point ID.
            OSM.drawTrackPointLocations(Nothing, 0, -1)
        End If
    End Sub

    Private Sub tabHome_MouseDown(sender As Object, e As MouseEventArgs) Handles tabHome.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
        mnuLocationOptions.Show(Cursor.Position)
    End Sub

    ''' <summary>
    ''' The current map centre becomes the home position and is persisted at once with Save.
    ''' </summary>
    Private Sub mnuSetCurrentHome_Click(sender As Object, e As EventArgs) Handles mnuSetCurrentHome.Click
        Dim position As coordinate = OSM.getCenterPosition
        My.Settings.homeLatitude = position.latitude
        My.Settings.homeLongitude = position.longitude
        My.Settings.Save()
    End Sub

    Private Sub ToolStrip1_MouseDown(sender As Object, e As MouseEventArgs) Handles ToolStrip1.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
        ' Only the toolbar item under the pointer counts, and the location menu opens only when
        ' that item is "tabHome", positioned in toolbar coordinates.
        Dim otherButton As ToolStripItem = ToolStrip1.GetItemAt(e.X, e.Y)
        If Not otherButton Is Nothing Then
            If otherButton.Name = "tabHome" Then
                mnuLocationOptions.Show(ToolStrip1, e.Location)
            End If
        End If
    End Sub

    Private Sub updateGpxDatabase_Click(sender As Object, e As EventArgs) Handles mnuUpdateGpxDatabase.Click
        ' True skips the empty database check, because an empty database is exactly what an import
        ' is meant to fill.
        If Not trackDatabaseIsActive(True) Then Exit Sub

        Dim dir As String = My.Settings.baseGpxFolderDatabase

        ' Check if the directory exists
        If Directory.Exists(dir) Then
            Using gpxImporter As New frmGpxImporter(dir, My.Settings.gpxScanSubdirectories)
                gpxImporter.ShowDialog()
            End Using

        Else
            showMessage("The specified GPX track directory does not exist!")
        End If
    End Sub

    ''' <summary>
    ''' Rounds the desired interval up to a multiple of the current one: with current 5 and desired
    ''' 12, Ceiling(2.4) is 3, giving 15. A desired value not larger than the current one returns
    ''' the current one. With a current interval of 0 and a positive desired value, the division
    ''' gives Infinity and CInt throws an OverflowException.
    ''' </summary>
    Function AdjustInterval(currentInterval As Integer, desiredInterval As Integer) As Integer
        If desiredInterval <= currentInterval Then
            Return currentInterval
        End If
        Return CInt(Math.Ceiling(desiredInterval / currentInterval)) * currentInterval
    End Function

    Sub distanceTo()
        Const degreePerRad As Double = Math.PI / 180
        Dim Position2 As New coordinate(0, 0)

        'radius of the earth = 6371km
        'http://en.wikipedia.org/wiki/Haversine_formula
        Dim lat1 As Double = 50 * degreePerRad

        Dim lon1 As Double = 50 * degreePerRad
        Dim lat2 As Double = Position2.latitude * degreePerRad
        Dim lonDifference As Double = Position2.longitude * degreePerRad - lon1

        ' k is the haversine of the central angle between (50, 50) and Position2, both converted
        ' from degrees to radians.
        Dim k As Double = Math.Pow(Math.Sin((lat2 - lat1) / 2), 2) +
                Math.Cos(lat1) * Math.Cos(lat2) * Math.Pow(Math.Sin(lonDifference / 2), 2)

        ' l is the central angle in radians, 2·asin(√k).
        Dim l As Double = 2 * Math.Asin(Math.Sqrt(k))
    End Sub
    Private Sub TestToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TestToolStripMenuItem1.Click
        Dim GPX As New GpxReader("C:\Users\User\My Documents\Trips\Backup Logs\2021.11.10.gpx")
        Dim result As New gpxImportResult()
        result.filename = "C:\Users\User\My Documents\Trips\Backup Logs\2021.11.10.gpx"
        ' Reads the properties of a fixed GPX file into the result object and then shows a plain
        ' confirmation box.
        GPX.readFileProperties(True, result)
        MsgBox("ok")
    End Sub

    Private Sub mnuPlacePoint_Click(sender As Object, e As EventArgs) Handles mnuPlacePoint.Click
        ' The menu item is hidden unless both conditions hold, but they are checked again here
        ' because the track window can close while the menu is open.
        If trackWindowIsActive() AndAlso TrackSelectionMode Then
            Dim position As coordinate = conMapOptions.Tag
            addTrackPoint(position)
        End If
    End Sub

    Private Sub conMapOptions_Opening(sender As Object, e As CancelEventArgs) Handles conMapOptions.Opening
        mnuPlacePoint.Visible = trackWindowIsActive() AndAlso TrackSelectionMode
    End Sub
    Private Sub zoomToBounds(NE As coordinate, SW As coordinate)
        ' Arguments are passed to the map as NE latitude, NE longitude, SW latitude, SW longitude.
        OSM.zoomToBounds(NE.latitude, NE.longitude, SW.latitude, SW.longitude)
    End Sub

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
