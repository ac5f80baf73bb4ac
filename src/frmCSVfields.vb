' Lets the user choose which data fields a CSV file includes, and stores each choice in an
' application setting. On load, getMap's label-to-setting pairs fill the checked list in map
' order, and each box takes its stored Boolean. On OK, the same map finds each label again, writes
' its check state back, then saves the settings. The caller sets MaximizeCompatibility before
' showing the dialog.
Imports System.Collections.Generic

Public Class frmCSVfields
    ' Set or get value of "Maximize Compatibility" flag.
    Public Property MaximizeCompatibility As Boolean

    ' Map (text to show in dialog, user setting)
    Public Shared Function getMap() As Dictionary(Of String, String)
        ' The dictionary's order becomes the list order, so latitude and longitude land at indexes
        ' 0 and 1, which cmdOk_Click relies on.
        Return New Dictionary(Of String, String) From {
            {"GPS Latitude", "csvField_Latitude"},
            {"GPS Longitude", "csvField_Longitude"},
            {"GPS elevation", "csvField_elevation"},
            {"GPS direction", "csvField_direction"},
            {"Image capture date", "csvField_CaptureDate"},
            {"Image Width", "csvField_width"},
            {"Image Height", "csvField_height"},
            {"Focal Length", "csvField_FocalLength"},
            {"Shutter Time", "csvField_Shutter"},
            {"Aperture", "csvField_Aperture"},
            {"ISO sensitivity", "csvField_ISO"},
            {"Dist. from previous", "csvField_distFromPrevious"}
        }
    End Function

    Private Sub frmCSVfields_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Makes the Escape key act like the Cancel button.
        CancelButton = cmdCancel

        ' Fill the data field checkboxes
        For Each pair In getMap()
            Dim pos As Integer = lstFields.Items.Add(pair.Key)
            ' Add returns the new item's index, so each box is checked right after its label is
            ' added.
            lstFields.SetItemChecked(pos, CBool(My.Settings.Item(pair.Value)))
        Next

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Return
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If MaximizeCompatibility Then
            ' Indexes 0 and 1 are the latitude and longitude boxes; returning here leaves the
            ' dialog open with the settings unchanged.
            If Not lstFields.GetItemChecked(0) OrElse Not lstFields.GetItemChecked(1) Then
                MsgBox("You've specified the option 'Maximize compatibility with Google Maps'. As a result, the CSV file MUST include both latitude and longitude data fields. Please check both fields or disable the 'Maximize Compatibility' option.", MsgBoxStyle.Information, "Maximize compatibility warning")
                Return
            End If
        End If
        ' Save check status of data fields
        For Each pair In getMap()
            Dim pos As Integer = lstFields.Items.IndexOf(pair.Key)
            My.Settings.Item(pair.Value) = lstFields.GetItemChecked(pos)
        Next
        My.Settings.Save()
        ' Setting DialogResult closes the modal dialog and reports OK to the caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
