' Shows photo records with their location data in a virtual-mode ListView and lets the user load,
' sort, filter, export and hand them on to other screens. All views of the data go through
' loadedPhotos: loaders append to it, deletions and sorts change it in place, and
' updateVirtualList resyncs the list's size so that RetrieveVirtualItem can build each row by
' index when it is drawn. Photos arrive from a folder, a list of paths or dropped items, each run
' through a modal extractor dialog, or from a saved XML map file. Every extraction ends in
' doPostProcessing. Callers set the public properties before the form is shown, because Load and
' Shown read them when they run, and Shown then starts any initial extraction.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports System.IO

Public Class frmBatchExtractor
    Public Delegate Function MapCanLoadItemsDelegate() As Boolean
    ''' <summary>
    ''' Raised by mnuCloseSelectedPhotos with the selected records; this form does not remove them
    ''' from its own list.
    ''' </summary>
    Public Event closePhotos(photoList As List(Of PhotoInfo))
    ''' <summary>
    ''' Raised once for each photo that the map-loading extractor reports while showOnMap runs.
    ''' </summary>
    Public Event loadPhotoLoader(ByVal file As PhotoInfo)
    ''' <summary>
    ''' Raised with True just before the map-loading dialog opens and with False once it has closed.
    ''' </summary>
    Public Event quickLoaderRequest(ByVal enable As Boolean)
    ''' <summary>
    ''' Decides whether the close-selected item appears in the multi-selection context menu.
    ''' </summary>
    Public Property openedWithMainData As Boolean
    ''' <summary>
    ''' -1 means no column has been sorted yet, so the first click on any column counts as a change
    ''' and sorts it ascending.
    ''' </summary>
    Private curSortColumn As Integer = -1
    Private curSortMethod As ListViewExtensions.SortOrder = ListViewExtensions.SortOrder.None
    ''' <summary>
    ''' The only backing store of the virtual list: row i on screen is built from loadedPhotos(i),
    ''' so every change must be followed by updateVirtualList or a Refresh.
    ''' </summary>
    Private Property loadedPhotos As New List(Of PhotoInfo)
    ''' <summary>
    ''' Paths given to the third constructor; Shown reads them only when defaultDirectory is empty.
    ''' </summary>
    Private Property filesToLoad As New List(Of String)
    ''' <summary>
    ''' Stays False until Shown, so setting the checkbox from the settings during Load does not
    ''' write the same setting straight back.
    ''' </summary>
    Private formIsLoaded As Boolean
    ''' <summary>
    ''' Gates the renamer and also decides in Shown whether the Show on map button is visible.
    ''' </summary>
    Public Property canUseRenamer As Boolean
    ''' <summary>
    ''' When non-empty, Shown reads this directory and ignores filesToLoad.
    ''' </summary>
    Public Property defaultDirectory As String = ""
    ''' <summary>
    ''' Read once during Load to enable or disable the main-screen export button.
    ''' </summary>
    Public Property canExportMainScreen As Boolean
    Private hasExported As Boolean = False
    Private Property sourceAreFilenamesOnly As Boolean = False
    ''' <summary>
    ''' Supplied by the owner. showOnMap forwards it to the map-loading extractor through a lambda,
    ''' so the value current at each call is the one used.
    ''' </summary>
    Public MapCanLoadItems As MapCanLoadItemsDelegate

    ''' <summary>
    ''' Chooses which records selectiveDeletePhotosFromList removes.
    ''' </summary>
    Private Enum USERMODE
        DELETE_PHOTOS_WITH_COORDINATES
        DELETE_PHOTOS_WITHOUT_COORDINATES
    End Enum
    ''' <summary>
    ''' COPY_PATH copies distinct folder paths, and COPY_FILENAME copies every full file name.
    ''' </summary>
    Private Enum copyMode
        COPY_PATH
        COPY_FILENAME
    End Enum

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(dataToShow As List(Of PhotoInfo))
        MyBase.New()
        InitializeComponent()
        ' Copies the caller's list so that removals and sorts here leave it as it was; the
        ' PhotoInfo objects themselves are shared.
        loadedPhotos = New List(Of PhotoInfo)(dataToShow)
    End Sub

    Public Sub New(filesToLoad As List(Of String))
        MyBase.New()
        InitializeComponent()
        ' Copied for the same reason as the photo list in the other constructor.
        Me.filesToLoad = New List(Of String)(filesToLoad)
        ' Passed to the engine as fileListMode by readBatchFileDirectoryList. Items dropped later
        ' clear it, as they may be folders.
        sourceAreFilenamesOnly = True
    End Sub

    ''' <summary>
    ''' Accepts file drops only, shown as a copy. Load also attaches this handler to the list view,
    ''' so drops are accepted over the list as well.
    ''' </summary>
    Private Sub frmBatchExtractor_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Maps the index returned by Tools.getSelectedIndex into loadedPhotos. Any value of -1 or
    ''' lower counts as no selection, and in that case selection is left untouched and False is
    ''' returned.
    ''' </summary>
    Private Function tryGetSelectedPhoto(ByRef selection As PhotoInfo) As Boolean
        Dim pos As Integer = Tools.getSelectedIndex(lstResults)
        Dim success As Boolean
        If Not Tools.getSelectedIndex(lstResults) <= -1 Then
            selection = loadedPhotos(pos)
            success = True
        Else
            success = False
        End If
        Return success
    End Function

    ''' <summary>
    ''' The menus are shown here instead of being bound to the control, so an empty selection gets
    ''' no menu at all.
    ''' </summary>
    Private Sub lstFileProperties_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstResults.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim count = lstResults.SelectedIndices.Count
            If count = 0 Then
                'nothing to do
            ElseIf count = 1 Then
                'show the default context menu
                Me.mnuContext.Show(lstResults, e.Location)
            Else
                'show the multi selection context menu
                Me.mnuContextMultiSelection.Show(lstResults, e.Location)
            End If
        End If
    End Sub

    Private Sub conShowExif_Click(sender As Object, e As EventArgs) Handles conShowExif.Click
        Dim selection As PhotoInfo = Nothing
        If Me.tryGetSelectedPhoto(selection) Then
            Tools.showExif(selection)
        End If
    End Sub

    Private Sub deleteSelectedPhotos()
        'iterate from end to start
        For i = Me.lstResults.SelectedIndices.Count - 1 To 0 Step -1
            ' Removing the highest selected index first keeps the lower ones pointing at the same
            ' records. With rows 2 and 5 selected, removing row 2 first would move the old row 5
            ' to index 4.
            Me.loadedPhotos.RemoveAt(Me.lstResults.SelectedIndices.Item(i))
        Next
        ' Shrinks VirtualListSize to the new count so that the list stops asking for rows that no
        ' longer exist.
        Me.updateVirtualList()
    End Sub
    Private Sub conClosePhoto_Click(sender As Object, e As EventArgs) Handles conClosePhoto.Click
        Me.deleteSelectedPhotos()
    End Sub

    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        MyBase.OnClosing(e)
        ' The stored size is read back by doScreenLayout the next time the form opens.
        My.Settings.batchSize = Me.Size
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Uses the saved size, or 552x448 when none is saved, and applies it unless both its height
    ''' and its width exceed 90% of the primary screen. On a 1920x1080 screen the limits are 1728
    ''' and 972: 1800x1000 is skipped, while 1800x900 is applied because its height fits.
    ''' </summary>
    Private Sub doScreenLayout()
        Dim screenwidth = Screen.PrimaryScreen.Bounds.Width
        Dim screenheight = Screen.PrimaryScreen.Bounds.Height
        Dim newSize As System.Drawing.Size
        If My.Settings.batchSize.IsEmpty Then
            newSize = New Size(552, 448)
        Else
            newSize = My.Settings.batchSize
        End If

        'If it's greater than 90% of the screen, don't resize it
        If Not (newSize.Height > (0.9 * screenheight) And newSize.Width > (0.9 * screenwidth)) Then
            Me.Size = newSize
        End If


        Exit Sub
    End Sub

    ''' <summary>
    ''' The column order here must match the sub-item order in RetrieveVirtualItem and the column
    ''' numbers used in runSorter.
    ''' </summary>
    Private Sub initializeList()
        With lstResults
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .MultiSelect = True
            .FullRowSelect = True
            .Columns.Add("File", 200, HorizontalAlignment.Left)
            .Columns.Add("Date", 110, HorizontalAlignment.Left)
            .Columns.Add("Latitude", 120, HorizontalAlignment.Left)
            .Columns.Add("Longitude", 120, HorizontalAlignment.Left)
            .Columns.Add("Elevation", 100, HorizontalAlignment.Left)
            .Columns.Add("Direction", 100, HorizontalAlignment.Left)
        End With
        Exit Sub
    End Sub

    ''' <summary>
    ''' Order matters here. The checkbox is set while formIsLoaded is still False, and the columns
    ''' exist before updateVirtualList sets the virtual size.
    ''' </summary>
    Private Sub frmBatchExtractor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.enableDragDrop(True)
        Me.chkReadSubFolders.Checked = My.Settings.batchExtractor_scan_subdirectories
        Me.mnuShowFullPath.Checked = My.Settings.showFullPath
        Me.lblAction.Text = String.Empty

        doScreenLayout()
        initializeList()
        Me.lstResults.AllowDrop = True
        updateVirtualList()

        cmdExportMain.Enabled = canExportMainScreen

        ' The form's Handles clauses cover drops on the form itself; these lines send drops on the
        ' list view to the same two handlers.
        AddHandler Me.lstResults.DragEnter, AddressOf Me.frmBatchExtractor_DragEnter
        AddHandler Me.lstResults.DragDrop, AddressOf Me.frmBatchExtractor_DragDrop

        Exit Sub
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub enableDragDrop(ByVal enable As Boolean)
        Me.lstResults.AllowDrop = enable
    End Sub

    ''' <summary>
    ''' VirtualListSize is the only thing that tells the virtual list how many rows to request, so
    ''' it is set from loadedPhotos.Count before the redraw and the count label update.
    ''' </summary>
    Private Sub updateVirtualList()
        With lstResults
            .VirtualMode = True
            .VirtualListSize = loadedPhotos.Count
            .Refresh()
        End With
        updateItemCount()
    End Sub

    ''' <summary>
    ''' Counts the records whose hasLocation is False.
    ''' </summary>
    Private Function countInvalidEntries(ByVal results As List(Of PhotoInfo)) As Integer
        Dim counter As Integer
        For Each result In results
            If Not result.hasLocation Then
                counter = counter + 1
            End If
        Next
        Return counter
    End Function

    Private Sub removeInvalidEntriesFromCollection(ByVal results As List(Of PhotoInfo))
        ' Runs backwards so that RemoveAt never shifts an item that has not yet been checked.
        For q = results.Count - 1 To 0 Step -1
            Dim element = results.Item(q)
            If Not element.hasLocation Then
                results.RemoveAt(q)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks only when at least one record lacks a location, and removes those records only on a Yes
    ''' answer. The count covers the whole list, including photos loaded by earlier extractions.
    ''' </summary>
    Private Sub removeInvalidEntriesIfDesired(ByVal results As List(Of PhotoInfo))
        If results Is Nothing Then Exit Sub

        Dim invalidPhotoCount = countInvalidEntries(results)
        If (invalidPhotoCount > 0) Then
            Dim result = MsgBox(String.Format("There are {0} photos in the list that do not possess valid GPS coordinates. Would you like to exclude these photos?", invalidPhotoCount), MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3, "Remove invalid files?")
            If (result = MsgBoxResult.Yes) Then
                removeInvalidEntriesFromCollection(results)
            End If
        End If
    End Sub

    Private Sub readBatchFolder(ByVal folder As String, ByVal includeSubDirectories As Boolean)
        ' Extraction is started before ShowDialog, so the modal dialog opens on a job that is
        ' already running. Results are appended to the existing list only if the dialog closes
        ' with OK.
        Using extractor As New frmExtractorEngine(frmExtractorEngine.operatingModes.BATCH_EXTRACTOR)
            Me.Cursor = Cursors.Default
            extractor.engine = New BatchExtractorEngine(folder, chkReadSubFolders.Checked)
            extractor.engine.singleResultMode = True
            extractor.engine.startExtraction()
            If (extractor.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                loadedPhotos.AddRange(extractor.getResults)
            End If
        End Using
        ' Runs even after a cancel, so the invalid-location prompt can still appear for photos
        ' that were already in the list.
        doPostProcessing()
    End Sub

    Private Sub readBatchFileDirectoryList(ByVal fileDirectoryList As List(Of String))
        ' Same flow as readBatchFolder, but the engine receives a list of paths, and fileListMode
        ' tells it whether those paths are plain files.
        Using extractor As New frmExtractorEngine(frmExtractorEngine.operatingModes.BATCH_EXTRACTOR)
            Me.Cursor = Cursors.Default
            extractor.engine = New BatchExtractorEngine(fileDirectoryList)
            extractor.engine.fileListMode = sourceAreFilenamesOnly
            extractor.engine.singleResultMode = True
            extractor.engine.startExtraction()
            If (extractor.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
                loadedPhotos.AddRange(extractor.getResults)
            End If
        End Using
        doPostProcessing()
    End Sub

    ''' <summary>
    ''' Shared tail of every extraction: optional removal of records without a location, then the
    ''' list resync.
    ''' </summary>
    Private Sub doPostProcessing()
        removeInvalidEntriesIfDesired(loadedPhotos)
        updateVirtualList()
    End Sub

    Private Sub cmdSelect_Click(sender As Object, e As EventArgs) Handles cmdSelect.Click
        Dim folder As String = ""
        ' The chosen folder is stored as the default in the settings before it is read.
        If Tools.askDataFolder(folder) Then
            My.Settings.defaultFolder = folder
            My.Settings.Save()
            readBatchFolder(folder, chkReadSubFolders.Checked)
        End If
    End Sub

    Private Sub cmdExportData_Click(sender As Object, e As EventArgs) Handles cmdExportData.Click
        If Me.loadedPhotos.Count > 0 Then
            ' Opens the export method menu at the centre of the button.
            Me.mnuExportMethods.Show(Me.cmdExportData, CInt(Me.cmdExportData.Width / 2), CInt(Me.cmdExportData.Height / 2))
        Else
            Tools.showMessage("Unable to continue: There is no data to export.")
        End If
    End Sub

    Private Sub lstPhotos_KeyDown(sender As Object, e As KeyEventArgs) Handles lstResults.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                deleteSelectedPhotos()
        End Select
    End Sub

    Private Sub cmdExportMain_Click(sender As Object, e As EventArgs) Handles cmdExportMain.Click
        ' Above 100 records the user must confirm, and any answer other than Yes cancels the
        ' export.
        If loadedPhotos.Count > 100 Then
            If Not MsgBox("There are over 100 photos loaded in the Batch Extractor. Exporting them to the map might take a long time. Do you want to continue?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3, "Large amount of photos loaded") = MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        ' Passes a copy of the list, so later edits here do not change the list the main screen
        ' received.
        frmMain.feedFromBatchExtractor(New List(Of PhotoInfo)(Me.loadedPhotos))
        hasExported = True
    End Sub

    Private Sub cmdExportCSV_Click(sender As Object, e As EventArgs) Handles cmdExportCSV.Click
        Dim exporter As New Exporter(Me.loadedPhotos)
        ' CSV and clipboard exports follow the full-path menu setting; the GPX, HTML, KML and KMZ
        ' exports do not set it.
        exporter.useFullPath = Me.mnuShowFullPath.Checked
        If exporter.doExport(Exporter.ExportType.EXPORT_CSV) Then
            hasExported = True
        End If
    End Sub

    Private Sub cmdExportGoogleEarth_Click(sender As Object, e As EventArgs) Handles cmdExportGoogleEarth.Click
        Dim exporter As New Exporter(Me.loadedPhotos)
        Dim savedKmlFileName As String = String.Empty
        ' The KML export runs with the exporter's GPS decoder switched off, as does the KMZ export
        ' below.
        exporter.enableGpsDecoder = False
        If exporter.doExport(Exporter.ExportType.EXPORT_KML) Then
            hasExported = True
        End If
    End Sub

    Private Sub cmdExportClipboard_Click(sender As Object, e As EventArgs) Handles cmdExportClipboard.Click
        Dim exporter As New Exporter(Me.loadedPhotos)
        exporter.useFullPath = Me.mnuShowFullPath.Checked
        If exporter.copyToCSV(False) Then
            hasExported = True
        End If
    End Sub

    Private Sub cmdExportToGPX_Click(sender As Object, e As EventArgs) Handles cmdExportToGPX.Click
        Dim exporter As New Exporter(Me.loadedPhotos)
        If exporter.doExport(Exporter.ExportType.EXPORT_GPX) Then
            hasExported = True
        End If
    End Sub

    Private Sub cmdExportHTML_Click(sender As Object, e As EventArgs) Handles cmdExportHTML.Click
        Dim exporter As New Exporter(Me.loadedPhotos)
        If exporter.doExport(Exporter.ExportType.EXPORT_HTML) Then
            hasExported = True
        End If
    End Sub

    Private Sub updateItemCount()
        Me.lblAction.Text = $"There are {Me.loadedPhotos.Count} pictures loaded"
    End Sub

    Private Sub cmdSaveMap_Click(sender As Object, e As EventArgs) Handles cmdSaveMap.Click
        Try

            ' Writes loadedPhotos with XmlSerializer as UTF-8. loadMapXML reads with the same type
            ' and encoding, so the two must change together. OverwritePrompt asks before an
            ' existing file is replaced, and any failure is shown in a message box instead of
            ' being thrown.
            Using dlg As New SaveFileDialog()
                With dlg
                    .FileName = String.Empty
                    .CheckPathExists = True
                    .OverwritePrompt = True
                    .Title = "Select a file to save your map to"
                    .Filter = Tools.PGE_Filter
                    If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        Using writer As New System.IO.StreamWriter(.FileName, False, System.Text.Encoding.UTF8)
                            Dim serializer As New System.Xml.Serialization.XmlSerializer(Me.loadedPhotos.GetType)
                            serializer.Serialize(writer, Me.loadedPhotos)
                        End Using
                        MsgBox("The file has been saved", MsgBoxStyle.Information, "Mapfile saved")
                    End If
                End With
            End Using
        Catch ex As Exception
            MsgBox("An error occured while saving the map: " & ex.Message, MsgBoxStyle.Critical, "Error while saving map")
        End Try
    End Sub

    ''' <summary>
    ''' After reporting any read or parse error this returns Nothing, and cmdMap_Click treats
    ''' Nothing as no data.
    ''' </summary>
    Private Function loadMapXML(ByVal filename As String) As List(Of PhotoInfo)
        Try
            Using reader As New System.IO.StreamReader(filename, System.Text.Encoding.UTF8)
                Dim results As New List(Of PhotoInfo)
                Dim deserializer As New System.Xml.Serialization.XmlSerializer(Me.loadedPhotos.GetType)
                results = DirectCast(deserializer.Deserialize(reader), List(Of PhotoInfo))
                Return results
            End Using
        Catch ex As Exception
            MsgBox("Error! Unable to parse the map file: " & ex.Message, MsgBoxStyle.Critical, ".PGE9 Parsing error")
            Return Nothing
        End Try
    End Function

    Private Sub cmdMap_Click(sender As Object, e As EventArgs) Handles cmdLoadMap.Click
        Using dlg As New OpenFileDialog()
            With dlg
                .FileName = String.Empty
                .CheckFileExists = True
                .Title = "Select a file to load your map from"
                .Filter = Tools.PGE_Filter
            End With
            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Declining keeps the current list unchanged.
                If (loadedPhotos.Count > 0) Then
                    Dim response = MsgBox("There are currently some photos loaded. You need to unload them first. Do you want to do this now?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3, "Unload photos?")
                    If Not (response = MsgBoxResult.Yes) Then
                        Exit Sub
                    End If
                End If
                ' The list is cleared before the file is read, so a failed load leaves it empty.
                Me.loadedPhotos.Clear()
                Me.Cursor = Cursors.WaitCursor
                Dim data = loadMapXML(dlg.FileName)
                If Not data Is Nothing Then
                    For Each info In data
                        Me.loadedPhotos.Add(info)
                    Next
                End If
                ' Resyncs even after a failed load, because the list has already been cleared.
                updateVirtualList()
                Me.Cursor = Cursors.Default
                ' Covers both a failed parse and a file that holds no records.
                If Me.loadedPhotos.Count = 0 Then
                    MsgBox("The Batch Extractor couldn't find any files to show in the list.", MsgBoxStyle.Information, "No files found")
                End If
            End If
        End Using
    End Sub

    Private Sub showOnMap()
        'disable the controls on the main screen
        RaiseEvent quickLoaderRequest(True)
        Using extractor As New frmExtractorEngine(frmExtractorEngine.operatingModes.MAP_LOADER)
            ' Wrapped in a lambda so the owner's delegate is read at every call instead of being
            ' captured when the dialog is built.
            extractor.MapCanLoadItems = Function() Me.MapCanLoadItems.Invoke()
            AddHandler extractor.add_photo_to_map, Sub(file As PhotoInfo)
                                                       RaiseEvent loadPhotoLoader(file)
                                                   End Sub
            Me.Cursor = Cursors.Default
            ' Feeds the file names of the current list in its current sort order. fileListMode is
            ' True and singleResultMode is False, unlike in the two batch readers.
            extractor.engine = New BatchExtractorEngine(Me.GetDisplayedEntries)
            extractor.engine.fileListMode = True
            extractor.engine.singleResultMode = False
            extractor.engine.startExtraction()
            extractor.ShowDialog()
            RaiseEvent quickLoaderRequest(False)
        End Using
    End Sub

    Private Sub cmdShowOnMap_Click(sender As Object, e As EventArgs) Handles cmdShowOnMap.Click
        Me.showOnMap()
    End Sub

    Private Sub mnuExportKMZ_Click(sender As Object, e As EventArgs) Handles mnuExportKMZ.Click
        Dim exporter As New Exporter(Me.loadedPhotos)
        Dim savedKmlFileName As String = String.Empty
        exporter.enableGpsDecoder = False
        If exporter.doExport(Exporter.ExportType.EXPORT_KMZ) Then
            hasExported = True
        End If
    End Sub

    Private Sub cmdRenamer_Click(sender As Object, e As EventArgs) Handles cmdRenamer.Click
        ' When canUseRenamer is False, only an explanatory message is shown.
        If Me.canUseRenamer Then
            If Me.loadedPhotos.Count = 0 Then
                Tools.showMessage("There are no files to rename")
            Else
                ' The renamer receives this same list instance, not a copy, and may change its
                ' records; the list is refreshed afterwards for that reason.
                Using renamer As New frmRenamer(Me.loadedPhotos)
                    renamer.ShowDialog()
                End Using
                updateVirtualList()
            End If
        Else
            Tools.showMessage("The renaming function can only be applied to files that were initially extracted within the batch extractor.")
        End If
    End Sub

    Private Sub clearCompleteList()
        loadedPhotos.Clear()
        updateVirtualList()
    End Sub

    Private Sub mnuCloseAllOpenFiles_Click(sender As Object, e As EventArgs) Handles mnuCloseAllOpenFiles.Click
        Me.clearCompleteList()
    End Sub

    ''' <summary>
    ''' Joins the given names one per line and copies them to the clipboard.
    ''' </summary>
    Private Sub copyListToClipboard(allFilenames As List(Of String))
        Dim output As New StringBuilder
        For Each fileName In allFilenames
            output.AppendLine(fileName)
        Next
        Tools.copyToClipboard(output.ToString)
    End Sub

    Private Sub mnuDeletePhotosWithoutCoordinates_Click(sender As Object, e As EventArgs) Handles mnuDeletePhotosWithoutCoordinates.Click
        selectiveDeletePhotosFromList(USERMODE.DELETE_PHOTOS_WITHOUT_COORDINATES)
    End Sub

    Private Sub mnuDeletePhotosWithCoordinates_Click(sender As Object, e As EventArgs) Handles mnuDeletePhotosWithCoordinates.Click
        selectiveDeletePhotosFromList(USERMODE.DELETE_PHOTOS_WITH_COORDINATES)
    End Sub

    Private Sub selectiveDeletePhotosFromList(mode As USERMODE)
        For i = Me.loadedPhotos.Count - 1 To 0 Step -1
            ' A record is removed only when it matches the mode. WITH_COORDINATES removes records
            ' whose hasLocation is True, and any other mode removes those whose hasLocation is
            ' False. For example, with A located and B not, WITHOUT_COORDINATES leaves only A.
            If (mode = USERMODE.DELETE_PHOTOS_WITH_COORDINATES AndAlso Me.loadedPhotos(i).hasLocation) OrElse (mode <> USERMODE.DELETE_PHOTOS_WITH_COORDINATES AndAlso Not Me.loadedPhotos(i).hasLocation) Then
                Me.loadedPhotos.RemoveAt(i)
            End If
        Next
        Me.updateVirtualList()
    End Sub

    Private Sub chkReadSubFolders_CheckedChanged(sender As Object, e As EventArgs) Handles chkReadSubFolders.CheckedChanged
        ' Skips the save while Load sets the checkbox from the stored value.
        If Me.formIsLoaded Then
            My.Settings.batchExtractor_scan_subdirectories = Me.chkReadSubFolders.Checked
            My.Settings.Save()
        End If
    End Sub

    Private Sub frmBatchExtractor_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Set here, after Load, so that later user changes to the checkbox are saved.
        Me.formIsLoaded = True
        Me.cmdShowOnMap.Visible = Me.canUseRenamer
        ' A non-empty defaultDirectory is read as a one-item path list and takes priority over
        ' filesToLoad.
        If Not String.IsNullOrEmpty(defaultDirectory) Then
            Dim directory As New List(Of String) From {defaultDirectory}
            readBatchFileDirectoryList(directory)
        ElseIf Me.filesToLoad IsNot Nothing AndAlso Me.filesToLoad.Count > 0 Then
            Me.readBatchFileDirectoryList(filesToLoad)
        End If
    End Sub

    ''' <summary>
    ''' Builds row e.ItemIndex from loadedPhotos when the list needs it. The sub-items follow the
    ''' column order of initializeList, the Tag holds the record's guid, and rows without a location
    ''' are tinted orange-red.
    ''' </summary>
    Private Sub lstPhotos_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs) Handles lstResults.RetrieveVirtualItem
        Dim proc = loadedPhotos(e.ItemIndex)
        Dim item As New ListViewItem
        With item
            .Tag = proc.guid
            ' The menu's check state is read each time a row is built, so toggling it and calling
            ' Refresh changes the display without reloading anything.
            If mnuShowFullPath.Checked Then
                .Text = proc.FileName
            Else
                .Text = Path.GetFileName(proc.FileName)
            End If
            .SubItems.Add(proc.exifDate.ToShortDateString & " " & proc.exifDate.ToShortTimeString)
            .SubItems.Add(proc.getFormattedLatitude(My.Settings.GPS_Format, False))
            .SubItems.Add(proc.getFormattedLongitude(My.Settings.GPS_Format, False))
            .SubItems.Add(proc.getFormattedElevation(My.Settings.elevationInMeter, True))
            If proc.direction.HasValue Then
                .SubItems.Add(proc.getFormattedDirection(My.Settings.DIRECTION_Format, True))
            Else
                ' An empty sub-item keeps every row at six columns when no direction is stored.
                .SubItems.Add("")
            End If
            .ToolTipText = proc.FileName
            If proc.hasLocation = False Then
                item.BackColor = Color.OrangeRed
            End If
        End With
        e.Item = item
    End Sub

    Private Sub frmBatchExtractor_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape closes the dialog, F5 opens the viewer, and Ctrl+Shift+L clears the whole
                ' list without asking.
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Case Keys.F5
                Me.runPhotoViewer()
            Case Keys.L
                If e.Control = True And e.Shift = True Then
                    clearCompleteList()
                End If
        End Select
    End Sub

    Private Sub mnuCopySelectedFilenames_Click(sender As Object, e As EventArgs) Handles mnuCopySelectedFilenames.Click
        Dim output As New StringBuilder
        ' Names are copied in SelectedIndices order, one per line, and the clipboard is left alone
        ' when nothing is selected.
        For i = 0 To Me.lstResults.SelectedIndices.Count - 1
            output.AppendLine(Me.loadedPhotos(Me.lstResults.SelectedIndices(i)).FileName)
        Next
        If output.Length > 0 Then
            Tools.copyToClipboard(output.ToString)
        End If
    End Sub

    Public Function GetSelectedPhotoInfos() As List(Of PhotoInfo)
        Dim selectedPhotos As New List(Of PhotoInfo)
        For Each index As Integer In Me.lstResults.SelectedIndices
            ' Indices outside the current list are skipped instead of throwing.
            If index >= 0 AndAlso index < Me.loadedPhotos.Count Then
                selectedPhotos.Add(Me.loadedPhotos(index))
            End If
        Next
        Return selectedPhotos
    End Function

    ''' <summary>
    ''' Collects the full file names into the collection type that DataObject.SetFileDropList
    ''' expects.
    ''' </summary>
    Public Function getFileNamesFromList(sourceList As List(Of PhotoInfo)) As System.Collections.Specialized.StringCollection
        Dim output As New System.Collections.Specialized.StringCollection
        For Each item As PhotoInfo In sourceList
            output.Add(item.FileName)
        Next
        Return output
    End Function

    ''' <summary>
    ''' Drags the selected photos out of the list as a file drop list of their paths, allowing copy
    ''' only.
    ''' </summary>
    Private Sub lstPhotos_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lstResults.ItemDrag
        Dim selectedData = Me.GetSelectedPhotoInfos
        If selectedData.Count > 0 Then
            Dim filenames = Me.getFileNamesFromList(selectedData)
            Dim drop As New DataObject
            drop.SetFileDropList(filenames)
            Me.lstResults.DoDragDrop(drop, DragDropEffects.Copy)
        End If
    End Sub

    Private Sub frmBatchExtractor_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop
        Dim Data As IDataObject = e.Data
        If Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim files() As String = CType(Data.GetData(DataFormats.FileDrop), String())
            ' Dropped items are appended through the same extractor path used for the initial
            ' load.
            If files.Count > 0 Then
                Me.sourceAreFilenamesOnly = False
                Me.readBatchFileDirectoryList(files.ToList)
            End If
        End If
    End Sub

    Private Sub mnuShowFullPath_Click(sender As Object, e As EventArgs) Handles mnuShowFullPath.Click
        ' Toggles the check state by hand and then only redraws, because rows read the check state
        ' as they are built. The new setting is written to disk with the other settings in
        ' OnClosing.
        Me.mnuShowFullPath.Checked = Not mnuShowFullPath.Checked
        My.Settings.showFullPath = Me.mnuShowFullPath.Checked
        lstResults.Refresh()
    End Sub
    ''' <summary>
    ''' The filename mode copies every full path. The path mode keeps each folder once, in
    ''' first-seen order, so C:\a\1.jpg, C:\a\2.jpg and C:\b\3.jpg give C:\a and C:\b. The Contains
    ''' check is case-sensitive, so C:\A and C:\a would both be kept.
    ''' </summary>
    Private Sub copyListToClipboard(ByVal mode As copyMode)
        Dim usablePaths As New List(Of String)
        For Each item As PhotoInfo In Me.loadedPhotos
            If mode = copyMode.COPY_FILENAME Then
                usablePaths.Add(item.FileName)
            Else
                Dim folderPath As String = Path.GetDirectoryName(item.FileName)
                If Not usablePaths.Contains(folderPath) Then
                    usablePaths.Add(folderPath)
                End If
            End If
        Next
        If usablePaths.Count > 0 Then
            Tools.copyToClipboard(String.Join(Environment.NewLine, usablePaths))
        Else
            Tools.showMessage("There is no data to show")
        End If
        Exit Sub
    End Sub

    Private Sub mnuDelete_Click(sender As Object, e As EventArgs) Handles mnuDelete.Click
        Me.deleteSelectedPhotos()
    End Sub

    Private Sub mnuCopyVisiblePaths_Click(sender As Object, e As EventArgs) Handles mnuCopyVisiblePaths.Click
        Me.copyListToClipboard(copyMode.COPY_PATH)
    End Sub

    Private Sub mnuCopyVisibleFiles_Click(sender As Object, e As EventArgs) Handles mnuCopyVisibleFiles.Click
        Me.copyListToClipboard(copyMode.COPY_FILENAME)
    End Sub

    Private Sub lstPhotos_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDoubleClick
        Dim selection As PhotoInfo = Nothing
        If Me.tryGetSelectedPhoto(selection) Then
            Tools.openPhotoInfoFile(selection)
        End If
    End Sub

    Private Sub mnuLocateInExplorer_Click(sender As Object, e As EventArgs) Handles mnuLocateInExplorer.Click
        Dim selection As PhotoInfo = Nothing
        If Me.tryGetSelectedPhoto(selection) Then
            ' Checks that the file exists before starting Explorer, so a moved file gives a
            ' message instead of an Explorer error.
            If File.Exists(selection.FileName) Then
                Try
                    ' The /select, switch opens the containing folder with the file highlighted,
                    ' and the path is quoted so that spaces survive.
                    System.Diagnostics.Process.Start("explorer.exe", "/select,""" & selection.FileName & """")
                Catch ex As Exception
                    MsgBox("An error occured while selecting the photo: " & ex.Message, MsgBoxStyle.Critical, "Error while opening photo")
                End Try
            Else
                MsgBox("The file was not found on your system", MsgBoxStyle.Information, "File not found")
            End If
        End If
    End Sub

    Private Sub mnuOpenPhotoFile_Click(sender As Object, e As EventArgs) Handles mnuOpenPhotoFile.Click
        Dim selection As PhotoInfo = Nothing
        If Me.tryGetSelectedPhoto(selection) Then
            ' The existence check keeps a missing file from reaching the default-program call.
            If File.Exists(selection.FileName) Then
                Tools.openWithDefaultProgram(selection.FileName, False)
            Else
                MsgBox("The file was not found on your system", MsgBoxStyle.Information, "File not found")
            End If
        End If
    End Sub

    Private Sub mnuShowStatistics_Click(sender As Object, e As EventArgs) Handles mnuShowStatistics.Click
        Using stats As New frmPhotoStatistics(Me.loadedPhotos)
            stats.ShowDialog()
        End Using
    End Sub

    Private Sub ViewToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles ViewToolStripMenuItem.DropDownOpening
        ' Statistics are offered only while at least one photo is loaded.
        Dim hasElements = Me.loadedPhotos.Count > 0
        Me.mnuShowStatistics.Enabled = hasElements
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub resetColumnSort()
        Me.curSortMethod = ListViewExtensions.SortOrder.None
        ListViewExtensions.SetSortIcon(lstResults, 0, Me.curSortMethod)
    End Sub

    Private Sub lstPhotos_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstResults.ColumnClick
        ' Clicking a new column sorts it ascending, and clicking the same column again switches
        ' between descending and ascending. Column 2 clicked three times gives Ascending, then
        ' Descending, then Ascending.
        Dim columnChanged As Integer = e.Column
        If Me.curSortColumn = columnChanged Then
            If Not Me.curSortMethod = ListViewExtensions.SortOrder.Descending Then
                Me.curSortMethod = ListViewExtensions.SortOrder.Descending
            ElseIf Not Me.curSortMethod = ListViewExtensions.SortOrder.Ascending Then
                Me.curSortMethod = ListViewExtensions.SortOrder.Ascending
            End If
        Else
            Me.curSortMethod = ListViewExtensions.SortOrder.Ascending
        End If
        ListViewExtensions.SetSortIcon(lstResults, columnChanged, Me.curSortMethod)
        Me.curSortColumn = columnChanged
        runSorter()
    End Sub

    ''' <summary>
    ''' Sorts loadedPhotos itself, so after Refresh the row indices used by the selection and the
    ''' menus refer to the new order. Descending swaps the comparer arguments. Nullable values
    ''' compare through GetValueOrDefault, so a missing latitude sorts as 0, for example between
    ''' -1.5 and 2.0. Column 5 has no case here, so clicking it leaves the order as it was.
    ''' </summary>
    Private Sub runSorter()
        Select Case Me.curSortColumn
            Case 0
                Select Case Me.curSortMethod
                    Case ListViewExtensions.SortOrder.Ascending
                        Me.loadedPhotos.Sort(Function(x, y) x.FileName.CompareTo(y.FileName))
                    Case ListViewExtensions.SortOrder.Descending
                        Me.loadedPhotos.Sort(Function(x, y) y.FileName.CompareTo(x.FileName))
                End Select
            Case 1
                Select Case Me.curSortMethod
                    Case ListViewExtensions.SortOrder.Ascending
                        Me.loadedPhotos.Sort(Function(x, y) x.exifDate.CompareTo(y.exifDate))
                    Case ListViewExtensions.SortOrder.Descending
                        Me.loadedPhotos.Sort(Function(x, y) y.exifDate.CompareTo(x.exifDate))
                End Select
            Case 2
                Select Case Me.curSortMethod
                    Case ListViewExtensions.SortOrder.Ascending
                        Me.loadedPhotos.Sort(Function(x, y) x.latitude.GetValueOrDefault.CompareTo(y.latitude.GetValueOrDefault))
                    Case ListViewExtensions.SortOrder.Descending
                        Me.loadedPhotos.Sort(Function(x, y) y.latitude.GetValueOrDefault.CompareTo(x.latitude.GetValueOrDefault))
                End Select
            Case 3
                Select Case Me.curSortMethod
                    Case ListViewExtensions.SortOrder.Ascending
                        Me.loadedPhotos.Sort(Function(x, y) x.longitude.GetValueOrDefault.CompareTo(y.longitude.GetValueOrDefault))
                    Case ListViewExtensions.SortOrder.Descending
                        Me.loadedPhotos.Sort(Function(x, y) y.longitude.GetValueOrDefault.CompareTo(x.longitude.GetValueOrDefault))
                End Select
            Case 4
                Select Case Me.curSortMethod
                    Case ListViewExtensions.SortOrder.Ascending
                        Me.loadedPhotos.Sort(Function(x, y) x.elevation.GetValueOrDefault.CompareTo(y.elevation.GetValueOrDefault))
                    Case ListViewExtensions.SortOrder.Descending
                        Me.loadedPhotos.Sort(Function(x, y) y.elevation.GetValueOrDefault.CompareTo(x.elevation.GetValueOrDefault))
                End Select
        End Select
        Me.lstResults.Refresh()
    End Sub

    ''' <summary>
    ''' Returns the full file names in the current list order, which the viewer and the map loader
    ''' depend on for index alignment.
    ''' </summary>
    Private Function GetDisplayedEntries() As List(Of String)
        Dim result As New List(Of String)
        For Each element In Me.loadedPhotos
            result.Add(element.FileName)
        Next
        Return result
    End Function

    Private Sub runPhotoViewer()
        If Me.loadedPhotos.Count > 0 Then
            Dim allFilenames As List(Of String) = Me.GetDisplayedEntries
            Using viewer As New frmFullScreenViewer(allFilenames)
                ' Opens at the selected row, passing on whatever getSelectedIndex returns when no
                ' row is selected.
                viewer.desiredStartIndex = Tools.getSelectedIndex(lstResults)
                viewer.ShowDialog()
            End Using
        Else
            Tools.showMessage("There are currently no photos loaded")
        End If
    End Sub

    Private Sub cmdFullScreenViewer_Click(sender As Object, e As EventArgs) Handles cmdFullScreenViewer.Click
        runPhotoViewer()
    End Sub

    Private Sub mnuCloseSelectedPhotos_Click(sender As Object, e As EventArgs) Handles mnuCloseSelectedPhotos.Click
        Dim listOfPhotos As New List(Of PhotoInfo)
        ' Collects the records behind the selected rows and raises the event only when at least
        ' one is selected.
        For i = 0 To Me.lstResults.SelectedIndices.Count - 1
            listOfPhotos.Add(Me.loadedPhotos(Me.lstResults.SelectedIndices(i)))
        Next
        If listOfPhotos.Count > 0 Then
            RaiseEvent closePhotos(listOfPhotos)
        End If
    End Sub

    Private Sub mnuContextMultiSelection_Opening(sender As Object, e As CancelEventArgs) Handles mnuContextMultiSelection.Opening
        ' Close selected is offered only when the form was opened with the main screen's data.
        Me.mnuCloseSelectedPhotos.Visible = Me.openedWithMainData
    End Sub

    Private Sub mnuShowListOfFolders_Click(sender As Object, e As EventArgs) Handles mnuShowListOfFolders.Click
        If Me.loadedPhotos.Count > 0 Then
            ' Hands every loaded file name, duplicates included, to the folder list form.
            Dim rawList = Me.loadedPhotos.Select(Function(result) result.FileName).ToList
            Using foldersForm As New frmUniqueFolders(rawList)
                foldersForm.ShowDialog()
            End Using
        Else
            Tools.showMessage("There are currently no photos loaded")
        End If
    End Sub

    Private Sub mnuOpenGpx_Click(sender As Object, e As EventArgs) Handles mnuOpenGpx.Click
        Dim selection As PhotoInfo = Nothing
        If Me.tryGetSelectedPhoto(selection) Then
            ' Passes the photo's date along with its path so that a matching GPX file can be
            ' looked up.
            Tools.openGpxFileForFile(selection.FileName, selection.exifDate)
        Else
            MsgBox("The file was not found on your system", MsgBoxStyle.Information, "File not found")
        End If
    End Sub

    Private Sub mnuContext_Opening(sender As Object, e As CancelEventArgs) Handles mnuContext.Opening
        ' The GPX item appears only while the GPX track integration setting is on.
        mnuOpenGpx.Visible = My.Settings.gpx_track_integration_enabled
    End Sub

    Private Sub mnuShowProperties_Click(sender As Object, e As EventArgs) Handles mnuShowProperties.Click
        Dim selection As PhotoInfo = Nothing
        If Me.tryGetSelectedPhoto(selection) Then
            ' Shows the selected record's properties in a modal dialog.
            Using properties As New frmMarkerInfo(selection)
                properties.ShowDialog()
            End Using
        End If
    End Sub

End Class
