Option Strict On

''' <summary>
''' Lets the Escape key close a dialog. A modal dialog (closeOnEscape) closes with DialogResult
''' Cancel; a modeless tool window is hidden instead, so its owner can show it again.
''' </summary>
Public Class escapeKeyListener
    Private WithEvents frm As Form
    Private closeOnEscape As Boolean

    Public Sub New(frm As Form, closeOnEscape As Boolean)
        Me.frm = frm
        Me.closeOnEscape = closeOnEscape
        frm.KeyPreview = True
    End Sub

    Private Sub frm_KeyDown(sender As Object, e As KeyEventArgs) Handles frm.KeyDown
        If e.KeyCode <> Keys.Escape Then Exit Sub
        e.Handled = True
        If closeOnEscape Then
            frm.DialogResult = DialogResult.Cancel
            frm.Close()
        Else
            frm.Hide()
        End If
    End Sub
End Class
