Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Indexes the GPX files of a folder into the track database. New and changed files are read and
''' written, files that vanished are removed, unchanged files are skipped. The list shows the files
''' that could not be read. A completed run sets the date of the last indexing.
''' </summary>
Public Class frmGpxImporter

    Private ReadOnly folder As String
    Private ReadOnly includeSubDirectories As Boolean
    Private added, unchanged, removed As Integer
    Private errors As New List(Of ImportResult)

    Public Sub New(folder As String, includeSubDirectories As Boolean)
        InitializeComponent()
        Me.folder = folder
        Me.includeSubDirectories = includeSubDirectories
    End Sub

    Private Sub frmGpxImporter_Load(sender As Object, e As EventArgs) Handles Me.Load
        With lstResults
            .View = View.Details
            .Columns.Add("Filename", 420)
            .Columns.Add("Error", 200)
            .GridLines = True
            .FullRowSelect = True
        End With
    End Sub

    Private Sub frmGpxImporter_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        bgImporter.RunWorkerAsync()
    End Sub

    Private Sub bgImporter_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgImporter.DoWork
        ' The extension is compared without case, as file systems may not.
        Dim files As List(Of String) = Directory.GetFiles(folder, "*", If(includeSubDirectories, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)).
            Where(Function(f) Path.GetExtension(f).Equals(".gpx", StringComparison.OrdinalIgnoreCase)).ToList
        Dim indexed As Dictionary(Of String, Date) = gpxDatabase.getIndexedFiles()
        Dim database As New gpxDatabase

        For Each filename As String In indexed.Keys
            If Not files.Contains(filename) Then
                database.deleteFile(filename)
                removed += 1
            End If
        Next

        For i As Integer = 0 To files.Count - 1
            If bgImporter.CancellationPending Then
                e.Cancel = True
                Exit For
            End If
            Dim filename As String = files(i)
            Dim lastModified As Date
            If indexed.TryGetValue(filename, lastModified) AndAlso lastModified = File.GetLastWriteTimeUtc(filename) Then
                unchanged += 1
            Else
                If indexed.ContainsKey(filename) Then database.deleteFile(filename)
                Dim result As New gpxImportResult With {.filename = filename}
                Call New GpxReader(filename).readFileProperties(True, result)
                If String.IsNullOrEmpty(result.err) Then
                    gpxDatabase.writeImportResult(result)
                    added += 1
                Else
                    errors.Add(result)
                End If
            End If
            bgImporter.ReportProgress(CInt(100 * (i + 1) / files.Count), filename)
        Next
    End Sub

    Private Sub bgImporter_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgImporter.ProgressChanged
        progress.Value = e.ProgressPercentage
        lblStatus.Text = String.Format("Reading {0} ...", Path.GetFileName(e.UserState.ToString))
    End Sub

    Private Sub bgImporter_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgImporter.RunWorkerCompleted
        cmdClose.Text = "Close"
        cmdClose.Enabled = True
        If e.Error IsNot Nothing Then
            lblStatus.Text = "An error occured while indexing: " & e.Error.Message
        Else
            If Not e.Cancelled Then
                progress.Value = 100
                My.Settings.lastGpxDatabaseUpdate = Now
                My.Settings.Save()
            End If
            lblStatus.Text = String.Format("{0}{1} files indexed, {2} unchanged, {3} removed, {4} not readable",
                                           If(e.Cancelled, "Cancelled: ", ""), added, unchanged, removed, errors.Count)
        End If
        For Each result As ImportResult In errors
            lstResults.Items.Add(New ListViewItem({result.filename, result.err}))
        Next
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        If bgImporter.IsBusy Then
            bgImporter.CancelAsync()
            cmdClose.Enabled = False
        Else
            Close()
        End If
    End Sub

End Class
