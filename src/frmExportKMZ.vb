' Builds a KMZ archive from a list of photos on a BackgroundWorker while this dialog shows
' progress and a timestamped log. Once the form is shown, the worker empties a temporary folder
' under the user's application data. It then saves a resized JPEG of each photo there, writes
' doc.kml through Exporter, and zips the folder into the target file. Log lines are marshalled
' back to the UI thread, and the progress bar counts processed photos. On completion the archive
' is opened, and the cancel button either aborts the worker or closes the dialog.
Imports System.IO
Imports System.IO.Compression

Public Class frmExportKMZ
    Private filename As String
    Private photoData As List(Of PhotoInfo)
    ' The timestamp choice of the KMZ options dialog, handed on to the KML inside.
    Public Property includeTimeStamp As Boolean = True

    Const TXT_CANCEL As String = "&Cancel"
    Const TXT_CLOSE As String = "&Close"

    Public Sub New(ByVal filename As String, ByVal mapData As List(Of PhotoInfo))
        ' Appel requis par le concepteur.
        Me.filename = filename
        Me.photoData = mapData
        InitializeComponent()
    End Sub

    Private Sub frmExportKMZ_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        With prgStatus
            .Minimum = 0
            ' The worker reports a running photo count rather than a percentage, so the bar's
            ' maximum must equal the number of photos.
            .Maximum = photoData.Count
            .Value = 0

            Me.appendMessage("Starting file generation ...")
            ' The worker is started from Shown rather than Load so the log and progress bar are
            ' already visible when messages arrive.
            BGW.RunWorkerAsync()
        End With
    End Sub

    Private Sub frmExportKMZ_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With BGW
            ' Both flags must be set before RunWorkerAsync, or CancelAsync and ReportProgress
            ' would throw.
            .WorkerSupportsCancellation = True
            .WorkerReportsProgress = True
        End With

        cmdCancel.Text = TXT_CANCEL
    End Sub

    Private Sub clearDirectory(ByVal folder As String)
        'remove old files (from possibly aborted previous runs)
        Dim FileNames() As String = System.IO.Directory.GetFiles(folder, "*.*", SearchOption.AllDirectories)
        For Each currentFile As String In FileNames
            System.IO.File.Delete(currentFile)
        Next
    End Sub

    Private Function getDirectory() As String
        ' A fixed folder is used, so it is emptied on every run to keep files from an older export
        ' out of the new archive.
        Dim path As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "PGE8", "KMZ")
        If (Not System.IO.Directory.Exists(path)) Then
            System.IO.Directory.CreateDirectory(path)
        Else
            clearDirectory(path)
        End If

        Return path
    End Function

    Private Sub appendMessage(ByVal message As String)
        'fix thread debug error

        If InvokeRequired Then
            ' DoWork calls this from the worker thread, so the call is re-posted synchronously to
            ' the UI thread before the text box is touched.
            Me.Invoke(New Action(Of String)(AddressOf Me.appendMessage), message)
            Return
        End If

        txtOutput.AppendText(String.Format("[{0:HH:mm:ss}] {1}{2}", DateTime.Now, message, vbNewLine))
    End Sub

    Private Sub appendFailMessage(ByVal ex As Exception)
        Me.appendMessage(String.Format(" > FAIL ({0}){1}", ex.Message, vbNewLine))
    End Sub

    Private Sub BGW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        Me.appendMessage("Creating temporary folder  ...")
        Dim exportDir As String = ""

        Try
            exportDir = Me.getDirectory()
        Catch ex As Exception
            Me.appendFailMessage(ex)
        End Try

        ' An empty path means the folder could not be created, so the worker stops and e.Result
        ' stays Nothing.
        If exportDir = String.Empty Then
            Return
        End If

        ' Each step of the setting adds 50 pixels: a value of 2 gives a 200 x 200 box.
        Dim thumbnailSize As New Size(100 + (50 * My.Settings.googleEarth_placemark_imageSize), 100 + (50 * My.Settings.googleEarth_placemark_imageSize))

        'prepare preview images
        Dim progress As Integer = 0
        For Each photo As PhotoInfo In photoData
            Try
                Me.appendMessage("Processing " + photo.FileName + " ...")
                If File.Exists(photo.FileName) Then
                    Using baseimage As Image = Image.FromFile(photo.FileName)
                        Using img As Image = ImageTools.ResizeImage(baseimage, thumbnailSize, True)
                            ' Thumbnails are named by the photo's guid, so two photos with the
                            ' same file name do not overwrite each other.
                            img.Save(Path.Combine(exportDir, photo.guid & ".jpg"), Imaging.ImageFormat.Jpeg)
                            Me.appendMessage(" > OK")
                        End Using
                    End Using
                Else
                    Me.appendMessage(" > SKIP (file not found)")
                End If
            Catch ex As Exception
                Me.appendFailMessage(ex)
            End Try

            'update progress
            progress = progress + 1

            Me.BGW.ReportProgress(progress)

            'break if cancel is pressed
            If Me.BGW.CancellationPending = True Then
                Exit For
            End If
        Next

        ' After a cancel, the KML and archive steps are skipped, but the temporary folder is still
        ' emptied below.
        If Not Me.BGW.CancellationPending Then
            Try
                Me.appendMessage("Generating internal KML File ...")
                Dim kmzExporter As New Exporter(Me.photoData)
                kmzExporter.exportToKMZ(Path.Combine(exportDir, "doc.kml"), includeTimeStamp)
                Me.appendMessage(" > OK")
            Catch ex As Exception
                Me.appendFailMessage(ex)
            End Try

            Try
                Me.appendMessage("Generating KMZ File Archive ...")
                ' ZipFile.CreateFromDirectory throws if the destination already exists, so any
                ' previous archive is removed first.
                If File.Exists(Me.filename) Then
                    'delete existing file
                    Me.appendMessage("Detected previous KMZ file. Deleting ...")
                    File.Delete(Me.filename)
                End If

                ZipFile.CreateFromDirectory(exportDir, filename)
                Me.appendMessage(" > OK")

                ' The result is set only when the archive was written, so a failure here leaves it
                ' Nothing.
                e.Result = Me.filename
            Catch ex As Exception
                Me.appendFailMessage(ex)
            End Try
        End If

        Try
            ' This runs whether or not the archive succeeded, so thumbnails and doc.kml do not
            ' remain between exports.
            Me.clearDirectory(exportDir)
        Catch ex As Exception
            Me.appendFailMessage(ex)
        End Try
    End Sub

    Private Sub BGW_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW.ProgressChanged
        prgStatus.Value = e.ProgressPercentage
    End Sub

    Private Sub BGW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        'doWork results are only valid if operation completed successfully
        If Not e.Cancelled Then
            Dim result As String = DirectCast(e.Result, String)
            Me.cmdCancel.Text = TXT_CLOSE

            ' If the archive step failed, result is Nothing and File.Exists returns False, so
            ' nothing is opened.
            If File.Exists(result) Then
                Tools.openWithDefaultProgram(result, True)
            End If
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        If Me.BGW.IsBusy Then
            If MsgBox("Are you sure you want to abort the KMZ generation process?", vbQuestion Or vbYesNoCancel Or vbDefaultButton3, "Abort?") = vbYes Then
                'cancel bg thread
                Me.BGW.CancelAsync()
            End If
        Else
            ' Once the worker has finished, the same button closes the dialog, because setting
            ' DialogResult on a modal form closes it.
            DialogResult = DialogResult.Cancel
        End If
    End Sub
End Class
