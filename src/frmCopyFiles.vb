''' <summary>
''' Copies a list of photos into a destination folder on a background worker while showing progress.
''' The caller sets destFolder and fileList before showing the dialog; Load then sizes the progress
''' bar to the list and starts the worker. For each photo, the worker picks a destination name that
''' does not clash with an existing file, copies the photo, and records each failure as an
''' ImportResult. After each photo it reports the running count and checks for cancellation. On
''' completion it shows a summary message, can open frmResults with the failures, and closes the
''' dialog with OK.
''' </summary>
Public Class frmCopyFiles

    Private Const MAX_DUPLICATES As Integer = 9999 ' set to a very high number, to not have an issue here

    Public Property destFolder As String
    Public Property fileList As List(Of PhotoInfo)

    Private copyCount As Integer

    Private cancelled As Boolean = False

    Private lstErrors As List(Of ImportResult) = New List(Of ImportResult)

    ''' <summary>
    ''' True whenever the number of recorded failures differs from the number of photos in the list,
    ''' so an empty list with no failures gives False.
    ''' </summary>
    Public ReadOnly Property someFilesCopied As Boolean
        Get
            Return lstErrors.Count <> fileList.Count
        End Get
    End Property

    Private Sub frmCopyFiles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        prgBar.Minimum = 0
        ' The maximum is the photo count because the worker reports how many photos it has
        ' processed, not a percentage.
        prgBar.Maximum = fileList.Count
        prgBar.Value = 0

        bgCopier.RunWorkerAsync()
    End Sub

    Private Function getDestFileName(filename As String) As String
        Dim destfilename As String = IO.Path.Combine(destFolder, System.IO.Path.GetFileName(filename))

        ' For example, when IMG1.jpg is taken, the loop tries "IMG1 - duplicate (1).jpg", then
        ' "(2)", and so on, until it finds a free name or cnt passes MAX_DUPLICATES.
        If IO.File.Exists(destfilename) Then
            ' create a new name, to avoid duplicates.
            Dim cnt As Integer = 1
            Do
                destfilename = IO.Path.Combine(destFolder, String.Format("{0} - duplicate ({1}){2}", _
                                              System.IO.Path.GetFileNameWithoutExtension(filename), _
                                              cnt, _
                                              System.IO.Path.GetExtension(filename)))

                If Not IO.File.Exists(destfilename) Then
                    Exit Do
                Else
                    cnt += 1
                End If
            Loop Until cnt > MAX_DUPLICATES

            If cnt = MAX_DUPLICATES Then
                Return Nothing
            End If

        End If

        Return destfilename

    End Function

    Private Sub bgCopier_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgCopier.DoWork
        For cnt = 0 To fileList.Count - 1

            Dim sourcefilename As String = fileList(cnt).FileName
            ' The name is reduced to its file part here, and getDestFileName joins it to
            ' destFolder.
            Dim destFilename As String = getDestFileName(System.IO.Path.GetFileName(sourcefilename))

            If IO.File.Exists(sourcefilename) Then
                ' A Nothing name from getDestFileName is recorded as an existing destination
                ' instead of being copied.
                If Not destFilename Is Nothing Then
                    Try
                        IO.File.Copy(sourcefilename, destFilename)
                        copyCount += 1
                    Catch ex As Exception
                        lstErrors.Add(New ImportResult(sourcefilename, ex.Message))
                    End Try
                Else
                    lstErrors.Add(New ImportResult(sourcefilename, "Destination file already exists"))
                End If
            Else
                lstErrors.Add(New ImportResult(sourcefilename, "Source File not found"))
            End If


            ' The value passed is the number of photos processed so far, which fits the progress
            ' bar's Minimum and Maximum set in Load.
            bgCopier.ReportProgress(cnt + 1)

            ' Cancellation is checked only after a photo is finished, so the current file is still
            ' copied and counted.
            If Me.bgCopier.CancellationPending = True Then
                cancelled = True
                Exit For
            End If
        Next
    End Sub

    Private Sub bgCopier_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgCopier.ProgressChanged
        Dim sErrors As String
        If lstErrors.Count > 0 Then
            sErrors = String.Format("({0} errors occured)", lstErrors.Count)
        Else
            sErrors = String.Empty
        End If
        ' ProgressPercentage holds the processed count from DoWork, so it is used directly as the
        ' bar value and the first number in the label.
        prgBar.Value = e.ProgressPercentage
        lblProgress.Text = String.Format("{0}/{1} photos copied {2}", e.ProgressPercentage, fileList.Count, sErrors)
    End Sub

    Private Sub bgCopier_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgCopier.RunWorkerCompleted
        Dim body As String = String.Empty
        If cancelled Then
            MsgBox(String.Format("You have cancelled the copy process. So far, {0} files were copied.", _
                                 copyCount), MsgBoxStyle.Information, "Copy cancelled")
        Else
            If lstErrors.Count = 0 Then
                MsgBox("All files have been copied to the desired location", _
                       MsgBoxStyle.Information, _
                       "All files copied")
            Else
                If MsgBox("One or more files could not be copied. Do you want to see the details?", _
                       MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton3, _
                       "Errors while copying") = MsgBoxResult.Yes Then

                    Dim frmoutput As frmResults = New frmResults
                    frmoutput.results = lstErrors
                    frmoutput.ShowDialog()
                End If
            End If
        End If

        ' Every path ends with OK, including a cancelled run, so the caller can inspect
        ' someFilesCopied afterwards.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' While copying, the worker stops after the current photo and RunWorkerCompleted closes the dialog.
        If bgCopier.IsBusy Then
            bgCopier.CancelAsync()
            Return
        End If
        ' Outside a running copy, Cancel closes the dialog straight away.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
