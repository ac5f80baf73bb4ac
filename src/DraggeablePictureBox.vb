''' <summary>
''' A picture box on top of the given container (the map panel) that the user drags with the left
''' mouse button; it stays inside the container. It starts hidden.
''' </summary>
Public Class DraggeablePictureBox

    Private WithEvents box As New PictureBox
    Private container As Control
    Private dragPoint As Point
    Private dragging As Boolean = False

    Public Sub New(container As Control)
        Me.container = container
        box.Visible = False
        box.SizeMode = PictureBoxSizeMode.AutoSize
        container.Controls.Add(box)
        box.BringToFront()
    End Sub

    Private Sub box_MouseDown(sender As Object, e As MouseEventArgs) Handles box.MouseDown
        If e.Button = MouseButtons.Left Then
            dragging = True
            dragPoint = e.Location
        End If
    End Sub

    Private Sub box_MouseMove(sender As Object, e As MouseEventArgs) Handles box.MouseMove
        If dragging Then
            Dim x As Integer = Math.Max(0, Math.Min(container.ClientSize.Width - box.Width, box.Left + e.X - dragPoint.X))
            Dim y As Integer = Math.Max(0, Math.Min(container.ClientSize.Height - box.Height, box.Top + e.Y - dragPoint.Y))
            box.Location = New Point(x, y)
        End If
    End Sub

    Private Sub box_MouseUp(sender As Object, e As MouseEventArgs) Handles box.MouseUp
        dragging = False
    End Sub

End Class
