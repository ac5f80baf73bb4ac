' Handles the settings for the base folder of the track database. The browse button opens a folder
' dialog, starting at the typed folder only if that folder exists. It copies back the chosen
' folder only after checking that it exists. Clearing the text unchecks and disables the database
' checkbox, and typing again does not re-enable it here. The file also declares a delegate type
' for a function that returns a coordinate.
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    Public Delegate Function getMapCenterCoordinatesDelegate() As coordinate

    Private Sub cmdBrowse2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse2.Click
        With dlgBrowser

            If IO.Directory.Exists(inpBaseTrackFolderForDatabase.Text) Then .SelectedPath = inpBaseTrackFolderForDatabase.Text

            If .ShowDialog() = DialogResult.OK Then
                If (IO.Directory.Exists(.SelectedPath)) Then
                    inpBaseTrackFolderForDatabase.Text = .SelectedPath
                Else
                    Tools.showMessage("The path you specified does not exist")
                End If
            End If
        End With
    End Sub

    Private Sub inpBaseTrackFolderForDatabase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inpBaseTrackFolderForDatabase.TextChanged
        If String.IsNullOrEmpty(inpBaseTrackFolderForDatabase.Text) Then
            chkEnableTrackDatabase.Checked = False
            chkEnableTrackDatabase.Enabled = False
        End If
    End Sub
End Class
