Public Class frmDatabaseImporter

    Public WithEvents mPhotoDatabase As PhotoDatabase
    Public Property photoRootDirectory As String
    Dim photosAdded As New List(Of String)
    Dim photosRemoved As New List(Of String)
    Dim photosSkipped As New List(Of String)
    Dim completeFeedback As New List(Of dbEntry)
    Dim indexerPaused As Boolean = False
    Dim masterResultData As New List(Of dbEntry)
    Dim filteredMasterResultData As New List(Of dbEntry)

    ''' <summary>
    ''' default constructor
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.photoRootDirectory = My.Settings.photodatabase_root

    End Sub

    ''' <summary>
    ''' constructor with a specified directory
    ''' </summary>
    ''' <param name="basePath">path to photos</param>
    ''' <remarks></remarks>
    Public Sub New(basePath As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.photoRootDirectory = basePath

    End Sub

    ''' <summary>
    ''' set up properties of result list view
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub initializeList()
        With lstResults
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add("File", 455, HorizontalAlignment.Left)
            .Columns.Add("Status", 105, HorizontalAlignment.Left)
            ' In virtual mode the rows come from lstResults_RetrieveVirtualItem, which indexes
            ' filteredMasterResultData. VirtualListSize must never exceed that list's count, or
            ' the lookup goes out of range.
            .VirtualMode = True
            ' Starts empty so no rows are requested before a scan has produced data.
            .VirtualListSize = 0
            .MultiSelect = False
        End With
    End Sub

    ''' <summary>
    ''' users want to close the window check if processing is happening and let the user make decision
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmDatabaseImporter_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Debug.print("entering formclosing")
        ' Only a user-initiated close asks for confirmation; other close reasons let the form
        ' close while processing.
        If e.CloseReason = CloseReason.UserClosing Then
            If mPhotoDatabase.isProcessingData Then
                Debug.print("database still occuped")
                If userWantsToQuit() Then
                    mPhotoDatabase.abortImporting()
                    ' Setting a WithEvents field to Nothing removes its Handles subscriptions, so
                    ' later events from the aborted import no longer reach this form.
                    mPhotoDatabase = Nothing
                Else
                    ' Keeps the dialog open and the import running.
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' load the window, initialize ui elements
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmDatabaseImporter_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        initializeList()
        cmdExclude.Visible = False
        cmdPause.Visible = False
        setPauseButton()
    End Sub

    Private Function userWantsToQuit() As Boolean
        Debug.print("entering userWantsToQuit")
        ' YesNoCancel with the third button as default makes Cancel the Enter choice. No and
        ' Cancel both return False and keep processing.
        Dim r As Integer = MsgBox("The program is currently processing images. Are you sure you want to exit now? The processing will be terminated immediately and the database will not be saved.", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + vbDefaultButton3, "Terminate Import?")
        Return r = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' handles clicks on the cancel button, checks for data processing that would be aborted
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click

        Debug.print("clicked cancel")
        If mPhotoDatabase.isProcessingData Then
            If userWantsToQuit() Then
                mPhotoDatabase.abortImporting()
            Else
                Exit Sub
            End If
        End If

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' begin processing images and updating the database
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub startScan()

        Debug.print("start scan clicked")

        If Not mPhotoDatabase.isProcessingData Then

            Debug.print("running now ...")

            'update ui
            cmdStart.Enabled = False
            ' Hides the previous results while the new scan runs; the old filtered data stays in
            ' memory until the next completion.
            lstResults.VirtualListSize = 0
            cmdPause.Visible = True
            setMouseButtonBusy(True)

            Debug.print("starting to set mPhotoDatabase properties ...")
            ' The root is passed on every start, so a changed photoRootDirectory takes effect on
            ' the next scan.
            mPhotoDatabase.setPhotoRootDirectory(photoRootDirectory)

            mPhotoDatabase.updateNow()

        Else
            MsgBox("The indexer is already processing data.", MsgBoxStyle.Information, "Indexer busy")
        End If
    End Sub

    ''' <summary>
    ''' handles clicks on start button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdStart_Click(sender As System.Object, e As System.EventArgs) Handles cmdStart.Click
        startScan()
    End Sub

    ''' <summary>
    ''' called after database has terminated early
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mPhotoDatabase_updateCancelled() Handles mPhotoDatabase.updateCancelled

        'update ui
        cmdStart.Enabled = True
        cmdExclude.Visible = False
        'pause button reset in update complete
        prgStatus.Style = ProgressBarStyle.Continuous
        prgStatus.Value = 100
        setMouseButtonBusy(False)
        prgStatus.Value = 0
        lblStatus.Text = "Press START to begin the scanning process ..."

    End Sub

    ''' <summary>
    ''' called when database has completed
    ''' </summary>
    ''' <param name="photosAdded"></param>
    ''' <param name="photosRemoved"></param>
    ''' <param name="photosSkipped"></param>
    ''' <remarks></remarks>
    Private Sub mPhotoDatabase_updateCompleted(photosAdded As List(Of String), photosRemoved As List(Of String), photosSkipped As List(Of String), completeFeedback As List(Of dbEntry)) Handles mPhotoDatabase.updateCompleted

        ' Recorded only when a scan completes, never when it is cancelled.
        My.Settings.photodatabase_last_scan = DateTime.Now

        'update ui
        cmdPause.Visible = False

        'consolidate data
        Me.photosSkipped = photosSkipped
        ' The parameters share the fields' names, so Me. is what sends these assignments to the
        ' fields. Without it each parameter would be assigned to itself.
        Me.photosAdded = photosAdded
        Me.photosRemoved = photosRemoved
        Me.completeFeedback = completeFeedback

        createMasterFilter()

        updateListViewFilter()

        cmdStart.Enabled = True
        setMouseButtonBusy(False)
        lblStatus.Text = String.Format("Import completed. {0} files added, {1} files removed, {2} fails", photosAdded.Count, photosRemoved.Count, photosSkipped.Count)
        prgStatus.Style = ProgressBarStyle.Continuous
        prgStatus.Value = 100
        ' The exclusion link is offered only when the scan skipped at least one file.
        cmdExclude.Visible = photosSkipped.Count > 0

    End Sub


    ''' <summary>
    ''' set up a master list that holds all the scanned files
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub createMasterFilter()
        masterResultData.Clear()
        For Each dbr As dbEntry In completeFeedback
            masterResultData.Add(dbr)
        Next
    End Sub

    ''' <summary>
    ''' run the files through the filter so that the right data is displayed in ui list
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub runFilter()
        filteredMasterResultData.Clear()
        ' Each entry is kept only if its result type's checkbox is ticked, and the scan order is
        ' preserved. For example, with 3 added, 1 removed and 2 skipped entries and Removed
        ' unticked, 5 rows remain. Entries of any other result type are never listed.
        For Each dbr As dbEntry In completeFeedback

            If Me.chkAdded.Checked Then
                If dbr.ScanResultType = dbEntry.scanResults.FILE_ADDED Then
                    filteredMasterResultData.Add(dbr)
                End If
            End If

            If Me.chkRemoved.Checked Then
                If dbr.ScanResultType = dbEntry.scanResults.FILE_REMOVED Then
                    filteredMasterResultData.Add(dbr)
                End If
            End If

            If Me.chkFailed.Checked Then
                If dbr.ScanResultType = dbEntry.scanResults.FILE_SKIPPED_NO_GPS OrElse dbr.ScanResultType = dbEntry.scanResults.FILE_SKIPPED_NO_DATE Then
                    filteredMasterResultData.Add(dbr)
                End If
            End If

        Next

        ' The size is set only after the filtered list is rebuilt, so the list view never asks for
        ' an index the list lacks. Refresh is needed because items are fetched on demand and old
        ' rows would stay painted.
        Me.lstResults.VirtualListSize = filteredMasterResultData.Count
        Me.lstResults.Refresh()

    End Sub

    ''' <summary>
    ''' called during the databse update process to change status infos
    ''' </summary>
    ''' <param name="progress"></param>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Private Sub mPhotoDatabase_updateFeedback(progress As Integer, message As String) Handles mPhotoDatabase.updateFeedback
        ' -1 means progress is unknown, so the bar switches to marquee animation.
        If progress = -1 Then
            prgStatus.Style = ProgressBarStyle.Marquee
            prgStatus.MarqueeAnimationSpeed = 10
            prgStatus.Value = 50
            prgStatus.Minimum = 0
            prgStatus.Maximum = 100
        Else
            prgStatus.Style = ProgressBarStyle.Continuous
            ' Any other value is used directly as the bar position. It must lie in 0 to 100, the
            ' bar's range, or the ProgressBar throws.
            prgStatus.Value = progress
        End If

        lblStatus.Text = message

    End Sub

    ''' <summary>
    ''' refresh the listview based on active checkboxes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub updateListViewFilter()
        runFilter()
    End Sub

    ''' <summary>
    ''' checked status on any of the checkboxes changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chk_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkFailed.CheckedChanged, chkRemoved.CheckedChanged, chkAdded.CheckedChanged
        updateListViewFilter()
    End Sub

    ''' <summary>
    ''' called by listview for all visible items, draw them
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstResults_RetrieveVirtualItem(sender As Object, e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles lstResults.RetrieveVirtualItem
        Dim i As Integer = e.ItemIndex

        ' A fresh item is built on every request; nothing is cached between calls.
        Dim lvi As New ListViewItem
        With lvi
            .Text = filteredMasterResultData(i).filename
            .SubItems.Add(filteredMasterResultData(i).getTypeAsString())
        End With

        e.Item = lvi
    End Sub

    ''' <summary>
    ''' add skipped files to exclusion list
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdExclude_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles cmdExclude.LinkClicked
        If MsgBox("Are you sure you want to add the skipped files to the Exclusion List? The program won't attempt to scan excluded files during future database imports.", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, "Add to exclusion list?") = MsgBoxResult.Yes Then
            ' Uses the skipped list from the most recently completed scan.
            mPhotoDatabase.addExclusions(photosSkipped)
            MsgBox("The failed files have been added to the file exclusion list", MsgBoxStyle.OkOnly, "Files added to exclusion list")
        End If
    End Sub

    ''' <summary>
    ''' toggle pause processing db 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdPause_Click(sender As System.Object, e As System.EventArgs) Handles cmdPause.Click
        ' Pausing does nothing unless an import is running.
        If mPhotoDatabase.isProcessingData Then
            Me.indexerPaused = Not Me.indexerPaused
            setPauseButton()
            ' The wait cursor is shown while running and cleared while paused.
            setMouseButtonBusy(Not Me.indexerPaused)
            mPhotoDatabase.setPause(Me.indexerPaused)
        End If
    End Sub

    Private Sub setMouseButtonBusy(isBusy As Boolean)
        If isBusy Then
            Me.Cursor = Cursors.WaitCursor
        Else
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' set pause button caption
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setPauseButton()
        If Me.indexerPaused Then
            cmdPause.Text = "Resume"
        Else
            cmdPause.Text = "Pause"
        End If
    End Sub

    Private Sub lstResults_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstResults.MouseDown
        ' The context menu opens only on a right click with a row selected, so its handlers
        ' normally have a file to act on.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso Tools.getSelectedIndex(lstResults) > -1 Then
            conOptions.Show(lstResults, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Returns the file of the selected row in the filtered list, or an empty string when nothing
    ''' is selected; callers skip empty results.
    ''' </summary>
    Public Function getSelectedFileName() As String
        Dim r As String
        Dim i As Integer = Tools.getSelectedIndex(lstResults)
        If i > -1 Then
            r = filteredMasterResultData(i).filename
        Else
            r = String.Empty
        End If
        Return r
    End Function

    Private Sub mnuLocateInBrowser_Click(sender As System.Object, e As System.EventArgs) Handles mnuLocateInBrowser.Click
        Dim filename As String = getSelectedFileName()
        If Not String.IsNullOrEmpty(filename) Then
            Tools.selectFileInWindowsExplorer(filename)
        End If
    End Sub

    Private Sub mnuCopyPath_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyPath.Click
        Dim filename As String = getSelectedFileName()
        If Not String.IsNullOrEmpty(filename) Then
            Tools.copyToClipboard(filename)
        End If
    End Sub

    Private Sub mnuOpenPhoto_Click(sender As System.Object, e As System.EventArgs) Handles mnuOpenPhoto.Click
        Dim filename As String = getSelectedFileName()
        If Not String.IsNullOrEmpty(filename) Then
            Tools.openWithDefaultProgram(filename, False)
        End If
    End Sub

    Private Sub mnuCopyFailedFiles_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyFailedFiles.Click
        Dim sb As New Text.StringBuilder

        For Each s As String In photosSkipped
            sb.AppendLine(s)
        Next

        ' An empty skipped list gives an empty builder, which shows a message instead of clearing
        ' the clipboard.
        If sb.Length > 0 Then
            Tools.copyToClipboard(sb.ToString())
        Else
            Tools.showMessage("There is no data to copy")
        End If
    End Sub

    Private Sub mnuCopyFailedDirectories_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyFailedDirectories.Click
        ' Collects each distinct directory once. For example, a\1.jpg, a\2.jpg and b\3.jpg give
        ' two lines, "a" and "b". HashSet enumeration order is not guaranteed.
        Dim h As New HashSet(Of String)

        For Each s As String In photosSkipped
            Dim d As String = IO.Path.GetDirectoryName(s)
            If Not h.Contains(d) Then
                h.Add(d)
            End If
        Next

        If h.Count > 0 Then
            Tools.copyToClipboard(String.Join(Environment.NewLine, h))
        Else
            Tools.showMessage("There is no data to copy")
        End If
    End Sub

    Private Sub mnuCopyCompleteTable_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopyCompleteTable.Click
        Dim table As New htmlTable()

        table.addHeaderRow(Tools.getListViewColumnNames(lstResults).ToArray())

        ' ==== fill data

        For i As Integer = 0 To lstResults.VirtualListSize - 1
            Dim retrieveEventItemArgs As New System.Windows.Forms.RetrieveVirtualItemEventArgs(i)
            lstResults_RetrieveVirtualItem(sender, retrieveEventItemArgs)
            table.addRow(Tools.getListViewItemNames(retrieveEventItemArgs.Item).ToArray())
        Next

        ' The table is placed on the clipboard in both HTML and CSV form.
        Dim c As New HtmlClipboard(table.getHTML(), table.getCSV())
        c.setToClipboard()
    End Sub

End Class
