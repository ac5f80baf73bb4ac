' Shows the photos in a PhotoDatabase that were taken near one coordinate, keeping one photo per
' calendar day. On load the list columns are set up, then a BackgroundWorker scans the database
' off the UI thread and hands its matches back through e.Result. The completion handler fills the
' list on the UI thread. The folder text stored in the second column is read back for double-click
' and for the context menu, which opens that folder in Explorer.
Imports System.IO

Public Class frmSpotHistory
    'This form will display all photos taken at a specific place.


    ''' <summary> This is the location we are viewing </summary>
    Private centerLocation As coordinate = Nothing
    Private WithEvents mDatabase As PhotoDatabase = Nothing

    ''' <summary>
    ''' Two different photos are deemed taken at the same location if they are
    ''' less than 50 meters apart
    ''' </summary>
    Const SPOT_TOLERANCE_METER As Integer = 50

    Public Sub New(ByVal centerLocation As coordinate, ByVal mDatabase As PhotoDatabase)
        InitializeComponent()

        Me.centerLocation = centerLocation
        Me.mDatabase = mDatabase
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmSpotHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Pressing Escape now clicks cmdCancel, which sets DialogResult to Cancel.
        Me.CancelButton = cmdCancel

        initializeList()

        runSearch()
    End Sub

    Private Sub runSearch()
        ' RunWorkerAsync throws if the worker is still running, so a second request while a scan
        ' is running is ignored.
        If bgSearch.IsBusy = False Then
            bgSearch.RunWorkerAsync()
        End If
    End Sub

    Private Sub initializeList()
        With lstResults
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True

            .Columns.Add("Date", 80, HorizontalAlignment.Left)
            ' Column order matters, because tryGetSelectedPath reads the folder from SubItems(1).
            .Columns.Add("Folder", 450, HorizontalAlignment.Left)
            .Columns.Add("Age", 150, HorizontalAlignment.Left)
            .MultiSelect = False
        End With
    End Sub

    Private Sub bgSearch_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgSearch.DoWork
        Dim uniqueDays As New HashSet(Of Date)
        Dim results As New List(Of dbEntry)
        For Each entry As dbEntry In mDatabase.getEntries
            Dim jpegDay As Date = entry.exifDate.Date
            ' The day test runs first, so each day goes to the first in-range entry in getEntries
            ' order. An out-of-range entry never claims its day. The tolerance is divided by 1000,
            ' so 50 becomes 0.05 and distanceTo is compared in thousands of meters.
            If uniqueDays.Contains(jpegDay) = False AndAlso _
               entry.getCoordinate.distanceTo(centerLocation) < (SPOT_TOLERANCE_METER / 1000) Then
                'This file is within the search radius and is a separate day

                'Bookmark the place
                results.Add(entry)

                'Make sure we only keep one photo for each "session"
                uniqueDays.Add(jpegDay)
            End If
        Next
        e.Result = results
    End Sub

    Private Sub bgSearch_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgSearch.RunWorkerCompleted
        ' The result is the list built in bgSearch_DoWork.
        Dim aList As List(Of dbEntry) = DirectCast(e.Result, List(Of dbEntry))
        lstResults.Items.Clear()

        For Each photo As dbEntry In aList
            Dim item As New ListViewItem
            item.Text = photo.exifDate.ToShortDateString
            item.SubItems.Add(Path.GetDirectoryName(photo.filename))

            ' For example, 730.5 days gives "2 years" and 182.625 days gives "0.5 year".
            Dim years As Double = (Date.Now - photo.exifDate).TotalDays / 365.25
            item.SubItems.Add(years.ToString("0.##") & " year" & If(years > 1, "s", ""))
            lstResults.Items.Add(item)
        Next
    End Sub


    Private Sub cmdCopyTable_Click(sender As Object, e As EventArgs) Handles cmdCopyTable.Click
        HtmlClipboard.setListviewToClipboard(lstResults, True)
    End Sub

    Private Function tryGetSelectedPath(ByRef selectedPath As String) As Boolean
        Dim selectedIndex As Integer = Tools.getSelectedIndex(lstResults)
        If selectedIndex > -1 Then
            ' This is the directory that was added as the second column when the row was built.
            selectedPath = lstResults.Items(selectedIndex).SubItems(1).Text
            Return True
        End If

        Return False
    End Function

    Private Sub openSelectedPath()
        Dim path As String = ""
        If tryGetSelectedPath(path) = True Then
            Tools.openFolderInExplorer(path)
        End If
    End Sub

    Private Sub lstResults_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            openSelectedPath()
        End If
    End Sub

    Private Sub lstResults_MouseDown(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDown
        ' The context menu only appears when a row is selected, so its Open Path item has a folder
        ' to act on.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso Tools.getSelectedIndex(lstResults) > -1 Then
            conOptions.Show(lstResults, e.Location)
        End If
    End Sub

    Private Sub OpenPathToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenPathToolStripMenuItem.Click
        openSelectedPath()
    End Sub
End Class
