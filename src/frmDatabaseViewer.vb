' Lets the user search the photo database by file name, browse the matches in a virtual ListView
' and either hand a selection back to the caller or act on one photo. executeSearch copies the
' query, the regex flag and the visible row count into fields, resets the list and thumbnail
' state, and starts bgSearcher. Its DoWork scans mDatabase, sends an early partial list once
' enough matches exist, then the full list, and loadResults puts either into dbResults and resizes
' the list. Rows are built on demand from dbResults; in LargeIcon view a missing thumbnail starts
' a reader thread whose callback moves to the UI thread, stores the image and redraws. The Load
' button sets selectedItems and DialogResult OK, while the events pass single photos, folders or
' update requests to the host.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Public Class frmDatabaseViewer

#Region "events"
    ''' <summary>
    ''' Raised by loadSelectedPhoto with the full path of the first selected row, from double-click,
    ''' Enter or the context menu.
    ''' </summary>
    Public Event loadPhoto(filename As String)
    ''' <summary>
    ''' Raised only after Directory.Exists has confirmed the selected photo's folder.
    ''' </summary>
    Public Event loadDirectory(directory As String)

    ''' <summary>
    ''' Raised just before the dialog closes with Cancel, so handlers run while the form is still
    ''' open.
    ''' </summary>
    Public Event requestDatabaseUpdate()
#End Region

#Region "properties"
    ''' <summary>
    ''' Must be set before the form loads, because Load starts a search whose worker reads
    ''' mDatabase.getEntries.
    ''' </summary>
    Public WithEvents mDatabase As PhotoDatabase

    ''' <summary>
    ''' Backing store of the virtual list: a ListView item index is an index into this list, and
    ''' loadResults replaces the whole list.
    ''' </summary>
    Private dbResults As New List(Of dbEntry)

    ''' <summary>
    ''' Maps a list item index to its image index in thumbnailList; 0 means the placeholder, and no
    ''' key means not yet loaded.
    ''' </summary>
    Private currentSearchResultsImageMapper As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Records each index passed to readThumbnailForImage, repeats included; a new search replaces
    ''' the list.
    ''' </summary>
    Private currentThumbNailRequests As New List(Of Integer)
    Private receivedRequests As New List(Of Integer)

    Public Property selectedItems As List(Of String)

#End Region

    ''' <summary>
    ''' Delete clears the whole query, not one character.
    ''' </summary>
    Private Sub inpSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles inpSearch.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                executeSearch()
            Case Keys.Delete
                inpSearch.Text = String.Empty
        End Select
    End Sub

#Region "search"

    ''' <summary>
    ''' The fields below are written on the UI thread before RunWorkerAsync, so the worker reads
    ''' plain values instead of touching controls.
    ''' </summary>
    Private useRegExSearch As Boolean
    Private searchString As String
    Private visibleRows As Integer

    ''' <summary>
    ''' Only one search runs at a time; a second request while the worker is busy is refused with a
    ''' message.
    ''' </summary>
    Private Sub executeSearch()
        If bgSearcher.IsBusy Then
            MsgBox("There is currently a search in progress. Please wait a few moments", MsgBoxStyle.Information, "Wait for database")
            Return
        End If

        ' Integer assignment rounds the quotient: a client height of 300 with a 13-pixel font
        ' gives 23.08, so 23 rows.
        Me.visibleRows = lstResults.ClientSize.Height / (lstResults.Font.Height)

        Me.useRegExSearch = chkUseRegEx.Checked

        ' Filenames are upper-cased in DoWork as well, so matching ignores case: "img" finds
        ' "C:\Photos\IMG_01.JPG".
        Me.searchString = inpSearch.Text.ToUpper.Trim

        'clear the listbox: remove any leftover item and reinitialize the thumbnails list
        lstResults.VirtualListSize = 0

        ' Thumbnail mappings are keyed by item index, and old indexes would point at images of the
        ' previous results.
        Me.initializeThumbnailList()

        ' Old selected indexes would otherwise mark unrelated rows of the new results.
        Me.lstResults.SelectedIndices.Clear()

        'schedule the search on the background worker
        bgSearcher.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Called on the reader thread; Invoke reruns it synchronously on the UI thread, where
    ''' thumbnailList and the list may be touched.
    ''' </summary>
    Private Sub background_processing_completed(itemIndex As Integer, mFilename As String, mImage As Image)
        receivedRequests.Add(itemIndex)
        If Me.InvokeRequired Then
            Dim d As New Action(Of Integer, String, Image)(AddressOf background_processing_completed)
            Me.Invoke(d, New Object() {itemIndex, mFilename, mImage})
        Else
            If mImage IsNot Nothing Then
                Try
                    ' Index 0 is always the placeholder, so a new thumbnail's index is Count - 1:
                    ' with the placeholder and three thumbnails loaded, the next one gets index 4.
                    ' A copy goes in: Mono's image list keeps the object it is given, and mImage
                    ' is disposed below.
                    thumbnailList.Images.Add(New Bitmap(mImage))
                    currentSearchResultsImageMapper(itemIndex) = thumbnailList.Images.Count - 1
                Catch ex As Exception
                    Debug.print("Exception while adding to the imageList: " & ex.Message)
                    ' Mapping to the placeholder rather than leaving no key makes
                    ' getThumbIndexForListItem return 0, so the row is not requested again.
                    currentSearchResultsImageMapper(itemIndex) = 0
                End Try

                mImage.Dispose()
                mImage = Nothing
            Else
                'no thumbnail could be read: show the placeholder image
                currentSearchResultsImageMapper(itemIndex) = 0
            End If
            ' Redraw makes the ListView call RetrieveVirtualItem again, which now finds the mapped
            ' image index.
            lstResults.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Indexes with a thumbnail read already started; only a new search clears it.
    ''' </summary>
    Private pendingThumbnailRequests As New List(Of Integer)

    ''' <summary>
    ''' RetrieveVirtualItem can ask for the same row many times before its image arrives, so a row
    ''' gets at most one reader thread per search.
    ''' </summary>
    Private Sub readThumbnailForImage(itemIndex As Integer, filename As String)
        currentThumbNailRequests.Add(itemIndex)
        If pendingThumbnailRequests.Contains(itemIndex) Then
            Return
        End If

        pendingThumbnailRequests.Add(itemIndex)

        ' The reader gets thumbnailList.ImageSize as the target size and reports back through
        ' feedback.
        Dim d As New bgImageReader(itemIndex, filename, thumbnailList.ImageSize)
        d.feedback = AddressOf background_processing_completed
        Dim t As New Thread(AddressOf d.doProcess)
        ' Background threads do not keep the process alive once the form and application close.
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
        executeSearch()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and reads only mDatabase and the fields copied by executeSearch.
    ''' </summary>
    Private Sub bgSearcher_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgSearcher.DoWork
        'this routine will return a list of matching dbEntries
        Dim mList As New List(Of dbEntry)
        Dim mCount As Integer
        For Each item As dbEntry In mDatabase.getEntries
            Dim currentString As String = item.filename.ToUpper
            If useRegExSearch Then

                ' An invalid pattern makes Regex.IsMatch throw, which ends the worker and reaches
                ' RunWorkerCompleted as e.Error.
                If Regex.IsMatch(currentString, searchString) Then
                    mCount += 1
                    mList.Add(item)
                End If
            Else

                If currentString.Contains(searchString) Then
                    mCount += 1
                    mList.Add(item)
                End If
            End If

            ' Reports whenever the match count equals visibleRows, so with 23 visible rows a list
            ' of 23 entries is shown before the scan ends.
            If mCount = visibleRows Then
                'let's display the first visible rows while we reach the others...

                ' a copy, because this worker goes on appending to mList while the list shows it
                bgSearcher.ReportProgress(0, New List(Of dbEntry)(mList))

            End If

        Next

        ' The full list replaces any partial one in RunWorkerCompleted; with fewer matches than
        ' visibleRows this is the only list shown.
        e.Result = mList
    End Sub

    ''' <summary>
    ''' Keeps the rule that image 0 is the placeholder and every later image is a loaded thumbnail.
    ''' </summary>
    Private Sub initializeThumbnailList()
        'we need imagelist that keeps the thumbnails required to draw the listview...
        'we should first draw the first N images, then when the other items need to be drawn then
        ' we will add the thumbnail on demand... and use a dictionary to associate the thumbnails
        Dim waitForLoadThumbnail As Image = My.Resources.cancel

        Me.currentSearchResultsImageMapper.Clear()
        Me.pendingThumbnailRequests.Clear()
        Me.receivedRequests = New List(Of Integer)
        Me.currentThumbNailRequests = New List(Of Integer)
        thumbnailList.Images.Clear()
        thumbnailList.Images.Add(waitForLoadThumbnail)
    End Sub

    ''' <summary>
    ''' The parameter is untyped, so the list arrives as Object from either worker event and is
    ''' assigned late-bound; both events run on the UI thread.
    ''' </summary>
    Private Sub loadResults(list)
        dbResults = list

        ' Changing VirtualListSize makes the ListView ask for rows again through
        ' RetrieveVirtualItem.
        lstResults.VirtualListSize = dbResults.Count

        Me.showResultCounter()
        updateSelectionCount()
    End Sub

    Private Sub bgSearcher_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgSearcher.ProgressChanged
        loadResults(e.UserState)

    End Sub

    Private Sub bgSearcher_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgSearcher.RunWorkerCompleted
        ' An invalid regular expression ends the search with an error and no result.
        If e.Error IsNot Nothing Then
            MsgBox("Unable to search: " & e.Error.Message, MsgBoxStyle.Exclamation, "Search failed")
            Return
        End If
        loadResults(e.Result)
    End Sub

    ''' <summary>
    ''' Returns -1 when no thumbnail is mapped for the item yet; 0 is the placeholder.
    ''' </summary>
    Private Function getThumbIndexForListItem(itemIndex As Integer) As Integer

        If Me.currentSearchResultsImageMapper.ContainsKey(itemIndex) Then
            Return currentSearchResultsImageMapper(itemIndex)
        End If

        Return -1

    End Function
    ''' <summary>
    ''' The ListView calls this for each row it draws; the item is rebuilt each time from dbResults,
    ''' not stored.
    ''' </summary>
    Private Sub lstResults_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs) Handles lstResults.RetrieveVirtualItem
        Dim li As New ListViewItem
        Dim dbItem As dbEntry = dbResults(e.ItemIndex)
        With dbItem
            li.Text = .filename
            li.SubItems.Add(.exifDate.ToShortDateString & " " & .exifDate.ToShortTimeString)
        End With

        If lstResults.View = View.LargeIcon Then

            'we will try to add the images to be displayed over time
            '
            Dim thumbIndex As Integer = getThumbIndexForListItem(e.ItemIndex)
            ' First time this row is drawn with no image: show the placeholder and start reading
            ' its thumbnail.
            If thumbIndex = -1 Then
                li.ImageIndex = 0
                readThumbnailForImage(e.ItemIndex, dbItem.filename)
            Else
                li.ImageIndex = thumbIndex
            End If
            ' Icons show just the file name, while Details shows the full path.
            li.Text = Path.GetFileName(dbItem.filename)
        Else
            li.ImageIndex = 0
            Dim fname As String = dbItem.filename
            li.Text = dbItem.filename

        End If

        e.Item = li
    End Sub

    Private Sub initializeList()
        'initialize the list so that we can insert millions of photos
        With lstResults
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add("File", 550, HorizontalAlignment.Left)

            .Columns.Add("Exif Date", 120, HorizontalAlignment.Left)

            ' In virtual mode rows are not stored in the control; their number comes from
            ' VirtualListSize and their content from RetrieveVirtualItem.
            .VirtualMode = True
            .VirtualListSize = 0
            .MultiSelect = True
        End With

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The button is enabled only while at least one row is selected; more than 255 keeps the
    ''' dialog open with a message.
    ''' </summary>
    Private Sub cmdLoadFiles_Click(sender As Object, e As EventArgs) Handles cmdLoadFiles.Click
        'check the number of selected images
        If validSelectionCount() Then
            Me.selectedItems = getSelectedImages()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox(String.Format("Invalid selection: you can only import up to {0} photos at once", MAX_USER_sELECTION), MsgBoxStyle.Information, "Invalid selection")
        End If
    End Sub

    Private Sub frmDatabaseViewer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

            ' Ctrl+F moves focus to the search box and Ctrl+A selects every result.
            Case Keys.F
                If e.Control Then
                    Me.inpSearch.Select()
                End If

            Case Keys.A
                If e.Control = True Then
                    Me.selectAllItems()
                End If
        End Select
    End Sub

    Private Sub selectAllItems()
        Me.lstResults.SelectedIndices.Clear()
        ' The loop runs to dbResults.Count inclusive; the guard skips that last index, so 5
        ' results select 0 to 4.
        For i As Integer = 0 To dbResults.Count Step 1
            If i < Me.lstResults.VirtualListSize Then
                Me.lstResults.SelectedIndices.Add(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Columns and the placeholder image must exist before the first search fills rows; with an
    ''' empty search box Contains("") is true, so every entry is listed.
    ''' </summary>
    Private Sub frmDatabaseViewer_Load(sender As Object, e As EventArgs) Handles Me.Load
        initializeList()
        showResultCounter()
        initializeThumbnailList()
        updateSelectionCount()
        executeSearch()
    End Sub


    ''' <summary>
    ''' Called from several list events because selection in a virtual ListView changes through both
    ''' SelectedIndexChanged and VirtualItemsSelectionRangeChanged.
    ''' </summary>
    Private Sub updateSelectionCount()
        If lstResults.SelectedIndices.Count > 0 Then
            cmdLoadFiles.Enabled = True
            lblSelectionCount.Visible = True
            lblSelectionCount.Text = String.Format("Selected: {0}", lstResults.SelectedIndices.Count)
        Else
            lblSelectionCount.Visible = False
            cmdLoadFiles.Enabled = False
        End If

    End Sub

    Private Sub showResultCounter()
        lblResults.Text = String.Format("{0} matches", dbResults.Count)
    End Sub

    Private Sub frmDatabaseViewer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.inpSearch.Select()
    End Sub

    Private Const MAX_USER_sELECTION As Integer = 255

    Private Function validSelectionCount() As Boolean
        Dim mSelected As Integer = getSelectedImages.Count
        ' Accepts 0 to 255 selected rows.
        Return Not (mSelected < 0) AndAlso Not (mSelected > MAX_USER_sELECTION)
    End Function

    ''' <summary>
    ''' Returns the full paths in the order of SelectedIndices.
    ''' </summary>
    Private Function getSelectedImages() As List(Of String)
        getSelectedImages = New List(Of String)
        For Each Item As Integer In lstResults.SelectedIndices
            getSelectedImages.Add(dbResults(Item).filename)
        Next
    End Function

    ''' <summary>
    ''' Switching to LargeIcon makes RetrieveVirtualItem start requesting thumbnails for the rows
    ''' drawn.
    ''' </summary>
    Private Sub chkShowThumbNails_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowThumbnails.CheckedChanged
        If chkShowThumbnails.Checked Then
            lstResults.View = View.LargeIcon
        Else
            lstResults.View = View.Details
        End If
    End Sub


    Private Sub lstResults_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstResults.SelectedIndexChanged
        updateSelectionCount()

    End Sub

    Private Sub lstResults_VirtualItemsSelectionRangeChanged(sender As Object, e As ListViewVirtualItemsSelectionRangeChangedEventArgs) Handles lstResults.VirtualItemsSelectionRangeChanged
        updateSelectionCount()
    End Sub

    Private Sub lstResults_KeyDown(sender As Object, e As KeyEventArgs) Handles lstResults.KeyDown
        updateSelectionCount()
        If e.KeyCode = Keys.Return Then loadSelectedPhoto()
    End Sub

    Private Sub lstResults_MouseClick(sender As Object, e As MouseEventArgs) Handles lstResults.MouseClick
        updateSelectionCount()

    End Sub

    ''' <summary>
    ''' Items that act on one photo are enabled only with exactly one selected row; the GPX item
    ''' also needs the track setting.
    ''' </summary>
    Private Sub lstResults_MouseDown(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim singleSelection As Boolean = (lstResults.SelectedIndices.Count = 1)

            GPXTrackToolStripMenuItem.Enabled = If(My.Settings.gpx_track_integration_enabled, singleSelection, False)
            mnuOpenFolderInBatchExtractor.Enabled = singleSelection
            mnuOpenInMainForm.Enabled = singleSelection
            mnuLocateInExplorer.Enabled = singleSelection
            mnuCopyFullFilename.Enabled = singleSelection
            mnucopyPath.Enabled = singleSelection

            conOptions.Show(lstResults, e.Location)
        End If

    End Sub


    ''' <summary>
    ''' Returns the first entry of SelectedIndices, or -1 when nothing is selected.
    ''' </summary>
    Private Function getSelectedIndex(lst As ListView) As Integer

        If lst.SelectedIndices.Count > 0 Then
            Return lst.SelectedIndices(0)
        End If
        Return -1

    End Function


    ''' <summary>
    ''' Does nothing when getGpxFilename returns Nothing; an error opening the file is shown in a
    ''' message box.
    ''' </summary>
    Private Sub openTrackLog(photo As PhotoInfo)

        If photo IsNot Nothing AndAlso IO.File.Exists(photo.FileName) Then


            Dim mFilename As String = Tools.getGpxFilename(photo.FileName, photo.exifDate, True)
            If mFilename IsNot Nothing Then
                'show the file

                Try
                    Process.Start(mFilename)
                Catch ex As Exception
                    MsgBox("Unable to open the file: " & ex.Message, MsgBoxStyle.Exclamation, "Unable to open track file")
                End Try
            End If

        Else
            MsgBox("There is currently  no photo loaded", MsgBoxStyle.Information, "Impossible to load track")
        End If

    End Sub

    Private Sub LocateInExplorerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuLocateInExplorer.Click
        Dim dbPhoto As dbEntry = Nothing
        If tryGetSelectedPhoto(dbPhoto) Then
            Utilities.selectFileInExplorer(dbPhoto.filename)
        End If
    End Sub


    Private Sub OpenTrackInDefaultApplicationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenTrackInDefaultApplicationToolStripMenuItem.Click
        Dim index As Integer = getSelectedIndex(lstResults)

        ' The upper bound keeps a stale selection from indexing past a shorter result list.
        If index > -1 And index < dbResults.Count Then
            Dim dbPhoto As dbEntry = dbResults(index)

            Dim gpxFile As String = Tools.getGpxFilename(dbPhoto.filename, dbPhoto.exifDate, False)

            Utilities.openFileWithDefaultApplication(gpxFile)
        End If

    End Sub

    Private Sub OpenCorrespondingTrackInExplorerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenCorrespondingTrackInExplorerToolStripMenuItem.Click
        Dim dbPhoto As dbEntry = Nothing
        If tryGetSelectedPhoto(dbPhoto) Then
            Dim gpxFile As String = Tools.getGpxFilename(dbPhoto.filename, dbPhoto.exifDate, False)

            Utilities.selectFileInExplorer(gpxFile)
        End If
    End Sub

    ''' <summary>
    ''' On success dbPhoto holds the first selected entry; on False it is left unchanged.
    ''' </summary>
    Public Function tryGetSelectedPhoto(ByRef dbPhoto As dbEntry) As Boolean

        Dim index As Integer = getSelectedIndex(lstResults)
        If index > -1 And index < dbResults.Count Then
            dbPhoto = dbResults(index)
            Return True
        End If

        Return False

    End Function

    Private Sub loadSelectedPhoto()
        Dim dbPhoto As dbEntry = Nothing
        If tryGetSelectedPhoto(dbPhoto) Then
            RaiseEvent loadPhoto(dbPhoto.filename)
        End If

    End Sub
    Private Sub lstResults_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDoubleClick
        loadSelectedPhoto()
    End Sub

    Private Sub ShowInMainFormToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuOpenInMainForm.Click
        loadSelectedPhoto()
    End Sub

    Private Sub mnuOpenFolderInBatchExtractor_Click(sender As Object, e As EventArgs) Handles mnuOpenFolderInBatchExtractor.Click
        Dim dbPhoto As New dbEntry

        If tryGetSelectedPhoto(dbPhoto) Then
            Dim mDir As String = Path.GetDirectoryName(dbPhoto.filename)

            ' Using disposes the extractor once its modal dialog closes.
            Using frm As New frmBatchExtractor
                frm.defaultDirectory = mDir
                frm.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub mnucopyPath_Click(sender As Object, e As EventArgs) Handles mnucopyPath.Click
        Dim dbPhoto As New dbEntry

        If tryGetSelectedPhoto(dbPhoto) Then
            Tools.copyToClipboard(Path.GetDirectoryName(dbPhoto.filename))
        End If
    End Sub

    Private Sub mnuCopyFullFilename_Click(sender As Object, e As EventArgs) Handles mnuCopyFullFilename.Click
        Dim dbPhoto As New dbEntry

        If tryGetSelectedPhoto(dbPhoto) Then
            Tools.copyToClipboard(dbPhoto.filename)
        End If
    End Sub

    ''' <summary>
    ''' Passes the filenames of all current results, not only the selected ones, and runs on every
    ''' change of the check state.
    ''' </summary>
    Private Sub cmdFolders_CheckedChanged(sender As Object, e As EventArgs) Handles cmdFolders.CheckedChanged
        Dim sourceList As List(Of String) = (From entry As dbEntry In dbResults Select entry.filename).ToList

        Using frm As New frmUniqueFolders(sourceList)
            frm.ShowDialog()

        End Using
    End Sub

    Private Sub cmdUpdateDatabase_Click(sender As Object, e As EventArgs) Handles cmdUpdateDatabase.Click
        RaiseEvent requestDatabaseUpdate()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub MnuOpenFolderInMainForm_Click(sender As Object, e As EventArgs) Handles MnuOpenFolderInMainForm.Click
        Dim dbPhoto As dbEntry = Nothing
        If tryGetSelectedPhoto(dbPhoto) Then
            Dim mDir As String = Path.GetDirectoryName(dbPhoto.filename)
            If Directory.Exists(mDir) Then

                RaiseEvent loadDirectory(mDir)
            Else
                Tools.showMessage("The specified directory was not found")
            End If
        End If
    End Sub

#End Region

End Class
