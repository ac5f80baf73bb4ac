''' <summary>
''' Asks which time zone the photo times were taken in. On OK the choice is stored in
''' useWindowsTimeZone and selectedTimeZone (a TimeZoneInfo.Id, unique where display names are not) and handed back in timeZone.
''' </summary>
Public Class frmSetTimeZone

    ' True when asked for the sun position of one photo: only the text changes.
    Public Property sunDialog As Boolean = False
    ' The chosen zone, set when the dialog closes with OK.
    Public Property timeZone As TimeZoneInfo = TimeZoneInfo.Local

    Private Sub frmSetTimeZone_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AcceptButton = cmdOk
        CancelButton = cmdCancel

        If sunDialog Then
            lblInfo.Text = "In which time zone was this photo taken? Its capture time is read in this zone to compute the sun position."
        End If

        For Each tz As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
            cmbTimeZone.Items.Add(tz.Id)
            If tz.Id = My.Settings.selectedTimeZone Then cmbTimeZone.SelectedIndex = cmbTimeZone.Items.Count - 1
        Next
        If cmbTimeZone.SelectedIndex = -1 Then cmbTimeZone.SelectedItem = TimeZoneInfo.Local.Id

        optWindowsTimeZone.Checked = My.Settings.useWindowsTimeZone
        optSelectedTimeZone.Checked = Not My.Settings.useWindowsTimeZone
        cmbTimeZone.Enabled = optSelectedTimeZone.Checked
    End Sub

    Private Sub optSelectedTimeZone_CheckedChanged(sender As Object, e As EventArgs) Handles optSelectedTimeZone.CheckedChanged
        cmbTimeZone.Enabled = optSelectedTimeZone.Checked
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        If optSelectedTimeZone.Checked AndAlso cmbTimeZone.SelectedIndex = -1 Then
            MsgBox("Please select a time zone.", MsgBoxStyle.Exclamation, "Time zone is missing")
            Exit Sub
        End If

        My.Settings.useWindowsTimeZone = optWindowsTimeZone.Checked
        If optWindowsTimeZone.Checked Then
            timeZone = TimeZoneInfo.Local
        Else
            My.Settings.selectedTimeZone = cmbTimeZone.Text
            timeZone = TimeZoneInfo.GetSystemTimeZones()(cmbTimeZone.SelectedIndex)
        End If
        My.Settings.Save()
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

End Class
