''' <summary>
''' Tells the user that the photo holds no direction (no GPSImgDirection in its Exif).
''' </summary>
Public Class frmNoDirection
    Inherits Form

    Public Sub New()
        Dim lblMessage As New Label With {
            .Text = "This photo doesn't contain a direction: the camera did not store the direction it was facing.",
            .Dock = DockStyle.Fill,
            .TextAlign = ContentAlignment.MiddleCenter}
        Dim cmdOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Me.Text = "No direction"
        Me.ClientSize = New Size(320, 110)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.AcceptButton = cmdOk
        Me.Controls.Add(lblMessage)
        Me.Controls.Add(cmdOk)
    End Sub

End Class
