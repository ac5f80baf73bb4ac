''' <summary>
''' Dialog that shows the error text passed to its constructor in a read-only box, with buttons to
''' copy that text or close the dialog.
''' </summary>
Public Class frmErrorHandler

    Private Property errorMessage As String

    Sub New(errorMessage As String)
        Me.errorMessage = errorMessage
        InitializeComponent()
    End Sub

    Private Sub frmErrorHandler_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.inpMessage.Text = errorMessage
        Me.inpMessage.ReadOnly = True
        ' A read-only text box otherwise takes the greyed control colour, so Window keeps the
        ' message looking like normal text.
        Me.inpMessage.BackColor = SystemColors.Window
        Me.CancelButton = cmdClose
        ' Mono's CancelButton does not give the button its Cancel result as Windows does.
        cmdClose.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
        copyToClipboard(errorMessage)
    End Sub
End Class
