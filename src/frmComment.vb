Public Class frmComment

    Dim escapeListener As New escapeKeyListener(Me, True) ' this allows "ESC" to be handled as "Cancel" in this dialog (OK is default, so handled by property)

    Public Property photo As PhotoInfo

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' photo must be set before Ok is clicked, because the comment is written straight into it;
    ''' only Load checks for Nothing.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        photo.comment = inpComment.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Without a photo the box stays empty and the title keeps its designer text.
    ''' </summary>
    Private Sub frmComment_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not photo Is Nothing Then
            inpComment.Text = photo.comment
            Me.Text = String.Format("Set comment for photo {0}", System.IO.Path.GetFileName(photo.FileName))
        End If
    End Sub

End Class
