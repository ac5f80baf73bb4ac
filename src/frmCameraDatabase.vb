' Lists the cameras in the shared SensorDatabase.database collection and lets the user add, edit
' and delete them. refreshItems rebuilds the ListView in collection order, so each row index
' matches its index in the collection. Edit and delete rely on that match. After any accepted
' change, the list is refreshed and SensorDatabase.writeToFile is called.
Imports System.Windows.Forms
Public Class frmCameraDatabase

    Public Property samplePhoto As String

    Private Sub frmCameraDatabase_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Set cancel button to close
        Me.CancelButton = cmdClose

        ' Set up the columns for the listview
        With lstCameras
            .View = View.Details
            .GridLines = True
            ' Turning off HideSelection keeps the chosen row visible while the buttons have focus.
            ' Turning off MultiSelect makes SelectedIndices(0) the only selected row.
            .HideSelection = False
            .MultiSelect = False
            .FullRowSelect = True

            .Columns.Add("Manufacturer", 150, HorizontalAlignment.Left)
            .Columns.Add("Model", 150, HorizontalAlignment.Left)
            .Columns.Add("Sensor Size (mm)", 150, HorizontalAlignment.Left)
            .Columns.Add("Pixel Size", 150, HorizontalAlignment.Left)
        End With

        refreshItems()
    End Sub

    ''' <summary>
    ''' The list is cleared and refilled in database order every time, so row i always shows
    ''' database entry i.
    ''' </summary>
    Private Sub refreshItems()
        lstCameras.Items.Clear()

        For Each camInfo As CameraSensorInfo In SensorDatabase.database
            Dim listItem As New ListViewItem

            listItem.Text = camInfo.cameraManufacturer
            listItem.SubItems.Add(camInfo.cameraModel)
            listItem.SubItems.Add(String.Format("{0} x {1}",
                                                camInfo.sensorWidth,
                                                camInfo.sensorHeight))


            ' A -1 in either pixel dimension shows as "N/A". For example, a width of 6000 and a
            ' height of -1 shows "N/A", not "6000 x -1".
            If camInfo.pixelWidth = -1 Or camInfo.pixelHeight = -1 Then
                listItem.SubItems.Add("N/A")
            Else
                Dim pixString = String.Format("{0} x {1}",
                    camInfo.pixelWidth,
                    camInfo.pixelHeight)

                listItem.SubItems.Add(pixString)
            End If

            lstCameras.Items.Add(listItem)
        Next
    End Sub

    Private Sub cmdAdd_Click(sender As System.Object, e As System.EventArgs) Handles cmdAdd.Click
        Using addFrm As New frmCameraDatabaseSensor

            ' The new sensor is added to the database only when the dialog returns OK. Cancelling
            ' leaves the database and file untouched.
            If addFrm.ShowDialog() = DialogResult.OK Then
                SensorDatabase.database.Add(addFrm.sensor)
                refreshItems()
                SensorDatabase.writeToFile()
            End If
        End Using
    End Sub

    Private Sub deleteSelectedPhoto()
        If lstCameras.SelectedItems.Count > 0 Then
            ' OkCancel (1) Or AbortRetryIgnore (2) gives 3, which is the Yes/No/Cancel style.
            ' DefaultButton3 makes Cancel the default, and only Yes goes on to delete.
            If MsgBox("Are you sure you want to delete this camera information?",
                   MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3,
                   "Delete camera information?") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            ' Because the list mirrors the database order, the selected row index is also the
            ' database index.
            Dim indx = lstCameras.SelectedIndices(0)
            PGE.SensorDatabase.database.RemoveAt(indx)
            refreshItems()
            SensorDatabase.writeToFile()
        End If
    End Sub

    Private Sub cmdRemove_Click(sender As System.Object, e As System.EventArgs) Handles cmdRemove.Click
        deleteSelectedPhoto()
    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub openSelectedItem()
        If lstCameras.SelectedItems.Count > 0 Then
            Dim indx = lstCameras.SelectedIndices(0)
            Dim sensInfo = PGE.SensorDatabase.database(indx)

            Using frm As New frmCameraDatabaseSensor
                ' The editor receives this form's samplePhoto along with the selected sensor.
                frm.samplePhoto = Me.samplePhoto
                frm.sensor = sensInfo
                If frm.ShowDialog = DialogResult.OK Then
                    ' The edited sensor replaces the old entry at the same index, so its position
                    ' in the list does not change.
                    PGE.SensorDatabase.database(indx) = frm.sensor
                    refreshItems()
                    SensorDatabase.writeToFile()
                End If
            End Using
        End If
    End Sub

    Private Sub cmdEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmdEdit.Click
        openSelectedItem()
    End Sub

    Private Sub lstCameras_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lstCameras.MouseDoubleClick
        openSelectedItem()
    End Sub

    Private Sub lstCameras_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lstCameras.KeyDown
        Select Case e.KeyCode
            ' The Delete key runs the same confirmation and removal as the Remove button.
            Case Keys.Delete
                deleteSelectedPhoto()
        End Select
    End Sub
End Class
