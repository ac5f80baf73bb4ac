Imports System.ComponentModel

''' <summary>
''' Shows a message while a started BackgroundWorker runs, and closes when it completes.
''' </summary>
Public Class frmLongOperation

    Private WithEvents worker As BackgroundWorker

    Public Sub New(message As String, worker As BackgroundWorker)
        InitializeComponent()
        lblMessage.Text = message
        Me.worker = worker
    End Sub

    Private Sub frmLongOperation_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The worker may have finished before this window was shown.
        If Not worker.IsBusy Then Close()
    End Sub

    Private Sub worker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles worker.RunWorkerCompleted
        Close()
    End Sub

End Class
