''' <summary>
''' Drives a batch update of the changed photos, sending one photo at a time to ExifTool and listing
''' each result.
''' </summary>
Public Class frmUpdateMultipleExif

    ''' <summary>
    ''' Must be set before the form loads, because the update list is built from it in Load.
    ''' </summary>
    Property map As Photo_Collection

    Dim photosToModify As List(Of PhotoInfo) = New List(Of PhotoInfo)
    Dim currentProgress As Integer = 0
    Dim numberOfFiles As Integer = 0
    Dim isBusy As Boolean = False
    Dim currentImage As String


    'method to update the progress bar
    Sub updateLabel()
        txtOutput.Text = String.Format("Updating Exif from photo {0} of {1}", currentProgress, numberOfFiles)
        ' The guard keeps the value within the bar's range; with no files the maximum is 0 and the
        ' bar stays at 0.
        If currentProgress > 0 And currentProgress <= prgbar.Maximum Then prgbar.Value = currentProgress

    End Sub

    'method to create a list of changed photos
    Private Sub buildUpdateList()
        Dim s As Stopwatch = New Stopwatch
        s.Start()
        For Each pi As PhotoInfo In map.getPhotos
            If pi.photoWasChanged Then
                'all changed photos are added to the list
                photosToModify.Add(pi)
            End If
        Next
        Debug.print("update list after " & s.ElapsedMilliseconds & " ms")
        ' The count is fixed here, so photos changed after the dialog opens are not included.
        numberOfFiles = photosToModify.Count
    End Sub

    'initialize control and properties
    Private Sub frmUpdateMultipleExif_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'create the list of changed photos
        buildUpdateList()

        'configure the progress bar
        With prgbar
            .Minimum = 0
            .Maximum = numberOfFiles
            .Value = 0
        End With

        'configure the sheduling timer
        With tmrSchedule
            .Interval = 250
            ' The timer starts only after the list and the progress bar are ready, since the first
            ' tick reads both.
            .Enabled = True
        End With

        'update the progress bar
        updateLabel()

        'configure the call back method for the updating method of ExifTool
        ExifTool.currentCallBack = AddressOf updateExifCallback

    End Sub

    'this timer will ensure that the updates are applied one at a time.
    Private Sub tmrSchedule_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSchedule.Tick

        ' Only one update is in flight at a time; isBusy is cleared in the callback, so the next
        ' photo waits until the previous one reports back.
        If Not isBusy Then
            'When all the photos were updated, the procedure is thus completed.
            If currentProgress < numberOfFiles Then
                'there are still more files to go
                isBusy = True
                'use the file path as a label in the callback
                Debug.print("requesting update of photo " & photosToModify(currentProgress).FileName)
                ' Kept for the callback's list entry, which matches because only one request is
                ' outstanding.
                currentImage = photosToModify(currentProgress).FileName
                ExifTool.updatePhoto(photosToModify(currentProgress), AddressOf updateExifCallback)
                ' Advanced right after the request, so the label counts requested photos, not
                ' finished ones.
                currentProgress += 1
            Else
                'terminate the update
                tmrSchedule.Enabled = False
                ' The timer is stopped before the modal box, whose message loop would otherwise
                ' keep firing ticks. With no changed photos, the first tick lands here.
                MsgBox("All photos are updated", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Update completed")
            End If
        End If


    End Sub


    'Abbreviates the text to fit the width of the control
    Private Function CompactString(ByVal MyString As String, ByVal Width As Integer, ByVal Font As Font, ByVal FormatFlags As TextFormatFlags) As String

        ' Copy the string over.
        Dim CompactedString As String = String.Copy(MyString)

        ' Compact the string.
        TextRenderer.MeasureText(CompactedString, Font, New Size(Width, 0), FormatFlags Or TextFormatFlags.ModifyString)

        ' Return the compacted string.
        Return CompactedString
    End Function

    'will add a message to the result list and make sure the last entry is visible
    Private Sub addListEntry(msg As String)
        'select the last entry
        lstResults.Items.Add(String.Format("{0}", msg))
        ' Selecting the new entry scrolls it into view.
        lstResults.SelectedIndex = lstResults.Items.Count - 1

    End Sub


    'this is the callback for the updating method. We should get one callback for each call we did.
    Private Sub updateExifCallback(success As Boolean, guid As String, message As String)
        'guid contains the path to the updated file for now
        Debug.print("updateExifCallback: " & success & ";" & guid & ";" & message)
        If Me.InvokeRequired Then
            'the call was received on a different thread, so I have to invoke 
            Dim d As New Action(Of Boolean, String, String)(AddressOf updateExifCallback)
            ' Invoke waits for the UI thread and re-enters this method there, where the Else
            ' branch runs.
            Me.Invoke(d, New Object() {success, guid, message})
        Else
            'this is the correct thread, so we can update the control
            isBusy = False
            updateLabel()
            ' The path is shortened to 300 pixels for the list; MeasureText with ModifyString
            ' rewrites the string it is given, which is why CompactString works on a copy.
            addListEntry(String.Format("{0} ({1})", message, CompactString(currentImage, 300, lstResults.Font, TextFormatFlags.PathEllipsis)))
        End If

    End Sub


    '## exit process

    Private Sub frmUpdateMultipleExif_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not allowExit() Then e.Cancel = True
    End Sub

    Private Function allowExit() As Boolean
        'any on-going process is aborted when leaving this modal dialog. Ask if we can exit or if this is accidental.
        If tmrSchedule.Enabled Then
            ' The timer stays enabled until every photo has been requested, so a finished batch
            ' closes without asking.
            If MsgBox("The update process is not completed yet. Are you sure you want to close this dialog?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Close dialog?") <> MsgBoxResult.Ok Then Return False
        End If
        Return True
    End Function

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        If allowExit() Then Me.Close()
    End Sub
End Class
