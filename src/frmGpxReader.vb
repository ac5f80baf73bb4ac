Imports System.ComponentModel

''' <summary>
''' Progress of a track database search that checks route points. The owner closes it when the
''' search ends; Cancel asks the search to stop.
''' </summary>
Public Class frmGpxReader

    Private ReadOnly worker As BackgroundWorker

    Public Sub New(worker As BackgroundWorker)
        InitializeComponent()
        Me.worker = worker
    End Sub

    ''' <summary>
    ''' -1 (message Nothing) while the database is queried; then the percentage of checked tracks
    ''' with a Tuple of checked and total tracks.
    ''' </summary>
    Public Sub setProgressPercentage(percentage As Integer, message As Object)
        If percentage < 0 Then
            progress.Style = ProgressBarStyle.Marquee
            lblStatus.Text = "Searching the database ..."
        Else
            progress.Style = ProgressBarStyle.Continuous
            progress.Value = percentage
            Dim counts As Tuple(Of Integer, Integer) = message
            lblStatus.Text = String.Format("Checking track {0} of {1} ...", counts.Item1, counts.Item2)
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        worker.CancelAsync()
        cmdCancel.Enabled = False
        lblStatus.Text = "Cancelling ..."
    End Sub

End Class
