' Coordinates the main window's auxiliary tools: the measuring tool, the polygon drawing and
' selection windows, the history viewer, batch photo loading, drag and drop, place search and the
' background update check. Several of these tools are mutually exclusive, so each launcher first
' closes or checks the others through the IsDisposed-guarded fields myMeasuringForm,
' polygonProcessor and frmHistory. Polygon points live in the shared list myPolygon; every change
' goes through refreshPolygon or polygonReset, which redraw the map overlay and push the point
' count to the polygon window. Child windows report back through events and delegates that are
' wired when they are created, and they are recreated only after the previous instance has been
' disposed.
Option Explicit On
Imports System.ComponentModel
Imports System.Linq
Imports System.IO
Imports System.Resources
Imports System.Security.Cryptography
Imports System.Globalization
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handler for the measuring form's distanceWasSelected event: opens a modal physical-measuring
    ''' dialog for the photo whose GUID was stored by mnuMeasurements_Click, then clears the
    ''' measuring flag from the map once the dialog closes.
    ''' </summary>
    Public Sub activateMeasuringTool(ByVal desiredDistance As Double)
        Using myPhysicalMeasuring As New frmPhysicalmeasuring()
            myPhysicalMeasuring.filename = mapData.getPhotoByGUID(currentMeasuringGUID).FileName
            myPhysicalMeasuring.distance = desiredDistance
            myPhysicalMeasuring.mPhotoDatabase = mPhotoDatabase
            myPhysicalMeasuring.ShowDialog()
            OSM.addMeasuringFlag(Nothing, Nothing)
        End Using
    End Sub
    ''' <summary>
    ''' Both paths end in polygonReset: Close raises FormClosing, whose handler resets, and the
    ''' explicit call afterwards also resets when no window was open. Resetting twice only clears an
    ''' already empty list again.
    ''' </summary>
    Private Sub closePolygonForm()
        If (polygonProcessor IsNot Nothing AndAlso (Not polygonProcessor.IsDisposed)) Then
            polygonProcessor.Close()
        End If
        polygonReset()
    End Sub
    Private Sub polygonFormClosed(sender As Object, e As FormClosingEventArgs)
        polygonReset()
    End Sub
    ''' <summary>
    ''' The flag is removed even when no measuring window exists, so this also clears a flag left
    ''' over from activateMeasuringTool.
    ''' </summary>
    Private Sub closeMeasuringForm()
        If (myMeasuringForm IsNot Nothing AndAlso (Not myMeasuringForm.IsDisposed)) Then
            myMeasuringForm.Close()
        End If
        OSM.addMeasuringFlag(Nothing, Nothing)
    End Sub
    Private Sub measuringFormClosed(sender As Object, e As FormClosingEventArgs)
        OSM.addMeasuringFlag(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' The polygon tool is closed first so that the measuring and polygon tools are never open
    ''' together. A new form is only created when none is showing, and Me.Activate returns focus to
    ''' the main window after the modeless Show.
    ''' </summary>
    Private Sub openMeasuringForm(ByVal baseLocation As coordinate, ByVal flagCoordinate As coordinate)
        closePolygonForm()
        If (myMeasuringForm Is Nothing OrElse myMeasuringForm.IsDisposed) Then
            myMeasuringForm = New frmMeasuring(baseLocation, flagCoordinate)
            AddHandler myMeasuringForm.FormClosing, AddressOf measuringFormClosed
            AddHandler myMeasuringForm.distanceWasSelected, AddressOf activateMeasuringTool
            myMeasuringForm.Show()
            Me.Activate()
        End If
    End Sub
    ''' <summary>
    ''' Called for every flag drag on the map; ignored when the measuring window is not open.
    ''' </summary>
    Private Sub updateMeasuringCoordinates(ByVal flagCoordinate As coordinate)
        If (myMeasuringForm IsNot Nothing AndAlso (Not myMeasuringForm.IsDisposed)) Then
            myMeasuringForm.updateCoordinates(flagCoordinate)
        End If
    End Sub
    Private Sub OSM_FlagMoved(coordinates As coordinate) Handles OSM.FlagMoved
        updateMeasuringCoordinates(coordinates)
    End Sub
    Private Sub mnuMeasurements_Click(sender As Object, e As EventArgs) Handles mnuMeasurements.Click
        Dim selectedPhoto As PhotoInfo = CType(mnuMarkerContext.Tag, PhotoInfo)

        If (selectedPhoto IsNot Nothing) Then
            ' The flag starts at calculateOffset(100, direction) from the photo's position, so it
            ' points along the direction the photo was taken. The GUID is kept for
            ' activateMeasuringTool.
            Dim measuringCoordinates As coordinate = selectedPhoto.getCoordinates().calculateOffset(100, selectedPhoto.getDirection())
            OSM.addMeasuringFlag(selectedPhoto.getCoordinates(), measuringCoordinates)
            currentMeasuringGUID = selectedPhoto.guid
            openMeasuringForm(selectedPhoto.getLocation(), measuringCoordinates)
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when the path does not match a photo on the map, for example when the viewer
    ''' returned an empty or unknown path.
    ''' </summary>
    Private Sub selectPhotoByPath(ByVal path As String)
        Dim photoToSelect As PhotoInfo = mapData.getPhotoByFilename(path)
        If (photoToSelect IsNot Nothing) Then
            selectInPhotoExplorer(photoToSelect)
        End If
    End Sub
    ''' <summary>
    ''' After the modal viewer closes, the photo last shown there is selected in the explorer list.
    ''' </summary>
    Private Sub runFullScreenViewer()
        If (mapData.count > 0) Then
            Using myFullScreenView As New frmFullScreenViewer(mapData.getPhotos)
                myFullScreenView.ShowDialog()
                selectPhotoByPath(myFullScreenView.lastViewedPhotoPath)
            End Using
        Else
            showMessage("Full-screen photo viewer cannot be initiated as there are currently no loaded photos.")
        End If
    End Sub
    Private Sub mnuFullScreenViewer_Click(sender As Object, e As EventArgs) Handles mnuFullScreenViewer.Click, tabFullScreen.Click
        runFullScreenViewer()
    End Sub
    Private Sub showHistoryLocations(locationList As List(Of dbEntry))
        OSM.showHistoryLocations(locationList)
    End Sub
    ''' <summary>
    ''' Reports True only while a history window exists and has not been disposed; the polygon and
    ''' selection launchers use this to refuse to run alongside it.
    ''' </summary>
    Public Function historyWindowIsActive() As Boolean
        Return (frmHistory IsNot Nothing) AndAlso (Not frmHistory.IsDisposed)
    End Function
    ''' <summary>
    ''' The list's Location is relative to its parent, so it is converted to screen coordinates,
    ''' which is what a top-level form's Top and Left use.
    ''' </summary>
    Private Sub setToPhotoExplorerLocation(ByVal ctrl As Control)
        ctrl.Top = lstPhotoExplorer.Parent.PointToScreen(lstPhotoExplorer.Location).Y
        ctrl.Left = lstPhotoExplorer.Parent.PointToScreen(lstPhotoExplorer.Location).X
    End Sub
    ''' <summary>
    ''' Single instance: a new history viewer is only built when none exists or the old one was
    ''' disposed. It receives a delegate for the map bounds and the shared photo database, and
    ''' reports locations back through showHistoryLocations.
    ''' </summary>
    Private Sub showHistoryForm()
        If (frmHistory Is Nothing OrElse frmHistory.IsDisposed) Then
            frmHistory = New frmHistoryViewer(frmHistoryViewer.userModes.MODE_FROM_PGE)
            With frmHistory
                .Owner = Me
                .GetVisibleMapBounds = AddressOf GetVisibleMapBounds
                .mPhotoDatabase = Me.mPhotoDatabase
            End With
            ' Set the location of the form
            setToPhotoExplorerLocation(frmHistory)
            AddHandler frmHistory.showHistoryLocations, AddressOf showHistoryLocations
            frmHistory.Show(Me)
        End If
    End Sub
    Private Function GetVisibleMapBounds() As (coordinate, coordinate)
        Return OSM.GetVisibleMapBounds()
    End Function
    ''' <summary>
    ''' Every map pan or zoom is forwarded to the history and track windows, but only to those that
    ''' are currently open.
    ''' </summary>
    Private Sub OSM_mapViewChanged() Handles OSM.mapViewChanged
        If (historyWindowIsActive()) Then frmHistory.requestMapChange()
        If (trackWindowIsActive()) Then frmTracks.signalMapViewChanged()
    End Sub
    ''' <summary>
    ''' loadedFromCmdLine is cleared before showing the photo so the photo is handled as an
    ''' interactive load.
    ''' </summary>
    Private Sub historyPhotoLoader(filename As String)
        loadedFromCmdLine = False
        showLocationOnMap(filename, False)
    End Sub
    Private Sub OSM_historyItemClicked(mEntry As dbEntry) Handles OSM.historyItemClicked
        ' The try block also covers building frmMarkerInfo from the file, so a file that cannot be
        ' read ends in a message instead of an unhandled exception.
        Try
            If (mEntry IsNot Nothing) Then
                Dim filename As String = mEntry.filename
                Using myMarker As New frmMarkerInfo(filename)
                    myMarker.canLoad = True
                    AddHandler myMarker.loadPhoto, AddressOf historyPhotoLoader
                    myMarker.ShowDialog()
                End Using
            End If
        Catch ex As Exception
            showMessage(String.Format("An error occured while reading the file: {0}", ex.Message))
        End Try
    End Sub
    Private Sub mnuHistoryViewer_Click(sender As Object, e As EventArgs) Handles mnuHistoryViewer.Click, tabHistory.Click
        If (isDatabaseEnabled()) Then
            showHistoryForm()
        End If
    End Sub
    Private Sub gotoHome()
        OSM.gotoHome()
    End Sub
    Private Sub HomeButtonHandler_Click(sender As Object, e As EventArgs) Handles tabHome.Click, nuGotoHome.Click
        gotoHome()
    End Sub
    Private Sub mnuCopyMapCenterCoordinates_Click(sender As Object, e As EventArgs) Handles mnuCopyMapCenterCoordinates.Click
        copyToClipboard(OSM.getCenterPosition().getAsString)
    End Sub
    Private Sub mnuZoomHere_Click(sender As Object, e As EventArgs) Handles mnuZoomHere.Click
        ' The context menu's Tag holds the coordinate where the map menu was opened; the map is
        ' centred there at zoom level 14.
        Dim myPoint As coordinate = CType(conMapOptions.Tag, coordinate)
        OSM.setCenterPosition(myPoint)
        OSM.setZoom(14)
    End Sub
    Private Sub mnuNavigateToPlaces_Click(sender As Object, e As EventArgs) Handles mnuNavigateToPlaces.Click
        navigateToPlaces("")
    End Sub
    ''' <summary>
    ''' Records the latest photo so the batch loaders can read it once more after their dialogs
    ''' close.
    ''' </summary>
    Private Sub add_photo_to_map(photoToLoad As PhotoInfo)
        lastPhotoAdded = photoToLoad
        bgSinglefileReader_singleFile_read(photoToLoad)
    End Sub
    ''' <summary>
    ''' Loads a whole folder through the extractor in map-loader mode. MapCanLoadItems is a lambda
    ''' that reads mapLoaderIsAvaiable on every call, so later changes to the field are seen by the
    ''' extractor. The file names already on the map are passed as its ignore list.
    ''' </summary>
    Private Sub runBatchForFolder(folder As String)
        Using myExtractor As New frmExtractorEngine(frmExtractorEngine.operatingModes.MAP_LOADER)
            mapLoaderIsAvaiable = True
            lastPhotoAdded = Nothing
            myExtractor.MapCanLoadItems = Function() mapLoaderIsAvaiable
            AddHandler myExtractor.add_photo_to_map, AddressOf add_photo_to_map
            myExtractor.ignoreFileNamesList = mapData.getAllFilenames()
            Me.Cursor = Cursors.Default
            myExtractor.engine = New BatchExtractorEngine(folder, True)
            myExtractor.engine.singleResultMode = False
            myExtractor.engine.startExtraction()
            ' quickLoaderEnabled is True only while the modal dialog runs; once it is False, the
            ' last added photo goes through the single-file reader again. lastPhotoAdded stays
            ' Nothing if the extractor added no photo.
            quickLoaderEnabled = True
            myExtractor.ShowDialog()
            quickLoaderEnabled = False
            bgSinglefileReader_singleFile_read(lastPhotoAdded)
            OSM.zoomAndCenterToMarkers()
            ' Afterwards the map is zoomed to fit all markers, and files without GPS data are
            ' offered for review.
            proposeOpenFailedFilesIfAny(myExtractor.getErrorResults())
        End Using
    End Sub
    ''' <summary>
    ''' A null or empty list asks nothing. Otherwise the batch extractor opens on the failed files,
    ''' with renaming and export to the main screen turned off.
    ''' </summary>
    Private Sub proposeOpenFailedFilesIfAny(failedFiles As List(Of PhotoInfo))
        If (failedFiles IsNot Nothing AndAlso failedFiles.Count > 0) Then
            If (askYesNoQuestion(String.Format("{0} files don't have valid GPS coordinates. Do you want to view them in the Batch Extractor?", failedFiles.Count), "Files Failed")) Then
                Using failedFileManager As New frmBatchExtractor(failedFiles)
                    failedFileManager.canUseRenamer = False
                    failedFileManager.canExportMainScreen = False
                    failedFileManager.ShowDialog()
                End Using
            End If
        End If
    End Sub
    Private Sub runBatchForFileList(fileList As List(Of String))
        ' Holding Ctrl while the drop is processed opens the interactive batch extractor instead
        ' of loading straight to the map.
        If (My.Computer.Keyboard.CtrlKeyDown) Then
            ' The batch extractor takes file names only, so dropped folders are expanded first.
            Using myBatchExtractor As New frmBatchExtractor(Tools.getCompleteFileList(fileList.ToArray))
                myBatchExtractor.canUseRenamer = True
                myBatchExtractor.canExportMainScreen = True
                AddHandler myBatchExtractor.loadPhotoLoader, AddressOf add_photo_to_map
                ' The extractor switches the quick loader on and off itself through this event,
                ' instead of it being set around ShowDialog as in the other branch.
                AddHandler myBatchExtractor.quickLoaderRequest, Sub(enabled As Boolean)
                                                                    quickLoaderEnabled = enabled
                                                                End Sub
                myBatchExtractor.MapCanLoadItems = Function() mapLoaderIsAvaiable
                myBatchExtractor.ShowDialog()
            End Using
        Else
            ' Same map-loader sequence as runBatchForFolder but fed with the dropped list.
            ' mapLoaderIsAvaiable is read as it currently stands, and the map is not zoomed to the
            ' markers afterwards.
            Using myExtractor As New frmExtractorEngine(frmExtractorEngine.operatingModes.MAP_LOADER)
                lastPhotoAdded = Nothing
                AddHandler myExtractor.add_photo_to_map, AddressOf add_photo_to_map
                myExtractor.MapCanLoadItems = Function() mapLoaderIsAvaiable
                myExtractor.ignoreFileNamesList = mapData.getAllFilenames()
                Me.Cursor = Cursors.Default
                myExtractor.engine = New BatchExtractorEngine(fileList)
                myExtractor.engine.singleResultMode = False
                myExtractor.engine.startExtraction()
                quickLoaderEnabled = True
                myExtractor.ShowDialog()
                quickLoaderEnabled = False
                bgSinglefileReader_singleFile_read(lastPhotoAdded)
                proposeOpenFailedFilesIfAny(myExtractor.getErrorResults())
            End Using
        End If
    End Sub
    ''' <summary>
    ''' The timer is switched off first so the tick fires only once per drop; the modal loader then
    ''' opens after the DragDrop handler has already returned.
    ''' </summary>
    Private Sub dragDropDelayer_Tick(sender As Object, e As EventArgs) Handles dragDropDelayer.Tick
        dragDropDelayer.Enabled = False
        runBatchForFileList(filesOrPaths.ToList)
    End Sub
    Private Sub mnuSaveToGoogleEarth_Click(sender As Object, e As EventArgs) Handles mnuSaveToGoogleEarth.Click
        Dim myExporter As Exporter = getEngine()
        Dim destinationFile As String = String.Empty
        ' The GPS decoder is switched off on this exporter before the KML export runs.
        myExporter.enableGpsDecoder = False
        myExporter.doExport(Exporter.ExportType.EXPORT_KML)
    End Sub
    Private Sub mnuMarkerContext_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mnuMarkerContext.Opening
        Dim selectedPhoto As PhotoInfo = CType(mnuMarkerContext.Tag, PhotoInfo)
        ' The Tag holds the photo whose marker was right-clicked, so the sun-position check mark
        ' reflects that photo.
        mnuShowSunPosition.Checked = OSM.isSunPosition(selectedPhoto)
    End Sub
    Private Sub mnuSearchSameSpot_Click(sender As Object, e As EventArgs) Handles mnuSearchSameSpot.Click
        If (isDatabaseEnabled() AndAlso mnuMarkerContext.Tag IsNot Nothing) Then
            Dim selectedPhoto As PhotoInfo = CType(mnuMarkerContext.Tag, PhotoInfo)
            ' Missing latitude or longitude become 0 through GetValueOrDefault.
            showDatabaseWindow(selectedPhoto.latitude.GetValueOrDefault(), selectedPhoto.longitude.GetValueOrDefault(), True)
        End If
    End Sub
    Private Sub tabSearchDB_Click(sender As Object, e As EventArgs) Handles tabSearchDB.Click
    End Sub
    Private Sub mnuPhotoStatistics_Click(sender As Object, e As EventArgs) Handles mnuPhotoStatistics.Click
        Using myStatistics As New frmPhotoStatistics(mapData.getPhotos)
            myStatistics.ShowDialog()
        End Using
    End Sub
    Private Sub mnuView_DropDownOpening(sender As Object, e As EventArgs) Handles mnuView.DropDownOpening
        ' Photo-dependent View items are enabled only while at least one photo is on the map.
        Dim allOK = mapData.count > 0
        mnuMarker.Enabled = allOK
        mnuTracks.Enabled = allOK
        mnuPhotoTimeLine2.Enabled = allOK
        mnuPhotoStatistics.Enabled = allOK
        MapElementsToolStripMenuItem.Enabled = allOK
        mnuCurrentPhoto.Enabled = allOK
    End Sub
    ''' <summary>
    ''' The input is tried in order: "home" in any letter case, then a coordinate pair parsed by
    ''' tryConverseDual, then a place-name search. The box is cleared only in the first two cases,
    ''' so a searched name stays visible.
    ''' </summary>
    Private Sub runFindPlaceFromGUI()
        Dim placeToFind As String = inpFindCity.Text.Trim()
        If (placeToFind.ToUpper = "HOME") Then
            inpFindCity.Text = ""
            OSM.gotoHome()
            Return
        End If
        Dim latitude As Double
        Dim longitude As Double

        If (coordinate.tryConverseDual(placeToFind, latitude, longitude)) Then
            Dim foundedPoint As coordinate = New coordinate(latitude, longitude)
            OSM.setCenterPosition(foundedPoint)
            inpFindCity.Text = ""
        Else
            navigateToPlaces(inpFindCity.Text.Trim())
        End If
    End Sub
    Private Sub tabFind_Click(sender As Object, e As EventArgs) Handles tabFind.Click
        runFindPlaceFromGUI()
    End Sub
    Private Sub inpFindCity_KeyDown(sender As Object, e As KeyEventArgs) Handles inpFindCity.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                runFindPlaceFromGUI()
            Case Keys.Delete
                ' Delete clears the whole box, not only the character at the cursor.
                inpFindCity.Text = ""
        End Select
    End Sub
    Private Sub ContactMeToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        If (Not OpenEmail("author@mail.example", "Question about photo GPS Extract", "")) Then
            MsgBox("You can contact me by sending an E-mail to author@mail.example", vbOKOnly + vbInformation, "Contact author")
        End If
    End Sub
    Private Sub Form1_DragDrop(sender As Object, e As DragEventArgs) Handles MyBase.DragDrop
        ' Only file-drop data is handled. A single item is shown at once when it is a .jpg or
        ' .jpeg file (case-insensitive); a single folder or several items are stored in the field
        ' and handed to dragDropDelayer. A single path that is neither a file nor a folder is
        ' ignored.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim filesOrPaths As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            Dim amountOfFiles = filesOrPaths.Count
            Select Case amountOfFiles
                Case 0
                    Exit Sub
                Case 1
                    ' if a file was dropped, decode it and show it on the map
                    If (File.Exists(filesOrPaths(0))) Then
                        If ((Path.GetExtension(filesOrPaths(0)).ToLower = ".jpg") OrElse Path.GetExtension(filesOrPaths(0)).ToLower = ".jpeg") Then
                            showLocationOnMap(filesOrPaths(0), False)
                        Else
                            showMessage("Invalid file extension!")
                        End If
                    ElseIf (Directory.Exists(filesOrPaths(0))) Then
                        ' Me. is needed because the local array shadows the field of the same
                        ' name.
                        Me.filesOrPaths = filesOrPaths.ToList()
                        dragDropDelayer.Enabled = True
                    End If
                Case Else
                    Me.filesOrPaths = filesOrPaths.ToList()
                    dragDropDelayer.Enabled = True
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Any download failure is swallowed and leaves an empty string as
    ''' the result, which the completion handler then rejects by its length.
    ''' </summary>
    Private Sub bgUpdateChecker_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgUpdateChecker.DoWork
        Dim latestVersion As String = ""
        Try
            Using wClient As New System.Net.WebClient()
                latestVersion = wClient.DownloadString(My.Settings.updateCheckUrl)
            End Using
        Catch
            Debug.print("Error while downloading the latest version!")
        End Try
        e.Result = latestVersion
    End Sub
    ''' <summary>
    ''' Parses an eight-digit yyyyMMdd stamp using the invariant culture. When parsing fails it
    ''' returns Nothing, which for Date is the smallest value and so is never greater than another
    ''' Date.
    ''' </summary>
    Public Function DecodeStringToDate(ByVal input As String) As Date
        Try
            Return Date.ParseExact(input, "yyyyMMdd", CultureInfo.InvariantCulture)
        Catch ex As FormatException
            Return Nothing
        End Try
    End Function

    Private Sub mnuGoTodownloadPage_Click(sender As Object, e As EventArgs) Handles mnuGoTodownloadPage.Click
        openURL(My.Settings.updateDownloadUrl)
    End Sub
    Private Sub mnuSetAsHomeLocation_Click(sender As Object, e As EventArgs) Handles mnuSetAsHomeLocation.Click
        ' conMapOptions.Tag is converted by getCoordinateFromObject; only the in-memory settings
        ' change here.
        Dim centerCoordinates = getCoordinateFromObject(conMapOptions.Tag)
        My.Settings.homeLatitude = centerCoordinates.latitude
        My.Settings.homeLongitude = centerCoordinates.longitude
    End Sub

    Private Sub bgUpdateChecker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgUpdateChecker.RunWorkerCompleted
        Dim latestVersion As String = e.Result
        ' Only a reply of exactly eight characters counts as a version stamp; an empty or longer
        ' reply skips the check, and the last-check time is not saved in that case.
        If (latestVersion.Length = 8) Then
            My.Settings.lastUpdateCheck = Date.Now()
            ' mnuUpdatesAreAvailable stays visible even if the user declines; declining also
            ' offers to turn automatic checks off. Settings are saved once at the end for both
            ' branches.
            If (DecodeStringToDate(latestVersion) > currentVersion) Then
                mnuUpdatesAreAvailable.Visible = True
                Dim answer = askYesNoQuestion("There is a new version of the program available. Do you want to visit the website now?", "New version available")
                If (answer) Then
                    openURL(My.Settings.updateDownloadUrl)
                ElseIf (askYesNoQuestion("Do you want to disable the update checker?", "Disable update checker")) Then
                    My.Settings.autoUpdates = False
                End If
            End If
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' Clears the shared point list, removes the overlay, sends a count of 0 (which in selection
    ''' mode also empties the result lists) and gives focus back to the main window.
    ''' </summary>
    Private Sub polygonReset()
        myPolygon.Clear()
        OSM.drawPolygon(Nothing)
        sendPolygonCount(0)
        Activate()
    End Sub
    ''' <summary>
    ''' Called from the polygon window's checkPolygon event; the measuring tool is closed before the
    ''' database polygon search opens.
    ''' </summary>
    Public Sub checkPolygon()
        closeMeasuringForm()
        showDatabasePolygonWindow(myPolygon)
    End Sub
    ''' <summary>
    ''' The count is sent even when CreatePolygon returns Nothing; in that case the overlay already
    ''' on the map is left as it is.
    ''' </summary>
    Private Sub refreshPolygon()
        Dim myPoly As GMapPolygon = CreatePolygon(myPolygon)
        sendPolygonCount(myPolygon.Count)
        If (myPoly IsNot Nothing) Then
            OSM.drawPolygon(myPoly)
        End If
    End Sub
    ''' <summary>
    ''' Each map click while drawing appends one vertex, so the overlay and the counter grow one
    ''' point at a time.
    ''' </summary>
    Public Sub addPolygonLine(ByVal coordinate As coordinate)
        myPolygon.Add(coordinate)
        refreshPolygon()
    End Sub

    ''' <summary>
    ''' Renders the polygon as a red outline on a white bitmap sized to the picture box; fewer than
    ''' three points throw. X maps longitude across the width and Y maps latitude downwards, so
    ''' north is at the top.
    ''' </summary>
    Public Sub CreateAndDrawPolygon(coordinates As List(Of coordinate), pictureBox As PictureBox)
        If coordinates Is Nothing OrElse coordinates.Count < 3 Then
            Throw New ArgumentException("At least three coordinates are required.")
        End If

        ' Extract and scale coordinates for display
        Dim minLongitude = coordinates.Min(Function(p) p.longitude)
        Dim maxLongitude = coordinates.Max(Function(p) p.longitude)
        Dim minLatitude = coordinates.Min(Function(p) p.latitude)
        Dim maxLatitude = coordinates.Max(Function(p) p.latitude)

        ' Example: width 200 and longitudes 10 to 12 give scaleX 100, so longitude 11 lands at x
        ' 100. When every point has the same longitude the scale is 0 and all points get x 0,
        ' which avoids dividing by zero.
        Dim scaleX = If(maxLongitude = minLongitude, 0, pictureBox.Width / (maxLongitude - minLongitude))
        Dim scaleY = If(maxLatitude = minLatitude, 0, pictureBox.Height / (maxLatitude - minLatitude))

        ' (maxLatitude - latitude) flips the axis: the northernmost point gets y 0 and the
        ' southernmost gets the full height.
        Dim scaledPoints = coordinates.Select(Function(p) New PointF(
        CSng((p.longitude - minLongitude) * scaleX),
        CSng((maxLatitude - p.latitude) * scaleY))).ToArray()

        ' Create a Bitmap for drawing
        Dim bitmap As New Bitmap(pictureBox.Width, pictureBox.Height)
        Using g As Graphics = Graphics.FromImage(bitmap)
            g.Clear(Color.White)
            g.DrawPolygon(Pens.Red, scaledPoints)
        End Using

        ' Display the drawn polygon in the PictureBox
        pictureBox.Image = bitmap
    End Sub

    ''' <summary>
    ''' Sorts every photo on the map into inside or outside lists with IsPointInPolygon. With fewer
    ''' than three vertices both lists stay empty and the first argument tells the window that there
    ''' is no valid selection.
    ''' </summary>
    Private Sub checkPolygonContents()
        Dim insidePolygon As New List(Of PhotoInfo)
        Dim outsidePolygon As New List(Of PhotoInfo)

        If (myPolygon.Count >= 3) Then
            For Each photo In mapData.getPhotos()
                If (coordinate.IsPointInPolygon(photo.getCoordinates, myPolygon)) Then
                    insidePolygon.Add(photo)
                Else
                    outsidePolygon.Add(photo)
                End If
            Next
        End If
        polygonProcessor.setSelectionResults(myPolygon.Count >= 3, insidePolygon, outsidePolygon)
    End Sub
    ''' <summary>
    ''' Only reaches the polygon window when it is open. In selection mode, every count change also
    ''' recomputes which photos are inside the shape, so checkPolygonContents is never called
    ''' without this null check.
    ''' </summary>
    Private Sub sendPolygonCount(ByVal counter As Integer)
        If (polygonProcessor IsNot Nothing AndAlso (Not polygonProcessor.IsDisposed)) Then
            polygonProcessor.setPolygonCounterTo(counter)
            If (polygonProcessor.selectionModeEnabled()) Then
                checkPolygonContents()
            End If
        End If
    End Sub
    ''' <summary>
    ''' True whenever a polygon window is open, whether it is in drawing or selection mode.
    ''' </summary>
    Private Function polygonDrawingModeIsEnabled() As Boolean
        Return (polygonProcessor IsNot Nothing) AndAlso (Not polygonProcessor.IsDisposed)
    End Function
    Private Sub tabPolygon_Click(sender As Object, e As EventArgs) Handles tabPolygon.Click
        launchPolygonTool()
    End Sub
    ''' <summary>
    ''' Copies the incoming list, so later changes to the caller's list do not alter myPolygon; then
    ''' redraws and zooms the map to the new shape.
    ''' </summary>
    Private Sub pushPolygon(coordinates As List(Of coordinate))
        myPolygon = New List(Of coordinate)(coordinates)
        refreshPolygon()
        OSM.ZoomToCoordinates(myPolygon)
    End Sub
    ''' <summary>
    ''' Returns the live list rather than a copy, so the polygon window always sees the current
    ''' points.
    ''' </summary>
    Private Function getPolygonCoordinates() As List(Of coordinate)
        Return myPolygon
    End Function
    ''' <summary>
    ''' Requires no active history tool and an enabled database. An open drawing window is kept as
    ''' is, while an open selection window is closed and replaced by a drawing window. The measuring
    ''' tool is always closed before the new window is wired and shown.
    ''' </summary>
    Private Sub launchPolygonTool()
        If (ensureHistoryToolIsNotActive() AndAlso isDatabaseEnabled()) Then
            If (polygonDrawingModeIsEnabled()) Then
                If (Not polygonProcessor.selectionModeEnabled()) Then
                    Exit Sub
                Else
                    closePolygonForm()
                End If
            End If

            closeMeasuringForm()
            If (polygonProcessor Is Nothing OrElse polygonProcessor.IsDisposed) Then
                polygonProcessor = New frmPolygon
                useFilteredPolygonMode = False
                polygonProcessor.getPolygonCoordinates = AddressOf getPolygonCoordinates
                AddHandler polygonProcessor.pushPolygon, AddressOf pushPolygon
                AddHandler polygonProcessor.setSmartPolygonMode, Sub(active As Boolean)
                                                                     useFilteredPolygonMode = active
                                                                 End Sub
                AddHandler polygonProcessor.checkPolygon, AddressOf checkPolygon
                AddHandler polygonProcessor.requestPolygonReset, AddressOf polygonReset
                AddHandler polygonProcessor.passFocusToMainForm, Sub()
                                                                     Activate()
                                                                 End Sub
                AddHandler polygonProcessor.FormClosing, AddressOf polygonFormClosed
                polygonProcessor.Show(Me)
                Activate()
            End If
        End If
    End Sub
    Private Sub mnuActivatePolygonSearch_Click(sender As Object, e As EventArgs) Handles mnuActivatePolygonSearch.Click
        launchPolygonTool()
    End Sub
    Private Sub closePhotos(photosToClose As List(Of PhotoInfo))
        For Each photo In photosToClose
            closePhoto(photo, False, False)
        Next
    End Sub
    ''' <summary>
    ''' Mirror of launchPolygonTool for selection mode: an open selection window is kept, an open
    ''' drawing window is replaced. Unlike the drawing tool, it does not need the database but does
    ''' wire requestClosePhotos.
    ''' </summary>
    Private Sub launchSelectByPolygonTool()
        If (polygonDrawingModeIsEnabled()) Then
            If (polygonProcessor.selectionModeEnabled()) Then
                Exit Sub
            Else
                closePolygonForm()
            End If
        End If
        If (polygonDrawingModeIsEnabled() = False AndAlso ensureHistoryToolIsNotActive()) Then
            closeMeasuringForm()
            If (polygonProcessor Is Nothing OrElse polygonProcessor.IsDisposed) Then
                polygonProcessor = New frmPolygon
                ' Selection mode and empty results are set before Show, so the window opens
                ' without a stale selection.
                polygonProcessor.selectionMode(True)
                polygonProcessor.setSelectionResults(False, New List(Of PhotoInfo), New List(Of PhotoInfo))
                useFilteredPolygonMode = False
                AddHandler polygonProcessor.setSmartPolygonMode, Sub(active As Boolean)
                                                                     useFilteredPolygonMode = active
                                                                 End Sub
                polygonProcessor.getPolygonCoordinates = AddressOf getPolygonCoordinates
                AddHandler polygonProcessor.pushPolygon, AddressOf pushPolygon
                AddHandler polygonProcessor.requestClosePhotos, AddressOf closePhotos
                AddHandler polygonProcessor.checkPolygon, AddressOf checkPolygon
                AddHandler polygonProcessor.requestPolygonReset, AddressOf polygonReset
                AddHandler polygonProcessor.passFocusToMainForm, Sub()
                                                                     Activate()
                                                                 End Sub
                AddHandler polygonProcessor.FormClosing, AddressOf polygonFormClosed
                polygonProcessor.Show(Me)
                Activate()
            End If
        End If
    End Sub
    Private Sub runShapeSelectionTool()
        If (mapData.getPhotos().Count > 0) Then
            launchSelectByPolygonTool()
        Else
            showMessage("There are currently no photos displayed on the map")
        End If
    End Sub
    Private Sub tabPolygonSelection_Click(sender As Object, e As EventArgs) Handles tabPolygonSelection.Click
        runShapeSelectionTool()
    End Sub
    ''' <summary>
    ''' Returns True when no measuring window is open; SelectionModeIsAllowed relies on that
    ''' meaning.
    ''' </summary>
    Private Function measuringModeIsEnabled() As Boolean
        Return (myMeasuringForm Is Nothing OrElse myMeasuringForm.IsDisposed)
    End Function
    ''' <summary>
    ''' Mouse selection is allowed only when the history, polygon and measuring windows are all
    ''' closed.
    ''' </summary>
    Private Function SelectionModeIsAllowed() As Boolean
        Dim historyCheck As Boolean = Not historyWindowIsActive()
        Dim polygonCheck As Boolean = Not polygonDrawingModeIsEnabled()
        Dim measuringCheck As Boolean = measuringModeIsEnabled()
        Return If(historyCheck AndAlso polygonCheck AndAlso measuringCheck, True, False)
    End Function
    Private Sub runMouseSelectionTool()
        If (mapData.getPhotos().Count > 0) Then
            If (SelectionModeIsAllowed()) Then
                OSM.setSelectionMode(True)
            Else
                showMessage("The selection mode cannot be activate because there are already other active tools.")
            End If
        Else
            showMessage("There are currently no photos displayed on the map")
        End If
    End Sub
    Private Sub tabSelectionMode_Click(sender As Object, e As EventArgs) Handles tabSelectionMode.Click
        runMouseSelectionTool()
    End Sub

    Private Sub mnuSelectByPolygon_Click(sender As Object, e As EventArgs) Handles mnuSelectByPolygon.Click
        runShapeSelectionTool()
    End Sub

    Private Sub mnuSelectPhotosByMouse_Click(sender As Object, e As EventArgs) Handles mnuSelectPhotosByMouse.Click
        runMouseSelectionTool()
    End Sub
    ''' <summary>
    ''' The dragged rectangle is stored as a four-point polygon so that the same inside/outside test
    ''' as for drawn shapes applies.
    ''' </summary>
    Private Sub OSM_selectionDrawn(topLeft As coordinate, topRight As coordinate, bottomRight As coordinate, bottomLeft As coordinate) Handles OSM.selectionDrawn
        ' Simulate that a rectangle was drawn on the screen
        myPolygon.Clear()
        ' The coordinates are stored clockwise.
        ' top left corner of the screen, it's the northwest.
        myPolygon.Add(topLeft)
        ' top right corner of the screen, it's the northeast.
        myPolygon.Add(topRight)
        ' bottom right corner of the screen, it's the southeast.
        myPolygon.Add(bottomRight)
        ' bottom left corner of the screen, it's the southwest.
        myPolygon.Add(bottomLeft)
        ' A selection window is only created and wired when none is open. If one is already open,
        ' the four corners replace myPolygon but nothing is redrawn or counted here.
        If (polygonProcessor Is Nothing OrElse polygonProcessor.IsDisposed) Then
            polygonProcessor = New frmPolygon
            polygonProcessor.selectionMode(True)
            polygonProcessor.setSelectionResults(False, New List(Of PhotoInfo), New List(Of PhotoInfo))
            useFilteredPolygonMode = False
            AddHandler polygonProcessor.setSmartPolygonMode, Sub(active As Boolean)
                                                                 useFilteredPolygonMode = active
                                                             End Sub
            polygonProcessor.getPolygonCoordinates = AddressOf getPolygonCoordinates
            AddHandler polygonProcessor.pushPolygon, AddressOf pushPolygon
            AddHandler polygonProcessor.requestClosePhotos, AddressOf closePhotos
            AddHandler polygonProcessor.checkPolygon, AddressOf checkPolygon
            AddHandler polygonProcessor.requestPolygonReset, AddressOf polygonReset
            AddHandler polygonProcessor.passFocusToMainForm, Sub()
                                                                 Activate()
                                                             End Sub
            AddHandler polygonProcessor.FormClosing, AddressOf polygonFormClosed
            polygonProcessor.Show(Me)

            ' The count is sent after Show, so the new window gets its first inside/outside
            ' results straight away.
            Dim myPoly As GMapPolygon = CreatePolygon(myPolygon)
            sendPolygonCount(myPolygon.Count)
            If (myPoly IsNot Nothing) Then
                OSM.drawPolygon(myPoly)
            End If
            Activate()
        End If
    End Sub
    Private Sub mnuGoogle_DropDownOpening(sender As Object, e As EventArgs) Handles mnuGoogle.DropDownOpening
        setCheckedGoogleMaps()
    End Sub
    Private Sub mnuListOfFolders_Click(sender As Object, e As EventArgs) Handles mnuListOfFolders.Click
        showListOfFolders()
    End Sub
    ''' <summary>
    ''' Mouse selection mode is switched off whenever the main window loses focus.
    ''' </summary>
    Private Sub frmMain_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        OSM.setSelectionMode(False)
    End Sub
    Private Sub OKToolStripMenuItem_Click(sender As Object, e As EventArgs)
        gpxDatabase.WritePhotoInfoListToDatabase(mapData.getPhotos())
    End Sub
    Private Sub tabOpenPhotoDatabase_Click(sender As Object, e As EventArgs) Handles tabOpenPhotoDatabase.Click
        runOpenDatabase()
    End Sub
    Private Sub showListOfFolders()
        If (mapData.count > 0) Then
            Dim allPhotos = mapData.getPhotos()
            ' Each photo's full file name is passed, one entry per photo with duplicates kept,
            ' rather than a list of folder paths.
            Dim folders As List(Of String) = allPhotos.Select(Function(result) result.FileName).ToList()
            Using myFolderList As New frmUniqueFolders(folders)
                myFolderList.ShowDialog()
            End Using
        Else
            showMessage("There are currently no photos loaded")
        End If
    End Sub
End Class
