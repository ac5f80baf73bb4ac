''' <summary>
''' Lists import results in a two-column details view, with one row per ImportResult showing its
''' filename and err text. The load handler builds the columns and fills the list once from the
''' results property, so results must be set before the form loads; if it is Nothing, the list stays
''' empty.
''' </summary>
Public Class frmResults
    Dim escapeListener As escapeKeyListener = New escapeKeyListener(Me, True)
    Public Property results As List(Of ImportResult)
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmResults_Load(sender As Object, e As EventArgs) Handles Me.Load
        With lstSummary
            .View = View.Details
            .Columns.Add("Filename", 480)
            .Columns.Add("Error", 150)
            .GridLines = True
            .FullRowSelect = True
            .MultiSelect = False
        End With
        updateList()
    End Sub

    Private Sub updateList()
        lstSummary.Items.Clear()
        If results IsNot Nothing Then
            For Each result As ImportResult In results
                Dim lstItem As ListViewItem = New ListViewItem
                lstItem.Text = result.filename
                lstItem.SubItems.Add(result.err)
                lstSummary.Items.Add(lstItem)
            Next
        End If
    End Sub
End Class
