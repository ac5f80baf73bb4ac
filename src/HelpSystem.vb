''' <summary>
''' Opens a web help page when F1 is pressed on the attached form, choosing the page from the form's
''' Name; forms without a mapped name get an empty URL and nothing opens.
''' </summary>
Public Class HelpSystem
    Public WithEvents frm As Form
    Dim isDialog As Boolean

    Public Sub New(ByVal callerForm As Form)
        Me.frm = callerForm
        ' Key preview lets the form see F1 before the focused control handles it.
        callerForm.KeyPreview = True
    End Sub

    Private Function getHelpURL() As String
        Select Case frm.Name
            Case "frmTrackDatabase"
                Return "https://pge.torvevan.be/gpx_database.php"
        End Select

        Return ""
    End Function

    Private Sub frm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles frm.KeyDown
        If e.KeyCode <> Keys.F1 Then Return
        Dim tmp = getHelpURL()

        If Not String.IsNullOrEmpty(tmp) Then
            Tools.openURL(tmp)
        End If
    End Sub
End Class
