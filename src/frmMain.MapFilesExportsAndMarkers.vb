' Loads photos onto the map, selects them, closes them, and saves, loads and exports the set of
' open photos. A single file goes from showLocationOnMap to loadSingleFile and then to
' bgSinglefileReader, whose singleFile_read event adds the photo to mapData and places its marker
' through markLocationOnMap. A map file is deserialized by loadMapXML and handed to
' googleMapsBatchLoader, whose background worker passes each located photo back to the UI thread
' one at a time. mapData holds the open photos and the current photo, OSM holds the markers keyed
' by photo GUID, and loadedPhotoList is shared between the batch loader and its worker. Closing
' runs through closePhoto and closePhotoByID, which remove the marker and the list entry and then
' pick a neighbouring photo as current.
Imports System.IO
Imports System.Xml.Serialization
Imports GMap.NET
Imports GMap.NET.WindowsForms

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compares the clicked item's caption with each open photo's FileName. Every match is made
    ''' active in turn, so with duplicate names the last one wins, and with no match nothing
    ''' changes.
    ''' </summary>
    Private Sub imageMenuClick(sender As Object, e As EventArgs)
        Dim mnuItem As ToolStripMenuItem = sender
        For Each photo As PhotoInfo In mapData.getPhotos
            If photo.FileName = mnuItem.Text Then
                setActivePhoto(photo)
            End If
        Next
    End Sub

    Private Sub setActivePhoto(photo As PhotoInfo)
        ' The current photo is set first because the GUI refresh and the navigator menu below work
        ' from mapData's current photo.
        mapData.currentPhoto = photo

        sendPhotoInfoToGUI()
        updatePhotoNavigatorMenu(True)
        selectPhotoOnMap(photo)
    End Sub

    Private Sub selectPhotoOnMap(photo As PhotoInfo)
        ' Markers are looked up by the GUID string, so the photo must already have a marker under
        ' that GUID to be selected.
        Dim guid As String = PhotoInfo.getGUID(photo)
        Const ERR_PHOTO As String = "This photo could not be loaded on the map: photo not found"
        ' If the map cannot select the marker, a message is shown and mapData's selection is left
        ' unchanged.
        If Not OSM.selectMarker(guid) Then
            MsgBox(ERR_PHOTO, MsgBoxStyle.Information, "Photo not found")
        Else
            mapData.setSelected(photo, False)
        End If
    End Sub


    Private Sub CloseAllOpenFiles_Click(sender As System.Object, e As System.EventArgs) Handles mnuCloseAllPhotos.Click
        ' Cancel is the default button, so pressing Enter does not close anything; only an
        ' explicit Yes proceeds.
        If MsgBox("Are you sure you want to close all open photos?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, "Close all photos?") = MsgBoxResult.Yes Then
            closeAllOpenFiles(False)
        End If
    End Sub

    Private Sub secondInstanceHandler(commandLineParameters As String)
        ' Empty arguments are ignored. Otherwise the text is tried as a coordinate pair first and
        ' as a file path second.
        If commandLineParameters.Length > 0 Then
            Dim coordText As String = commandLineParameters
            Dim lat As Double = 0
            Dim lng As Double = 0
            ' Only the success of the parse picks the branch. lat and lng are not used afterwards,
            ' because the dialog is given the original text to show.
            If coordinate.tryConverseDual(coordText, lat, lng) Then
                Using frm As New frmEnterCoordinates(False)
                    frm.defaultText = commandLineParameters
                    frm.ShowDialog()
                    ' Nothing means the user left the dialog without choosing a location, so the
                    ' map does not move.
                    If frm.selectedLocation IsNot Nothing Then navigateToCoordinates(frm.selectedLocation, True)
                End Using
            Else
                activateMainForm()
                ' File loading is skipped entirely while map features are turned off in the
                ' settings.
                If commandLineParameters <> String.Empty AndAlso Not My.Settings.disableMapFeatures Then
                    externalLoader(commandLineParameters)
                End If
            End If
        End If

    End Sub


    Private Sub IP_secondInstanceLaunched(args As String) Handles IP.secondInstanceLaunched

        ' The second-instance event can arrive on a thread other than the UI thread. Invoke runs
        ' the handler on the UI thread and blocks until it returns, so the forms and map are only
        ' touched from that thread.
        If Me.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf secondInstanceHandler)
            Me.Invoke(d, args)
        Else
            secondInstanceHandler(args)
        End If
    End Sub

    ''' <summary>
    ''' A file drop list takes precedence over clipboard text. Only its first entry is loaded.
    ''' Quotes are stripped from text so a quoted path still resolves; a file URI (text/uri-list)
    ''' is read as its path.
    ''' </summary>
    Private Sub runLoadClipboard()
        ' This message is used only for the file-drop branch; the text branch reports a missing
        ' file with the generic clipboard message.
        Const ERR_NO_IMAGE As String = "The image file you tried to load doesn't exist"

        ' Under Mono, ContainsFileDropList answers True for any clipboard another program owns, and
        ' GetFileDropList then returns Nothing or throws: such a clipboard is read as text.
        Dim files As System.Collections.Specialized.StringCollection = Nothing
        ' A failed read leaves files as Nothing, which sends control to the text branch below.
        Try
            If Clipboard.ContainsFileDropList Then files = Clipboard.GetFileDropList
        Catch ex As Exception
        End Try
        If files IsNot Nothing AndAlso files.Count > 0 Then
            ' Any further entries in the drop list are ignored.
            Dim file = files.Item(0)
            If System.IO.File.Exists(file) Then
                loadedFromCmdLine = False
                showLocationOnMap(file, False)
            Else
                MessageBox.Show(ERR_NO_IMAGE, "Unable to load photo", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        ElseIf Clipboard.ContainsText Then
            ' Quotes are removed anywhere in the text, not only at its ends, and whitespace is
            ' trimmed afterwards. A copied "C:\My Photos\a.jpg" with quotes becomes C:\My
            ' Photos\a.jpg.
            Dim file = Clipboard.GetText.Replace(ControlChars.Quote, String.Empty).Trim
            If file.StartsWith("file://") Then file = New Uri(file.Split({ControlChars.Cr, ControlChars.Lf})(0)).LocalPath
            If System.IO.File.Exists(file) Then
                loadedFromCmdLine = False
                showLocationOnMap(file, False)
            Else
                MsgBox("The clipboard doesn't contain any cut or copied files!", MsgBoxStyle.Information, "No files on clipboard")
            End If
        Else
            MsgBox("The clipboard doesn't contain any cut or copied files!", MsgBoxStyle.Information, "No files on clipboard")
        End If

    End Sub


    Private Sub mnuClipboard_Click(sender As System.Object, e As System.EventArgs) Handles mnuClipboard.Click
        runLoadClipboard()
    End Sub

    Private Sub mnuPreviewImage_Click(sender As System.Object, e As System.EventArgs) Handles mnuPreviewImage.Click
        ' The menu's checked state is flipped first and then stored in the setting, so the menu
        ' and the setting agree before the option is reloaded.
        mnuPreviewImage.Checked = Not mnuPreviewImage.Checked
        My.Settings.showPicture = mnuPreviewImage.Checked
        reloadPictureOption()
    End Sub

    Private Sub mnuDirectionIndication_Click(sender As System.Object, e As System.EventArgs) Handles mnuDirectionIndication.Click
        ' Follows the same order as the preview toggle: flip the check, store it in the setting,
        ' then apply it.
        mnuDirectionIndication.Checked = Not mnuDirectionIndication.Checked
        My.Settings.showDirection = mnuDirectionIndication.Checked
        reloadDirectionOption()
    End Sub

    ''' <summary>
    ''' Writes the open photo list as XML to a user-chosen file. Any exception, whether from the
    ''' dialog, the file or serialization, ends up in the single error message.
    ''' </summary>
    Private Sub cmdSaveMap_Click(sender As System.Object, e As System.EventArgs) Handles cmdSaveMap.Click
        Try
            Using dlg = New SaveFileDialog
                With dlg
                    .FileName = String.Empty
                    .CheckPathExists = True
                    .OverwritePrompt = True
                    .Title = "Select a file to save your map to"
                    .Filter = Tools.PGE_Filter
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        Using reader As New StreamWriter(.FileName)
                            ' The serializer is built from the runtime type of the list, and
                            ' loadMapXML builds its serializer the same way, so files round-trip
                            ' only while that type stays the same.
                            Dim xmlFormatter As New XmlSerializer(mapData.getPhotos.GetType)
                            xmlFormatter.Serialize(reader, mapData.getPhotos)
                        End Using
                        MsgBox("The file has been saved", MsgBoxStyle.Information, "Mapfile saved")
                    End If
                End With
            End Using
        Catch ex As Exception
            MsgBox("An error occured while saving the map: " & ex.Message, MsgBoxStyle.Critical, "Error while saving map")
        End Try

    End Sub

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Returns the deserialized list, or Nothing after showing a message if the file cannot be
    ''' opened or parsed. As a side effect it also leaves the result in the shared loadedPhotoList
    ''' field.
    ''' </summary>
    Private Function loadMapXML(filename As String) As List(Of PhotoInfo)
#Enable Warning IDE1006 ' Naming Styles
        Dim photoList As List(Of PhotoInfo)
        Try
            Using xmlreader As New StreamReader(filename)
                loadedPhotoList = Nothing
                loadedPhotoList = New List(Of PhotoInfo)
                Dim xmlFormatter As New XmlSerializer(mapData.getPhotos.GetType)
                ' Deserialize returns Object, and the assignment converts it implicitly, which
                ' depends on Option Strict being off.
                loadedPhotoList = xmlFormatter.Deserialize(xmlreader)
            End Using
            photoList = loadedPhotoList
        Catch ex As Exception
            MsgBox("Error! Unable to parse the .PGE9 map file: " & ex.Message, MsgBoxStyle.Critical, ".PGE9 Parsing error")
            photoList = Nothing
        End Try

        Return photoList
    End Function

    Public Sub feedFromBatchExtractor(pictures As List(Of PhotoInfo))
        ' Public entry point for other forms; it shares the same validation and busy check as
        ' map-file loading.
        googleMapsBatchLoader(pictures)
    End Sub

    Private Sub googleMapsBatchLoader(photoList As List(Of PhotoInfo))
        ' The shared field is assigned before any check, because the worker's DoWork reads
        ' loadedPhotoList rather than taking an argument.
        loadedPhotoList = photoList
        If loadedPhotoList Is Nothing OrElse loadedPhotoList.Count <= 0 Then
            MsgBox("Could not load the map file: This file is invalid or doesn't contain any photos", MsgBoxStyle.Information, "No photos in file")
        Else
            If bgListLoader.IsBusy Then
                MsgBox("Error: the Map-loader is already busy.", MsgBoxStyle.Information Or MsgBoxStyle.Critical, "Map-Loader is busy")
            Else
                ' The wait cursor and the long-operation state set here are undone in
                ' bgListLoader_RunWorkerCompleted.
                Windows.Forms.Application.UseWaitCursor = True
                longOperationStarted(True)
                ' ReportProgress in DoWork works only if the worker's WorkerReportsProgress
                ' property is set.
                bgListLoader.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub bgListLoader_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgListLoader.DoWork
        ' Each photo is handed to the UI thread, which adds it to the map. Photos without a
        ' location cannot be shown on the map and are left out.
        For Each photo As PhotoInfo In loadedPhotoList
            ' The percentage is always 0 and carries no meaning; the photo itself travels in
            ' UserState.
            If photo.hasLocation Then bgListLoader.ReportProgress(0, photo)
        Next
    End Sub

    Private Sub bgListLoader_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgListLoader.ProgressChanged
        ' BackgroundWorker raises ProgressChanged on the UI thread, which is why markers can be
        ' added to the map control here.
        add_photo_to_map(CType(e.UserState, PhotoInfo))
    End Sub

    Private Sub bgListLoader_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgListLoader.RunWorkerCompleted
        Windows.Forms.Application.UseWaitCursor = False
        longOperationStarted(False)
        ' Runs once, after the loop in DoWork has finished.
        updatePhotoExplorerLimits()
    End Sub

    Private Sub cmdLoadMap_Click(sender As System.Object, e As System.EventArgs) Handles cmdLoadMap.Click
        Using dlg = New OpenFileDialog
            With dlg
                .FileName = String.Empty
                .CheckFileExists = True
                .Title = "Select a file to load your map from"
                .Filter = Tools.PGE_Filter
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The user is asked only when photos are open, but closeAllOpenFiles below
                    ' still runs when none are.
                    If (mapData.count > 0) Then
                        If MsgBox("There are currently some photos loaded. You need to unload them first. Do you want to do this now?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, "Unload photos?") <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    ' Open photos are closed before the file is parsed, so a file that fails to
                    ' parse leaves the map empty.
                    closeAllOpenFiles(False)
                    Dim newList As List(Of PhotoInfo) = loadMapXML(.FileName)
                    ' Nothing means loadMapXML has already shown its parse error, so no further
                    ' message is needed.
                    If newList IsNot Nothing Then
                        googleMapsBatchLoader(newList)
                    End If
                End If
            End With
        End Using

    End Sub

    Private Sub mnuLoadDirectory_Click(sender As System.Object, e As System.EventArgs) Handles tabOpenDirectory.Click, mnuLoadDirectory.Click
        ' The form-level dialog is reused, so it remembers the last selected path between calls.
        ' The saved default folder is applied only if it still exists.
        Dim dlg As FolderBrowserDialog = dlgFolder
        If Directory.Exists(My.Settings.defaultFolder) Then
            dlg.SelectedPath = My.Settings.defaultFolder
        End If

        ' Exceptions from the dialog or from runBatchForFolder are discarded, so a failed folder
        ' batch ends without a message.
        Try
            With dlg
                Dim res As DialogResult = .ShowDialog
                If res = Windows.Forms.DialogResult.OK Then
                    runBatchForFolder(.SelectedPath)
                End If
            End With
        Catch ex As Exception
            'Ignore this error
        End Try
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' ProcessCmdKey runs before the focused control sees the key, so Home always goes to
        ' gotoHome, even from a text box. Returning True stops the key from going any further.
        If keyData = Keys.Home Then
            gotoHome()
            Return True
        End If
        ' Every other key follows normal processing and can still reach frmMain_KeyDown.
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    Private Sub frmMain_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Letter keys act only together with Ctrl, while function keys and Escape act on their
        ' own.
        Select Case e.KeyCode
            Case Keys.F3
                runOpenDatabase()
            Case Keys.F4
                launchPhotoLocator()
            Case Keys.F5
                runFullScreenViewer()
            Case Keys.F
                If e.Control Then
                    navigateToPlaces("")
                End If
            Case Keys.F11
                openTrackManagerWindow()
            Case Keys.F12
                launchDatabaseRadiusSearch()
            Case Keys.Escape
                OSM.disableSelectionMode()
            Case Keys.V
                ' Ctrl+V pastes a photo unless the city search box has focus, so ordinary paste
                ' still works in that box.
                If e.Control AndAlso Not inpFindCity.Control.Focused Then
                    runLoadClipboard()
                End If
            Case Keys.Z
                ' Ctrl+Z is forwarded as an undo only while the track window is active.
                If e.Control AndAlso trackWindowIsActive() Then
                    frmTracks.sendUndoCommando()
                End If
        End Select

    End Sub

    Private Sub launchPhotoLocator()
        ' An enabled timer means the locator is already showing, which stops a second launch.
        If tmrStopLocator.Enabled = True Then Exit Sub

        ' The panel stays disabled while the locator is shown.
        Panel1.Enabled = False
        showPhotoLocator(True)
        tmrStopLocator.Enabled = True
    End Sub

    Private Sub tempHideToggleLines()
        ' The toggle flips only while one of the two height lines is being dragged. The preview is
        ' then repainted to show the new state.
        If heightMeasurementLineDraggingA = True Or heightMeasurementLineDraggingB = True Then
            heightMeasurementToggle = Not heightMeasurementToggle
            boxPreview.Invalidate()
        End If
    End Sub

    Private Sub mnuExportAsCSV_Click(sender As System.Object, e As System.EventArgs) Handles mnuExportAsCSV.Click
        ' Each export builds a fresh Exporter over the photos open at that moment; see getEngine.
        getEngine.doExport(Exporter.ExportType.EXPORT_CSV)
    End Sub

    Private Sub mnuCopyAsCSV_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyAsCSV.Click
        getEngine.doExport(Exporter.ExportType.COPY_CSV)
    End Sub

    Private Sub mnuExportAsKML_Click(sender As System.Object, e As System.EventArgs) Handles mnuExportAsKML.Click
        With getEngine()
            Dim baseFile As String = String.Empty
            ' The GPS decoder is turned off on this engine only, and only for the KML export.
            .enableGpsDecoder = False

            .doExport(Exporter.ExportType.EXPORT_KML)
        End With
    End Sub

    Private Sub mnuExportGPX_Click(sender As System.Object, e As System.EventArgs) Handles mnuExportGPX.Click
        getEngine.doExport(Exporter.ExportType.EXPORT_GPX)
    End Sub

    Private Sub ExportMapAsHTMLPageToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles mnuExportAsHTML.Click
        getEngine.doExport(Exporter.ExportType.EXPORT_HTML)
    End Sub

    ''' <summary>
    ''' Linear search by guid. Returns -1 when photo is Nothing or is not open.
    ''' </summary>
    Private Function getIndexForPhoto(photo As PhotoInfo) As Integer
        If photo Is Nothing Then
            Return -1
        Else

            For x As Integer = 0 To mapData.count - 1
                If mapData.getPhotos(x).guid = photo.guid Then
                    Return x
                End If
            Next
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Returns the first open photo with a matching guid, or Nothing if there is none.
    ''' </summary>
    Private Function findPhotoByID(id As String) As PhotoInfo
        For Each photo As PhotoInfo In mapData.getPhotos
            If photo.guid = id Then
                Return photo
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Picks the photo before the old one and clamps the result at 0, so it is never negative. For
    ''' example, 3 gives 2, 0 gives 0 and -1 gives 0.
    ''' </summary>
    Private Function getNewActiveIndex(oldIndex As Integer) As Integer
        Dim newIndex As Integer = oldIndex - 1
        If newIndex < 0 Then newIndex = 0
        Return newIndex
    End Function

    ''' <summary>
    ''' The order of steps matters here. The sun beam check looks the photo up in mapData, so it
    ''' must run before closePhoto removes it. The current index is read before removal so that a
    ''' neighbour can be chosen afterwards.
    ''' </summary>
    Public Sub closePhotoByID(guid As String, isBulkClosure As Boolean)
        If OSM.isSunPosition(mapData.getPhotoByGUID(guid)) Then
            OSM.hideSunBeam()
        End If

        If guid = fovGUID Then
            OSM.hideFOV()
        End If

        Dim photo2 As PhotoInfo = findPhotoByID(guid)
        OSM.closeMarker(guid)
        ' This is the index of the current photo, not of the closed one, so the new selection is
        ' the photo before whichever one was active.
        Dim lastIndex As Integer = mapData.getIndex(mapData.currentPhoto)
        mapData.closePhoto(photo2, False)

        If isReferencePhoto(photo2) Then
            currentReference = Nothing
        End If

        ' Closing the last photo runs the full close-all cleanup and hides the preview.
        If mapData.count = 0 Then
            closeAllOpenFiles(False)
            boxPreview.Visible = False
        Else
            ' During a bulk closure no replacement is selected, so a close-all does not select and
            ' refresh after every single photo.
            If Not isBulkClosure Then
                selectNextAvailablePhoto(lastIndex)
            End If
        End If
        repeatLastTimeLine()
    End Sub

    Private Sub selectNextAvailablePhoto(currentIndex As Integer)
        ' Because getNewActiveIndex never returns a negative value, the branch below is taken for
        ' every input.
        Dim newIndex As Integer = getNewActiveIndex(currentIndex)

        If newIndex > -1 Then

            mapData.currentPhoto = mapData.getPhoto(newIndex)
            If mapData.currentPhoto IsNot Nothing Then
                ' Covers the case where getPhoto returns Nothing for the index, for example when
                ' the list has become empty.
                mnuPhotoNavigator.Text = mapData.currentPhoto.getShortFilename
            Else
                mnuPhotoNavigator.Text = "N/A"
            End If
            updatePhotoNavigatorMenu(True)
            sendPhotoInfoToGUI()
            mapData.setSelected(mapData.currentPhoto, False)
        End If
        selectPhotoOnMap(mapData.currentPhoto)

    End Sub

    ''' <summary>
    ''' askConfirmation defaults to True, and the confirmation dialog defaults to Cancel.
    ''' bulkClosure is passed through to closePhotoByID so that it can skip reselection.
    ''' </summary>
    Private Sub closePhoto(photoToClose As PhotoInfo, bulkClosure As Boolean, Optional askConfirmation As Boolean = True)
        If photoToClose IsNot Nothing Then
            Dim result As MsgBoxResult = MsgBoxResult.Yes

            If askConfirmation Then
                result = MsgBox(String.Format("Are you sure you want to close this photo {0}?", photoToClose.getShortFilename), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, "Close photo?")
            End If

            If result = MsgBoxResult.Yes Then

                Dim guid As String = photoToClose.guid
                closePhotoByID(guid, bulkClosure)
                repeatLastTimeLine()
            End If
        End If

        ' This clean-up runs whether or not the photo was closed, so a declined confirmation with
        ' no open photos still clears the preview.
        If mapData.getPhotos.Count = 0 Then
            boxPreview.Image = Nothing
            boxPreview.Visible = False
        End If

    End Sub

    Private Sub mnuClosePhoto_Click(sender As System.Object, e As System.EventArgs) Handles mnuClosePhoto.Click
        If mapData.currentPhoto IsNot Nothing Then
            ' The menu command closes the current photo straight away, with no confirmation.
            closePhoto(mapData.currentPhoto, False, False)
        End If
    End Sub

    Private Sub mnuCenterOnActiveMarker_Click(sender As System.Object, e As System.EventArgs) Handles mnuCenterOnActiveMarker.Click
        If mapData.currentPhoto IsNot Nothing Then
            OSM.centerToMarker(mapData.currentPhoto.guid)
        End If
    End Sub

    Private Sub mnuCenterOnAllMarkers_Click(sender As System.Object, e As System.EventArgs) Handles mnuCenterOnAllMarkers.Click
        OSM.zoomAndCenterToMarkers()
    End Sub

    Private Sub con_ShowExif_Click(sender As System.Object, e As System.EventArgs) Handles con_ShowExif.Click
        ' The context menu's Tag is read as the PhotoInfo of the marker the menu was opened for,
        ' in each of these marker handlers.
        Tools.showExif(mnuMarkerContext.Tag)
    End Sub

    Private Sub con_CloseMarker_Click(sender As System.Object, e As System.EventArgs) Handles con_CloseMarker.Click
        Dim photo As PhotoInfo = mnuMarkerContext.Tag
        closePhoto(photo, False, False)
    End Sub

    Private Sub con_CenterHere_Click(sender As System.Object, e As System.EventArgs) Handles con_CenterHere.Click
        Dim photo As PhotoInfo = mnuMarkerContext.Tag
        OSM.centerToMarker(photo.guid)
    End Sub

    Public Sub centerGoogleMaps(guid As String)
        ' Public wrapper so that other forms can center and zoom the map on a marker by its guid.
        OSM.centerAndZoomToMarker(guid)
    End Sub

    Private Sub con_ZoomHere_Click(sender As System.Object, e As System.EventArgs) Handles con_ZoomHere.Click
        Dim photo As PhotoInfo = mnuMarkerContext.Tag
        centerGoogleMaps(photo.guid)
    End Sub

    Private Sub mnuCenterAndZoomOnActiveMarker_Click(sender As System.Object, e As System.EventArgs) Handles mnuCenterAndZoomOnActiveMarker.Click
        If mapData.currentPhoto IsNot Nothing Then
            OSM.centerAndZoomToMarker(mapData.currentPhoto.guid)
        End If
    End Sub

    Private Sub mnuLocateExplorer_Click(sender As System.Object, e As System.EventArgs) Handles mnuLocateExplorer.Click
        If mapData.currentPhoto Is Nothing Then
            MsgBox("Currently there is no picture loaded", MsgBoxStyle.Information, TXT_NO_FILE_LOADED)
            Exit Sub
        End If

        ' Opens the file manager with the current photo's file selected.
        Utilities.selectFileInExplorer(mapData.currentPhoto.FileName)
    End Sub

    Private Sub mnuOpenDefaultProgram_Click(sender As System.Object, e As System.EventArgs) Handles mnuOpenDefaultProgram.Click

        If mapData.currentPhoto Is Nothing Then
            MsgBox("Currently there is no picture loaded", MsgBoxStyle.Information, TXT_NO_FILE_LOADED)
            Exit Sub
        End If

        If File.Exists(mapData.currentPhoto.FileName) = True Then
            Try
                ' With UseShellExecute, the file opens in the program associated with its type.
                Dim info As New ProcessStartInfo() With {.FileName = mapData.currentFile, .UseShellExecute = True}
                Process.Start(info)
            Catch ex As Exception
                MsgBox("Error while loading this image", MsgBoxStyle.Exclamation, "Image was not found")
            End Try
        Else
            MsgBox("The photo could not be found on your disk", MsgBoxStyle.Information, "Photo not found")
        End If
    End Sub

    Private Function getEngine() As Exporter
        ' A new Exporter is created on every call, so each export or copy works on the photos open
        ' at that moment.
        Return New Exporter(mapData.getPhotos)
    End Function

    Private Sub mnuCopyToFolder_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyToFolder.Click
        Dim exporter As Exporter = getEngine()
        ' The copy is refused when the exporter has no list or an empty one.
        If exporter.loadedList Is Nothing OrElse exporter.loadedList.Count <= 0 Then
            MsgBox("there are currently no photos loaded", MsgBoxStyle.Information, "No photos to copy")
        Else
            Dim dlg As FolderBrowserDialog = dlgFolder
            With dlg
                .Description = "Select a folder you want to copy the loaded photos to"
                .ShowNewFolderButton = True
                ' Any result other than Cancel goes ahead with the copy.
                If .ShowDialog <> Windows.Forms.DialogResult.Cancel Then

                    Using cpy As New frmCopyFiles
                        cpy.fileList = exporter.loadedList
                        cpy.destFolder = .SelectedPath
                        ' The offer to open the folder appears only when the copy form returned OK
                        ' and reports that at least one file was copied.
                        If (cpy.ShowDialog = Windows.Forms.DialogResult.OK) And cpy.someFilesCopied Then
                            If MsgBox("Do you want to open the folder with the copied files in Windows Explorer?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, "Open folder?") = MsgBoxResult.Yes Then
                                Tools.openWithDefaultProgram(.SelectedPath, False)
                            End If
                        End If
                    End Using

                End If
            End With

        End If

    End Sub

    ''' <summary>
    ''' Splits on semicolons and parses every part strictly. "4;7" gives {4, 7}, while "4;;7" or a
    ''' trailing ";" throws a FormatException on the empty part.
    ''' </summary>
    Private Function getIDarray(ids As String) As Integer()
        Dim t As String() = ids.Split(";"c)
        Dim res(t.Count - 1) As Integer

        For x As Integer = 0 To UBound(t)
            res(x) = Integer.Parse(t(x))
        Next
        Return res
    End Function

    ''' <summary>
    ''' All or nothing: one unparsable part returns an empty list. "1;x;3" gives an empty list, and
    ''' so does "", because splitting "" yields one empty part.
    ''' </summary>
    Private Function convertIDsToList(idString As String) As List(Of Integer)

        Dim values As String() = idString.Split(New Char() {";"c})
        Dim res As New List(Of Integer)

        For Each s In values
            Dim x As Integer
            If Integer.TryParse(s, x) Then
                res.Add(x)
            Else
                Return New List(Of Integer)
            End If
        Next

        Return res
    End Function

    ''' <summary>
    ''' Runs when mapData reports a closed photo. It removes that photo's marker and makes the photo
    ''' before it current.
    ''' </summary>
    Private Sub mapData_photo_Closed(index As Integer, f As PhotoInfo) Handles mapData.photo_Closed
        OSM.closeMarker(f.guid)
        closeMeasuringForm()

        Dim newIndex As Integer = getNewActiveIndex(index)
        If newIndex > -1 Then
            mapData.currentPhoto = mapData.getPhoto(newIndex)
            updatePhotoNavigatorMenu(True)
            sendPhotoInfoToGUI()
        Else
            ' Because newIndex is never negative, this close-all branch is reached only if
            ' getNewActiveIndex changes.
            closeAllOpenFiles(False)
        End If
    End Sub

    Private Sub mapData_photo_ClosedAll() Handles mapData.photo_ClosedAll
        closeAllOpenFiles(False)
    End Sub

    Private Sub mapData_photo_Selected(curPhoto As PhotoInfo) Handles mapData.photo_Selected
        ' Keeps the map marker, the navigator menu and the photo explorer in step with mapData's
        ' selection. Any open measuring form is closed along the way.
        markLocationOnMap(curPhoto)
        updatePhotoNavigatorMenu(False)
        closeMeasuringForm()
        selectInPhotoExplorer(curPhoto)
    End Sub


    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses on its singleFile_error and singleFile_read
    ''' events are wired up.
    ''' </summary>
    Private WithEvents bgSinglefileReader As New SingleFileExtractor

    ''' <summary>
    ''' Checks in order that the file exists, that its extension is allowed and that the reader is
    ''' not busy. The result arrives later through singleFile_read.
    ''' </summary>
    Private Sub loadSingleFile(filename As String)
        If File.Exists(filename) = False Then
            MessageBox.Show("The image file you tried to load doesn't exist", "Photo GPS Extractor", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        ' GetExtension keeps the leading dot and ToUpper normalises case, so "a.jpg" is checked as
        ' ".JPG" against the allowed list.
        Dim ext As String = Path.GetExtension(filename).ToUpper
        If Not Tools.getAllowedExtensions.Contains(ext) Then
            MsgBox("This file has an invalid extension. You can only open valid image files.", MsgBoxStyle.Information, "Unknown Extension")
            Exit Sub
        End If

        If bgSinglefileReader.isBusy Then
            MsgBox("The extraction could not be started: another extraction is already in progress", MsgBoxStyle.Information, "Unknown Extension")
            Exit Sub
        End If

        bgSinglefileReader.filename = filename
        ' Reverse geocoding is off for files loaded one at a time.
        bgSinglefileReader.useGeodecoder = False
        bgSinglefileReader.process()

    End Sub


    Private Sub bgSinglefileReader_singleFile_error(msg As String) Handles bgSinglefileReader.singleFile_error
        MessageBox.Show("PGE was unable to load the specified photo: " & msg, "Unable to load photo", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub
    Private Sub bgSinglefileReader_singleFile_read(photoToAdd As PhotoInfo) Handles bgSinglefileReader.singleFile_read
        ' This flag is cleared for the whole handler and set again on every exit path, including
        ' the early exit when the photo limit is reached.
        mapLoaderIsAvaiable = False
        If photoToAdd IsNot Nothing Then
            If photoToAdd.hasLocation Then

                ' A file that is already open is not added again; its existing entry is selected
                ' instead.
                If mapData.containsFile(photoToAdd.FileName) = False Then
                    ' A photo is added only while the count is below MAX_LOADED_IMAGES. For
                    ' example, with a limit of 100, the 101st photo is refused.
                    If mapData.count < MAX_LOADED_IMAGES Then
                        mapData.addPhoto(photoToAdd, False)
                    Else
                        Tools.showMessage("Unable to open this photo: you have reached the maximal number of opened photos")
                        mapLoaderIsAvaiable = True
                        Exit Sub
                    End If
                    mapData.currentPhoto = photoToAdd

                    updatePhotoNavigatorMenu(True)
                    markLocationOnMap(photoToAdd)
                Else
                    ' The existing entry becomes current, while markLocationOnMap receives the
                    ' newly read object. Both share the same guid only if the reader assigns guids
                    ' that way.
                    mapData.currentPhoto = mapData.getPhotoByFilename(photoToAdd.FileName)
                    updatePhotoNavigatorMenu(True)
                    markLocationOnMap(photoToAdd)
                End If
            Else
                Tools.showMessage("Unable to load photo: This photo doesn't have any valid GPS coordinates.")
            End If
        End If

        repeatLastTimeLine()
        mapLoaderIsAvaiable = True
    End Sub

    Sub showLocationOnMap(filename As String, Optional blockZoom As Boolean = False)
        ' A file that is already open is only reselected on the map; anything else goes through
        ' the asynchronous reader.
        If mapData.containsFile(filename) = True Then
            markLocationOnMap(mapData.getPhotoByFilename(filename))
        Else
            loadSingleFile(filename)
        End If
    End Sub

    Private Function mapZoomIsAllowed() As Boolean
        ' Automatic zoom on new markers is suppressed while the database window is loaded.
        Return Not databaseWindowIsLoaded
    End Function

    ''' <summary>
    ''' An existing marker is selected, and the map is centred only when the marker lies off-screen.
    ''' A new marker is added, after first updating the recent-files list and the last-position
    ''' settings.
    ''' </summary>
    Sub markLocationOnMap(mPhoto As PhotoInfo)
        If PhotoInfo.hasValidLocation(mPhoto) Then
            If OSM.photoExists(mPhoto.guid) Then
                OSM.selectMarker(mPhoto.guid)
                If Not OSM.IsCoordinateVisibleOnMap(mPhoto.getLocation) Then
                    OSM.centerToMarker(mPhoto.guid)
                End If
            Else
                If PhotoInfo.hasValidLocation(mPhoto) Then
                    ' disableRecentlyFileAdding is a one-shot flag: it skips the recent-files
                    ' update for a single marker and is cleared right here.
                    If disableRecentlyFileAdding Then
                        disableRecentlyFileAdding = False
                    Else
                        If My.Settings.gui_keep_recent_files AndAlso File.Exists(mPhoto.FileName) Then
                            recentlyUsedFiles.addFile(mPhoto.FileName)
                        End If
                        fillRecentlyFilesMenu()
                        writeRecentFiles()
                    End If
                    ' A missing coordinate is saved as 0 through GetValueOrDefault.
                    My.Settings.lastLat = mPhoto.latitude.GetValueOrDefault
                    My.Settings.lastLng = mPhoto.longitude.GetValueOrDefault

                    OSM.addMarker(mPhoto, mapZoomIsAllowed())

                End If
            End If
        End If
        ' Runs even when the photo has no valid location, so the GUI is refreshed in every case.
        sendPhotoInfoToGUI()
    End Sub


    Private Sub tmrCheckMap_Tick(sender As System.Object, e As System.EventArgs) Handles tmrCheckMap.Tick
        ' The timer is stopped before the modal message box, because the message box keeps
        ' processing messages and the timer would otherwise tick again behind it.
        tmrCheckMap.Enabled = False

        closeAllOpenFiles(False)
        MsgBox("A time-out occured while trying to contact the Google Maps. All photo's will be closed now.", MsgBoxStyle.Information, "Google Maps time-out")
    End Sub

    Private Function isWorkerActive() As Boolean
        Return True
    End Function

    Private Sub mnuFile_DropDownOpening(sender As Object, e As System.EventArgs) Handles mnuFile.DropDownOpening

        ' Menu items are enabled or disabled each time the menu opens, based on whether any photos
        ' are loaded.
        Dim canEnable As Boolean = (mapData.count > 0)
        mnuClosePhoto.Enabled = canEnable
        mnuCloseAllPhotos.Enabled = canEnable
        cmdSaveMap.Enabled = canEnable
        mnuSaveToGoogleEarth.Enabled = canEnable

    End Sub

    Private Sub mnuTools_Click(sender As Object, e As EventArgs) Handles mnuTools.DropDownOpened
        Dim canEnable As Boolean = (mapData.count > 0)
        ' The track log needs loaded photos and also the track integration setting to be turned
        ' on.
        mnuOpenTrackLog.Enabled = canEnable And My.Settings.gpx_track_integration_enabled
    End Sub

    Private Sub mnuExport_Click(sender As Object, e As EventArgs) Handles mnuExport.DropDownOpened

        Dim canEnable As Boolean = (mapData.count > 0)
        mnuExportAsCSV.Enabled = canEnable
        mnuCopyAsCSV.Enabled = canEnable
        mnuExportAsKML.Enabled = canEnable
        mnuExportAsHTML.Enabled = canEnable
        mnuExportGPX.Enabled = canEnable
        mnuCopyToFolder.Enabled = canEnable
        mnuExportKMZ.Enabled = canEnable

    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.DropDownOpened

        Dim canEnable As Boolean = (mapData.count > 0)
        ' About stays enabled whether or not photos are loaded.
        mnuAbout.Enabled = True

    End Sub

    Private Sub mnuContact_Click(sender As Object, e As EventArgs) Handles mnuContact.Click

        Dim success As Boolean
        ' If the mail program cannot be opened, the same address is shown in a message box
        ' instead.
        success = Tools.OpenEmail("author@mail.example", "Question about photo GPS Extract", "")
        If success = False Then MsgBox("You can contact me by sending an E-mail to author@mail.example", MsgBoxStyle.Information, "Contact author")

    End Sub

    Private Sub cmdOpenPhotoFile_Click(sender As System.Object, e As System.EventArgs) Handles cmdOpenPhotoFile.Click
        ' Uses the photo stored in the marker context menu's Tag; a file that has gone from disk
        ' gets a message instead.
        Dim photo As PhotoInfo = mnuMarkerContext.Tag
        If File.Exists(photo.FileName) Then
            Tools.openWithDefaultProgram(photo.FileName, False)
        Else
            MsgBox("The file was not found on your system", MsgBoxStyle.Information, "File not found")
        End If
    End Sub


End Class
