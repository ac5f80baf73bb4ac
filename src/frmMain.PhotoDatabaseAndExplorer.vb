' Connects the main form to the photo database and the photo explorer list, and drives the photo
' timeline and the measuring dialogs. Database features pass through isDatabaseEnabled and
' ensureHistoryToolIsNotActive before any modal window opens. Each database dialog gets the shared
' mPhotoDatabase and map callbacks, and the map overlays are cleared once the dialog closes. The
' explorer is a virtual ListView filled from mapData on demand, with thumbnails loaded on
' background threads and handed back to the UI thread. Its image indices are kept in
' activeThumbnails, and duplicate loads are blocked through pendingThumbnailRequests.
Imports System.IO
Imports PGE.Debug
Imports PGE.Utilities

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Returns True only when the database is switched on in settings, has a non-empty root and
    ''' reports itself ready. If it is configured but not ready, the user is told to wait. If it is
    ''' not configured, the user is offered the settings page. Both of those paths return False.
    ''' </summary>
    Private Function isDatabaseEnabled() As Boolean

        If My.Settings.databaseEnable = True AndAlso My.Settings.photodatabase_root <> String.Empty Then
            If mPhotoDatabase.isDatabaseReady() Then
                Return True
            Else
                MessageBox.Show("The Photo Database is not fully loaded from the disc yet. Please wait a few moment.", "Database not ready", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            If MsgBox("Unable to use this feature: The photo database is currently not configured. Do you want to configure it now? ", MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Database not configured") = MsgBoxResult.Yes Then
                Me.showSettings("Photo Database")
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns False and shows a message while the history timeline viewer is open, so callers can
    ''' chain it with AndAlso before opening other tools.
    ''' </summary>
    Private Function ensureHistoryToolIsNotActive() As Boolean
        If Me.historyWindowIsActive() = True Then
            showMessage("The history timeline viewer is already active. Please close that tool first.")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The history check runs first, so AndAlso skips the database prompts entirely while the
    ''' timeline viewer is open. The search is centred on the current map centre.
    ''' </summary>
    Private Sub launchDatabaseRadiusSearch()
        If ensureHistoryToolIsNotActive() AndAlso Me.isDatabaseEnabled Then
            closeMeasuringForm()
            showDatabaseWindow(OSM.getCenterPosition.latitude, OSM.getCenterPosition.longitude)
        End If
    End Sub

    Private Sub mnuSearchDatabase_Click(sender As Object, e As EventArgs) Handles mnuSearchDatabase.Click, tabSearchDB.Click
        launchDatabaseRadiusSearch()
    End Sub

    ''' <summary>
    ''' Answering Yes opens the importer modally. No and Cancel (Cancel is the default button) just
    ''' close the prompt.
    ''' </summary>
    Private Sub showMessageNoDatabase()
        If MessageBox.Show("There are currently no items in the database. Execute an update of the database first. Do you want to launch an update now?", "Database Empty", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3) = Windows.Forms.DialogResult.Yes Then
            loadDatabaseImporter()
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels the staleness prompt. Every other path, including
    ''' the folder-watcher path and Yes or No on the staleness prompt, returns True, so callers can
    ''' go on.
    ''' </summary>
    Private Function checkDatabaseAge() As Boolean

        ' A pending change signal from the folder watcher takes priority, and the age check is
        ' skipped for this call.
        If mPhotoDatabase.newFilesDetected() Then
            ' no need to scan for date: a signal came from the folder watcher. Relaunch the scanner
            If MsgBox("Photo GPS Extract detected changes in your photo folder. Do you want to update the database first?", MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Update database?") = MsgBoxResult.Yes Then
                loadDatabaseImporter()
            End If
            Return True
        End If

        Dim lastScan As System.DateTime = My.Settings.photodatabase_last_scan
        If My.Settings.monitorLastDatabaseScan Then
            ' Age is measured in whole days from the stored scan time. For example, a scan 10 days
            ' and 5 hours ago gives dif.Days = 10, which is then compared with MAX_DATABASE_AGE.
            Dim dif As TimeSpan = New TimeSpan(Date.Now.Ticks - lastScan.Ticks)
            If dif.Days > MAX_DATABASE_AGE Then
                Select Case MsgBox("Your photo database was not indexed in the last 7 days. Do you want to update the database now?", MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Indexing required")
                    Case MsgBoxResult.Yes
                        loadDatabaseImporter()
                        Return True
                    Case MsgBoxResult.No
                        Return True
                    Case MsgBoxResult.Cancel
                        Return False
                End Select
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Public entry point used by child dialogs to open a file on the map, passing False as the
    ''' second argument to showLocationOnMap.
    ''' </summary>
    Public Sub externalLoadFileRequestHandler(filename As String)
        showLocationOnMap(filename, False)
    End Sub

    ''' <summary>
    ''' A radius of zero or less is treated as a request to remove the search circle rather than to
    ''' draw one.
    ''' </summary>
    Private Sub updateRadiusHandler(center As coordinate, radius As Double, requestMapResize As Boolean)
        If radius > 0 Then
            OSM.setDatabaseSearchRadius(center, radius, requestMapResize)
        Else
            OSM.removeDatabaseSearchRadius()
        End If
    End Sub


    Private Sub showFlagAtLocation(center As coordinate)
        OSM.showFlagAtLocation(center)
    End Sub

    ''' <summary>
    ''' Show the database search window
    ''' </summary>
    Private Sub showDatabasePolygonWindow(ByVal polygonPoints As List(Of coordinate))
        ' Unlike showDatabaseWindow, this does not consult the database-enabled setting, only
        ' readiness.
        If mPhotoDatabase.isDatabaseReady = False Then
            MessageBox.Show("The Photo Database is not fully loaded from the disc yet. Please wait a few moment.", "Database not ready", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' and the search window as a window
        Using mSearchWindow As frmDatabase = New frmDatabase
            mSearchWindow.MapCanLoadItems = Function() mapLoaderIsAvaiable
            With mSearchWindow
                Dim originalMapSize As Double = OSM.getLargestMapSize()
                .activateClutterMap = AddressOf OSM.activateClutterMap
                .getMapWidth = AddressOf OSM.getMapWidth
                .usePolygonMode = True
                .polygonPoints = polygonPoints
                setToPhotoExplorerLocation(mSearchWindow)
                .calledFromMainContextMenu = True
                .mPhotoDatabase = mPhotoDatabase
                ' Handlers are attached to this dialog instance only. The Using block disposes the
                ' form after ShowDialog returns.
                AddHandler mSearchWindow.updateRadiusHandler, AddressOf updateRadiusHandler
                AddHandler mSearchWindow.showFlagAtLocation, AddressOf showFlagAtLocation
                AddHandler mSearchWindow.loadPhotoLoader, AddressOf add_photo_to_map
                AddHandler mSearchWindow.requestShowLocationOnMap, AddressOf externalLoadFileRequestHandler
                AddHandler mSearchWindow.quickLoaderRequest, Sub(enabled As Boolean)
                                                                 quickLoaderEnabled = enabled
                                                             End Sub
                .ShowDialog()
                ' Once the modal dialog closes, the radius circle, flag and clutter map it may
                ' have placed on the map are cleared.
                OSM.removeDatabaseSearchRadius()
                OSM.showFlagAtLocation(Nothing)
                OSM.activateClutterMap(Nothing)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Show the database search window
    ''' </summary>
    Private Sub showDatabaseWindow(latitude As Double, longitude As Double, Optional exactSpot As Boolean = False)

        ' Callers such as launchDatabaseRadiusSearch have already checked the settings, so only
        ' readiness is checked here.
        If mPhotoDatabase.isDatabaseReady = False Then
            MessageBox.Show("The Photo Database is not fully loaded from the disc yet. Please wait a few moment.", "Database not ready", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' and the search window as a window
        Using mSearchWindow As frmDatabase = New frmDatabase
            With mSearchWindow
                .MapCanLoadItems = Function() mapLoaderIsAvaiable
                Dim originalMapSize As Double = OSM.getLargestMapSize()
                Debug.print("Smallest size of the map is {0} km. We resize it to {1}", originalMapSize, originalMapSize * 0.7)
                .activateClutterMap = AddressOf OSM.activateClutterMap
                .getMapWidth = AddressOf OSM.getMapWidth
                If exactSpot = True Then
                    ' exactSpot zooms to a fixed 0.05 km instead of a radius derived from the map
                    ' size.
                    .defaultZoomKM = 0.05
                Else
                    ' Search radius is half of 70% of the larger map dimension, rounded to 0.1
                    ' km. For example, a 10 km map gives 0.5 * 10 * 0.7 = 3.5 km.
                    .defaultZoomKM = Math.Round(0.5 * originalMapSize * 0.7, 1)
                End If
                setToPhotoExplorerLocation(mSearchWindow)
                .calledFromMainContextMenu = True
                .defaultCoordinates = New coordinate(latitude, longitude)
                .mPhotoDatabase = mPhotoDatabase
                AddHandler mSearchWindow.updateRadiusHandler, AddressOf updateRadiusHandler
                AddHandler mSearchWindow.showFlagAtLocation, AddressOf showFlagAtLocation
                AddHandler mSearchWindow.loadPhotoLoader, AddressOf add_photo_to_map
                AddHandler mSearchWindow.requestShowLocationOnMap, AddressOf externalLoadFileRequestHandler
                AddHandler mSearchWindow.quickLoaderRequest, Sub(enabled As Boolean)
                                                                 quickLoaderEnabled = enabled
                                                             End Sub
                ' databaseWindowIsLoaded is True only for the lifetime of the modal dialog, so
                ' other code on the form can tell the search window is open.
                databaseWindowIsLoaded = True
                .ShowDialog()
                databaseWindowIsLoaded = False
                ' The same overlay cleanup as the polygon window, so neither dialog leaves its
                ' circle, flag or clutter map on the map.
                OSM.removeDatabaseSearchRadius()
                OSM.showFlagAtLocation(Nothing)
                OSM.activateClutterMap(Nothing)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Runs the importer modally against the shared database instance.
    ''' </summary>
    Private Sub loadDatabaseImporter()
        Using frmScanDatabase As New frmDatabaseImporter
            frmScanDatabase.mPhotoDatabase = mPhotoDatabase
            frmScanDatabase.ShowDialog()
            ' The importer's reference to the shared database is dropped before the form is
            ' disposed.
            frmScanDatabase.mPhotoDatabase = Nothing
        End Using

    End Sub

    ''' <summary>
    ''' The same guard chain as the radius search: history viewer closed first, then database
    ''' enabled and ready.
    ''' </summary>
    Private Sub cmdUpdateDatabaseNow_Click(sender As Object, e As EventArgs) Handles cmdUpdateDatabaseNow.Click
        If ensureHistoryToolIsNotActive() AndAlso Me.isDatabaseEnabled Then
            loadDatabaseImporter()
        End If
    End Sub

    ''' <summary>
    ''' Picks a day offset from 1 January 2000. The offset is a random value in [0, DaysBack) plus
    ''' the current millisecond (0 to 999). For example, with DaysBack = 9000 the offset can range
    ''' from 0 to 9998 days.
    ''' </summary>
    Public Function RandomDate() As System.DateTime
        Dim startDate As Date = New DateTime(2000, 1, 1)
        ' Static keeps one Random instance across calls, so calls made in quick succession do not
        ' each create a new generator.
        Static mRandom As Random = New Random
        Dim DaysBack As Long = DateDiff(DateInterval.Day, startDate, Date.Now)
        Dim AddDays As Long = Date.Now.Millisecond + mRandom.Next(0, DaysBack)
        Return DateAdd(DateInterval.Day, AddDays, startDate)
    End Function


    ''' <summary>
    ''' Copies the photos into a new list before sorting, so the order of the list returned by
    ''' getPhotos is left as it was. Nothing is shown when mapData has no photos.
    ''' </summary>
    Private Sub showPhotoTimeLineByDate()
        ' show the timeline itself
        Dim mPhotoList As List(Of PhotoInfo) = mapData.getPhotos()
        If Not mPhotoList Is Nothing AndAlso mPhotoList.Count > 0 Then
            Dim myDatesFixed As List(Of PhotoInfo) = New List(Of PhotoInfo)
            For Each mPhoto In mPhotoList
                myDatesFixed.Add(mPhoto)
            Next

            ' Ascending by EXIF date, so the earliest photo starts the timeline.
            myDatesFixed.Sort(Function(x, y) x.exifDate.CompareTo(y.exifDate))
            OSM.showTimeLine(myDatesFixed)
        End If
    End Sub


    ''' <summary>
    ''' Same as the date variant but keeps the collection's own order, which is the order used by
    ''' the explorer list.
    ''' </summary>
    Private Sub showPhotoTimeLineByIndex()
        ' show the timeline itself
        Dim mPhotoList As List(Of PhotoInfo) = mapData.getPhotos()
        If Not mPhotoList Is Nothing AndAlso mPhotoList.Count > 0 Then
            Dim myDatesFixed As List(Of PhotoInfo) = New List(Of PhotoInfo)
            For Each mPhoto In mPhotoList
                myDatesFixed.Add(mPhoto)
            Next
            OSM.showTimeLine(myDatesFixed)
        End If
    End Sub

    ''' <summary>
    ''' The two menu sets (plain and "2") mirror each other. The main item is checked, and only one
    ''' of Default or Timestamp is checked in each set, which is the state repeatLastTimeLine reads
    ''' back.
    ''' </summary>
    Private Sub showPhotoTimeLine(orderByDate As Boolean)
        mnuPhotoTimeLine.Checked = True
        mnuPhotoTimeLine2.Checked = True
        If orderByDate Then
            mnuPhotoTimeLineDefault.Checked = False
            mnuPhotoTimeLineTimestamp.Checked = True
            mnuPhotoTimeLineDefault2.Checked = False
            mnuPhotoTimeLineTimestamp2.Checked = True
            showPhotoTimeLineByDate()
        Else
            mnuPhotoTimeLineDefault.Checked = True
            mnuPhotoTimeLineTimestamp.Checked = False
            mnuPhotoTimeLineDefault2.Checked = True
            mnuPhotoTimeLineTimestamp2.Checked = False
            showPhotoTimeLineByIndex()
        End If
    End Sub

    ''' <summary>
    ''' Redraws whichever timeline mode is currently checked. When the timeline is hidden, both are
    ''' unchecked and nothing is shown.
    ''' </summary>
    Private Sub repeatLastTimeLine()
        If mnuPhotoTimeLineDefault.Checked Then
            showPhotoTimeLine(False)
        End If
        If mnuPhotoTimeLineTimestamp.Checked Then
            showPhotoTimeLine(True)
        End If
    End Sub


    ''' <summary>
    ''' Unchecks all six timeline menu items so repeatLastTimeLine will not bring the timeline back.
    ''' </summary>
    Private Sub mnuHidePhotoTimeLine_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHidePhotoTimeLine.Click, mnuHidePhotoTimeLine2.Click
        mnuPhotoTimeLine.Checked = False
        mnuPhotoTimeLineDefault.Checked = False
        mnuPhotoTimeLineTimestamp.Checked = False
        mnuPhotoTimeLine2.Checked = False
        mnuPhotoTimeLineDefault2.Checked = False
        mnuPhotoTimeLineTimestamp2.Checked = False
        OSM.hideTimeLine()
    End Sub

    Private Sub mnuPhotoTimeLineDefault_Click(sender As Object, e As EventArgs) Handles mnuPhotoTimeLineDefault.Click, mnuPhotoTimeLineDefault2.Click
        showPhotoTimeLine(orderByDate:=False)
    End Sub

    Private Sub mnuPhotoTimeLineTimestamp_Click(sender As Object, e As EventArgs) Handles mnuPhotoTimeLineTimestamp.Click, mnuPhotoTimeLineTimestamp2.Click
        showPhotoTimeLine(orderByDate:=True)
    End Sub

    Private Sub mnuPhysicalMeasuringTool_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPhysicalMeasuringTool.Click
        showPhysicalMeasuringTool()
    End Sub


    Private Sub showPhysicalMeasuringTool()
        ' and the search window as a window
        Using frmPhysical As frmPhysicalmeasuring = New frmPhysicalmeasuring
            frmPhysical.mPhotoDatabase = mPhotoDatabase
            frmPhysical.ShowDialog()
        End Using
    End Sub


    ''' <summary>
    ''' The explorer size is not updated while bgListLoader is still running. The measuring form is
    ''' closed, and the timeline is hidden once the collection is empty.
    ''' </summary>
    Private Sub mapdata_contents_changed() Handles mapData.photo_collection_changed
        If Not bgListLoader.IsBusy Then
            updatePhotoExplorerLimits()
        End If
        closeMeasuringForm()
        configurePhotoViewer()
        updatePhotoCount()
        If mapData.count = 0 Then
            OSM.hideTimeLine()
        End If
    End Sub


    ''' <summary>
    ''' LVM_SETICONSPACING takes the horizontal spacing in the low word of lParam and the vertical
    ''' spacing in the high word. For example, SetSpacing(125, 150) sends 125 + 150 * 65536 =
    ''' 9830525.
    ''' </summary>
    Public Sub SetSpacing(ByVal x As Int16, ByVal y As Int16)
        SendMessage(lstPhotoExplorer.Handle, LVM_SETICONSPACING, 0, x + (y * 65536))
    End Sub


    ''' <summary>
    ''' May be reached from a background thread, so it re-enters itself on the UI thread through a
    ''' synchronous Invoke before touching the ListView.
    ''' </summary>
    Private Sub updatePhotoExplorerLimits()
        If Me.InvokeRequired Then
            Dim d As New Action(AddressOf updatePhotoExplorerLimits)
            Me.Invoke(d)
        Else
            ' The virtual list size tracks mapData.count. When nothing is selected, the newest
            ' (last) photo is selected and scrolled into view.
            lstPhotoExplorer.VirtualListSize = mapData.count
            If mapData.count > 0 AndAlso lstPhotoExplorer.SelectedIndices.Count = 0 Then
                lstPhotoExplorer.SelectedIndices.Add(mapData.count - 1)
                lstPhotoExplorer.EnsureVisible(mapData.count - 1)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Keeps the single visible column as wide as the list's client area whenever a column width
    ''' changes.
    ''' </summary>
    Private Sub lstPhotoExplorer_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles lstPhotoExplorer.ColumnWidthChanged
        lstPhotoExplorer.Columns(0).Width = lstPhotoExplorer.ClientSize.Width
    End Sub

    Private Sub lstPhotoExplorer_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstPhotoExplorer.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                ' With several items selected, the navigator menu is shown, and distance
                ' calculation is enabled only for exactly two.
                If lstPhotoExplorer.SelectedIndices.Count > 1 Then
                    mnuCalculateDistanceDifference.Enabled = (lstPhotoExplorer.SelectedIndices.Count = 2)
                    mnuPhotoNavigatorSelection.Show(lstPhotoExplorer, e.Location)
                Else
                    Dim selectedIndex As Integer = getSelectedIndex(lstPhotoExplorer)
                    If selectedIndex > -1 AndAlso selectedIndex < mapData.getPhotos.Count Then
                        updatePhotoNavigatorMenu(False)
                        showPhotoExplorerExtendedOptions(True)
                        ' The context menu's Tag carries the clicked photo so its menu handlers
                        ' know which photo to act on.
                        mnuMarkerContext.Tag = mapData.getPhoto(selectedIndex)
                        mnuMarkerContext.Show(lstPhotoExplorer, e.Location)
                    Else
                        mnuExplorerContext.Show(lstPhotoExplorer, e.Location)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Called from the map side. It does nothing if the photo is not in mapData.
    ''' </summary>
    Public Sub selectInPhotoExplorer(photo As PhotoInfo)
        Debug.print("Received request to select photo")
        Dim i As Integer = mapData.getIndex(photo)
        If i > -1 Then
            ' The flag stays set while the selection is rebuilt, so
            ' lstPhotoExplorer_SelectedIndexChanged does not start the selection timer and send
            ' the change back to the map.
            selectionChangedFromMap = True
            lstPhotoExplorer.SelectedIndices.Clear()
            lstPhotoExplorer.SelectedIndices.Add(i)
            lstPhotoExplorer.EnsureVisible(i)
            selectionChangedFromMap = False
        End If
    End Sub

    ''' <summary>
    ''' Photos without a guid get no thumbnail load. A guid already in pendingThumbnailRequests is
    ''' not loaded a second time, so repeated RetrieveVirtualItem calls for the same row do not
    ''' start extra threads.
    ''' </summary>
    Private Sub loadThumbnailForImage(itemIndex As Integer, mPhoto As PhotoInfo)
        If Not mPhoto.guid Is Nothing Then
            If pendingThumbnailRequests.Contains(mPhoto.guid) = True Then
                Return
            Else
                ' this thumbnail is not pending. Set the guid to pending.
                pendingThumbnailRequests.Add(mPhoto.guid)
            End If
            ' The reader gets the row index, the file and the target image size of the image list.
            Dim imageReader As New bgImageReader(itemIndex, mPhoto.FileName, photoExplorerImages.ImageSize)
            imageReader.guid = mPhoto.guid
            imageReader.feedbackGUID = AddressOf background_processing_completed

            ' Each thumbnail runs on its own background thread, which does not keep the process
            ' alive on exit. The result comes back through background_processing_completed.
            Dim workerThread As New Threading.Thread(AddressOf imageReader.doProcessGUID)
            workerThread.IsBackground = True
            workerThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the reader's worker thread at first, so it re-invokes itself on the UI thread.
    ''' Invoke blocks the worker until the UI-side call finishes.
    ''' </summary>
    Private Sub background_processing_completed(guid As String, mFilename As String, mImage As Image)
        If Me.InvokeRequired Then
            Dim d As System.Action(Of String, String, Image) = New System.Action(Of String, String, Image)(AddressOf background_processing_completed)
            Me.Invoke(d, New Object() {guid, mFilename, mImage})
            Return
        End If
        If Not mImage Is Nothing Then
            Try
                ' A copy goes in: Mono's image list keeps the object it is given, and the reader's
                ' bitmap is disposed below.
                photoExplorerImages.Images.Add(New Bitmap(mImage))
                ' The new image is the last one in the list, so its index is Count - 1. If the add
                ' fails, including when guid is already a key, the catch maps the guid to the
                ' placeholder index 0.
                activeThumbnails.Add(guid, photoExplorerImages.Images.Count - 1)
            Catch ex As Exception
                If activeThumbnails.ContainsKey(guid) Then
                    activeThumbnails.Item(guid) = 0
                Else
                    activeThumbnails.Add(guid, 0)
                End If
            End Try

            ' The reader's bitmap is released here, once the copy has been taken.
            mImage.Dispose()
            mImage = Nothing
        Else
            ' make sure an item is not grabbed always; store this background worker
            If activeThumbnails.ContainsKey(guid) Then
                activeThumbnails.Item(guid) = 0
            Else
                activeThumbnails.Add(guid, 0)
            End If
        End If
        ' update the list
        refreshPhotoExplorer()
    End Sub

    ''' <summary>
    ''' Shows each guid and its image-list index in one message box, one line per entry.
    ''' </summary>
    Private Sub showActiveThumbnails()
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        For Each key As String In activeThumbnails.Keys
            sb.AppendLine("key: " & key & "  mapped to: " & CStr(activeThumbnails.Item(key)))
        Next
        MsgBox(sb.ToString(), MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' In virtual mode every request must receive an item, so an index past the photo count still
    ''' gets an empty item.
    ''' </summary>
    Private Sub lstPhotoExplorer_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs) Handles lstPhotoExplorer.RetrieveVirtualItem
        Dim item As New ListViewItem("")
        Dim itemIndex As Integer = e.ItemIndex
        If itemIndex < mapData.getPhotos.Count Then
            Dim mPhoto As PhotoInfo = mapData.getPhotos(itemIndex)
            item.Text = System.IO.Path.GetFileNameWithoutExtension(mPhoto.FileName)
            ' A known guid uses its recorded image index. An unknown one shows placeholder 0 and
            ' triggers a background load.
            If activeThumbnails.ContainsKey(mPhoto.guid) Then
                item.ImageIndex = activeThumbnails.Item(mPhoto.guid)
            Else
                item.ImageIndex = 0
                loadThumbnailForImage(e.ItemIndex, mPhoto)
            End If
        End If
        e.Item = item
    End Sub


    ''' <summary>
    ''' Switching views only flips the setting; configurePhotoViewer applies it.
    ''' </summary>
    Private Sub mnuExplorerListView_Click(sender As Object, e As EventArgs) Handles mnuExplorerListView.Click
        My.Settings.usePhotoExplorerThumbnails = False
        configurePhotoViewer()
    End Sub

    Private Sub mnuExplorerThumbnailView_Click(sender As Object, e As EventArgs) Handles mnuExplorerThumbnailView.Click
        My.Settings.usePhotoExplorerThumbnails = True
        configurePhotoViewer()
    End Sub

    ''' <summary>
    ''' The database viewer runs modally. On OK, the items chosen in it are loaded as a batch.
    ''' </summary>
    Private Sub runOpenDatabase()
        If Me.isDatabaseEnabled() Then
            If mPhotoDatabase.isDatabaseReady() Then

                ' can run
                Using dataBaseViewer As frmDatabaseViewer = New frmDatabaseViewer
                    AddHandler dataBaseViewer.loadPhoto, AddressOf Me.externalLoadFileRequestHandler
                    AddHandler dataBaseViewer.loadDirectory, AddressOf Me.runBatchForFolder
                    ' A database update requested from the viewer goes through the button handler,
                    ' so the history-tool and enabled checks still apply.
                    AddHandler dataBaseViewer.requestDatabaseUpdate, Sub() cmdUpdateDatabaseNow_Click(Nothing, Nothing)
                    dataBaseViewer.mDatabase = mPhotoDatabase
                    If dataBaseViewer.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        runBatchForFileList(dataBaseViewer.selectedItems)
                    End If
                End Using
            Else
                MessageBox.Show("The Photo Database is not fully loaded from the disc yet. Please wait a few moment.", "Database not ready", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End If
    End Sub


    Private Sub mnuLoadFromDatabase_Click(sender As Object, e As EventArgs) Handles mnuLoadFromDatabase.Click
        runOpenDatabase()
    End Sub

    ''' <summary>
    ''' Zero and one selected items take the same path: the map selection and the info panel are
    ''' brought in line with the list. Two or more selected items cause no action here.
    ''' </summary>
    Private Sub doListSelectionActions()
        ' check if action needs to be performed
        Select Case lstPhotoExplorer.SelectedIndices.Count
            Case 0
                changePhotoExplorerSelection()
                sendPhotoInfoToGUI()
            Case 1
                ' single image selection. Update metadata, filters, etc
                changePhotoExplorerSelection()
                sendPhotoInfoToGUI()
            Case 2
                ' dual image selection
            Case Else
                ' selection is greater than two images.
        End Select
    End Sub

    ''' <summary>
    ''' The selection of items has change. Place them in a bit to test if any action needs to be performed. Wait in a loop
    ''' until the last item is selected.
    ''' </summary>
    Private Sub lstPhotoExplorer_VirtualItemsSelectionRangeChanged(sender As Object, e As ListViewVirtualItemsSelectionRangeChangedEventArgs) Handles lstPhotoExplorer.VirtualItemsSelectionRangeChanged
        startListSelectionTimer()
    End Sub


    ''' <summary>
    ''' Marks the selected photo in mapData, makes it current, highlights its marker and possibly
    ''' shows its field of view. With no selection, an empty guid is passed to clear the marker
    ''' highlight.
    ''' </summary>
    Private Sub changePhotoExplorerSelection()
        Dim selectedIndex As Integer = getSelectedIndex(lstPhotoExplorer)
        If selectedIndex > -1 Then
            If selectedIndex < mapData.getPhotos.Count Then
                mapData.setSelected(mapData.getPhoto(selectedIndex), False)
                mapData.currentPhoto = mapData.getPhoto(selectedIndex)
                OSM.selectMarker(mapData.currentPhoto.guid)
                autoShowFovIfApplicable(mapData.currentPhoto)
            End If
        Else
            OSM.selectMarker("")
        End If
    End Sub

    ''' <summary>
    ''' A double click only acts when exactly one item is selected.
    ''' </summary>
    Private Sub lstPhotoExplorer_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstPhotoExplorer.MouseDoubleClick
        If lstPhotoExplorer.SelectedIndices.Count = 1 Then
            Dim listposition As Integer = getSelectedIndex(lstPhotoExplorer)
            If listposition > -1 AndAlso listposition < mapData.getPhotos.Count() Then
                markLocationOnMap(mapData.getPhoto(listposition))
                updatePhotoNavigatorMenu(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selection changes go through startListSelectionTimer, the same entry used by range changes
    ''' and left clicks. Changes made by selectInPhotoExplorer are skipped.
    ''' </summary>
    Private Sub lstPhotoExplorer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPhotoExplorer.SelectedIndexChanged
        If Not selectionChangedFromMap Then
            startListSelectionTimer()
        End If
    End Sub

    Private Sub lstPhotoExplorer_MouseClick(sender As Object, e As MouseEventArgs) Handles lstPhotoExplorer.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            startListSelectionTimer()
        End If
    End Sub

    ''' <summary>
    ''' The selected indices are copied first, because closing photos changes the collection behind
    ''' the list.
    ''' </summary>
    Private Sub deleteSelectedPhotosFromPhotoExplorer()
        If lstPhotoExplorer.SelectedIndices.Count > 0 Then
            Dim selectedList As List(Of Integer) = New List(Of Integer)
            For Each item As Integer In lstPhotoExplorer.SelectedIndices
                selectedList.Add(item)
            Next
            ' The copy is walked from last to first, so closing one photo does not shift the
            ' indices of those still waiting. The second argument to closePhoto is True for every
            ' call except the final one (i = 0).
            For i As Integer = selectedList.Count - 1 To 0 Step -1
                Debug.print(String.Format("Request to close photo {0}", i))
                closePhoto(mapData.getPhoto(selectedList(i)), (i > 0), False)
            Next
            lstPhotoExplorer.SelectedIndices.Clear()
            ' If nothing is left after closing, the full close-all path runs as well.
            If mapData.getPhotos.Count = 0 Then
                closeAllOpenFiles(False)
            End If
        Else
            Debug.print("skipping: no selection is made")
        End If
    End Sub

    ''' <summary>
    ''' The loop bound goes one past the last photo, so the VirtualListSize check keeps the indices
    ''' added to the list's valid range.
    ''' </summary>
    Private Sub selectAllItems()
        lstPhotoExplorer.SelectedIndices.Clear()
        For i As Integer = 0 To mapData.getPhotos.Count
            If i < lstPhotoExplorer.VirtualListSize Then
                lstPhotoExplorer.SelectedIndices.Add(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Delete closes the selected photos, Ctrl+A selects all, and Alt+Enter opens the file
    ''' properties for the selected photo.
    ''' </summary>
    Private Sub lstPhotoExplorer_KeyDown(sender As Object, e As KeyEventArgs) Handles lstPhotoExplorer.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                deleteSelectedPhotosFromPhotoExplorer()
            Case Keys.A
                If e.Control Then
                    selectAllItems()
                End If
            Case Keys.Enter
                If e.Alt Then
                    Dim mPhoto As PhotoInfo = Nothing
                    If tryGetSelectedPhotoExplorerPhoto(mPhoto) Then
                        showFilePropertiesForFile(Me.Handle, mPhoto.FileName)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Get the selected photo from the photo explorer and places it in curPhoto. Returns true if a valid photo
    ''' was selected
    ''' </summary>
    ''' <param name="curPhoto">A pointer to the photo variable that should be filled if item is selected</param>
    ''' <returns>True if a valid photoinfo object was placed in curPhoto</returns>
    Private Function tryGetSelectedPhotoExplorerPhoto(ByRef curPhoto As PhotoInfo) As Boolean
        Dim selectedIndex As Integer = getSelectedIndex(lstPhotoExplorer)
        If selectedIndex > -1 AndAlso selectedIndex < mapData.getPhotos.Count Then
            curPhoto = mapData.getPhotos(selectedIndex)
            Return True
        End If
        Return False
    End Function

    Private Sub mnuCloseSelectedPhotos_Click(sender As Object, e As EventArgs) Handles mnuCloseSelectedPhotos.Click
        deleteSelectedPhotosFromPhotoExplorer()
    End Sub

    ''' <summary>
    ''' Runs only with exactly two photos selected. The line between them is shown while the modal
    ''' message box is open and hidden after it is dismissed.
    ''' </summary>
    Private Sub mnuCalculateDistanceDifference_Click(sender As Object, e As EventArgs) Handles mnuCalculateDistanceDifference.Click
        Dim selectedImages As List(Of PhotoInfo) = getSelectedImagesFromPhotoExplorer()
        If selectedImages.Count = 2 Then
            Dim mPhoto As PhotoInfo = mnuMarkerContext.Tag
            OSM.showDistanceLine(selectedImages(0).getLocation, selectedImages(1).getLocation)
            ' The result of distanceTo is scaled by 1000 before being wrapped in Unit, which
            ' formats it with two decimals.
            Dim distanceUnit As Unit = New Unit(1000 * selectedImages(0).getLocation().distanceTo(selectedImages(1).getLocation))
            MsgBox(String.Format("The distance between these photos is: {0}", distanceUnit.getConversion(2)),
                       MsgBoxStyle.Information, "Distance information")
            OSM.hideDistanceLine()
        End If
    End Sub

    ''' <summary>
    ''' Photos are returned in the order the ListView enumerates its selected indices.
    ''' </summary>
    Private Function getSelectedImagesFromPhotoExplorer() As List(Of PhotoInfo)
        Dim selectedImages As List(Of PhotoInfo) = New List(Of PhotoInfo)
        For Each item As Integer In lstPhotoExplorer.SelectedIndices
            selectedImages.Add(mapData.getPhoto(item))
        Next
        Return selectedImages
    End Function


    ''' <summary>
    ''' selectedImages(0) seeds the earliest and latest photos, so the menu expects at least one
    ''' selected item.
    ''' </summary>
    Private Sub mnuCalculateTimeSpan_Click(sender As Object, e As EventArgs) Handles mnuCalculateTimeSpan.Click
        Dim selectedImages As List(Of PhotoInfo) = getSelectedImagesFromPhotoExplorer()

        ' Starting the minimum at MaxValue and the maximum at MinValue lets the first photo
        ' replace both. The strict comparisons keep the first photo found when dates are equal.
        Dim minDate As DateTime = DateTime.MaxValue
        Dim maxDate As DateTime = DateTime.MinValue
        Dim minPhoto As PhotoInfo = selectedImages(0)
        Dim maxPhoto As PhotoInfo = selectedImages(0)

        For Each mPhoto As PhotoInfo In selectedImages
            If DateTime.Compare(mPhoto.exifDate, minDate) < 0 Then
                minDate = mPhoto.exifDate
                minPhoto = mPhoto
            End If
            If DateTime.Compare(mPhoto.exifDate, maxDate) > 0 Then
                maxDate = mPhoto.exifDate
                maxPhoto = mPhoto
            End If
        Next

        ' For example, photos taken at 10:00:00 and 12:30:15 on the same day display as "0 days,
        ' 02:30:15".
        Dim ts As System.TimeSpan = New TimeSpan(maxDate.Ticks - minDate.Ticks)
        Dim displayString As System.Text.StringBuilder = New System.Text.StringBuilder
        displayString.AppendLine("First picture date: ")
        displayString.AppendLine(minDate.ToLongDateString() & " " & minDate.ToLongTimeString)
        displayString.AppendLine()
        displayString.AppendLine("Last picture date: ")
        displayString.AppendLine(maxDate.ToLongDateString() & " " & maxDate.ToLongTimeString)
        displayString.AppendLine()
        displayString.AppendLine()
        displayString.AppendLine("Elapsed time between: ")
        displayString.AppendFormat("{0} days, {1:00}:{2:00}:{3:00}", ts.Days, ts.Hours, ts.Minutes, ts.Seconds)
        Dim contextPhoto As PhotoInfo = mnuMarkerContext.Tag
        ' The line is drawn between the earliest and latest photos while the message box is open.
        OSM.showDistanceLine(minPhoto.getLocation, maxPhoto.getLocation)
        MsgBox(displayString.ToString(),
                       MsgBoxStyle.Information, "Photo Timespan")
        OSM.hideDistanceLine()
    End Sub

    Private Sub lstPhotoExplorer_ClientSizeChanged(sender As Object, e As EventArgs) Handles lstPhotoExplorer.ClientSizeChanged
        setPhotoExplorerSpacing()
    End Sub

    ''' <summary>
    ''' Horizontal spacing drops from 150 to 125 while the vertical scroll bar is visible. Vertical
    ''' spacing stays at 150.
    ''' </summary>
    Private Sub setPhotoExplorerSpacing()
        If IsVScrollVisible(lstPhotoExplorer) Then
            SetSpacing(125, 150)
        Else
            SetSpacing(150, 150)
        End If
    End Sub

    Private Sub mnuPreviewS_Click(sender As Object, e As EventArgs) Handles mnuPreviewS.Click

    End Sub
End Class
