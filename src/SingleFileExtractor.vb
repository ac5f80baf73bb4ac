Public Class SingleFileExtractor

    'this is passed to the folder to let it know
    'if the geocoder is running or not
    Public Property useGeodecoder As Boolean = False

    ''' <summary>
    ''' Read by the worker, so set it before calling process.
    ''' </summary>
    Public Property filename As String = String.Empty

    ''' <summary>
    ''' Set on the worker thread and read in the completed handler; after a failure it may still
    ''' hold an earlier result.
    ''' </summary>
    Private response As PhotoInfo

    Public Event singleFile_read(ByVal photo As PhotoInfo)
    Public Event singleFile_error(ByVal msg As String)

    Private WithEvents bgWorker As New System.ComponentModel.BackgroundWorker

    Public ReadOnly Property isBusy As Boolean
        Get
            Return bgWorker.IsBusy
        End Get
    End Property

    Public Sub process()

        'Start the worker, which will run until it's 
        'done or gets an error, and then
        'raise the RunWorkerCompleted event

        If Not isBusy Then
            ' RunWorkerAsync throws while the worker is running, so a call during a read is
            ' silently dropped, not queued.
            bgWorker.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' An exception escaping here arrives as e.Error in RunWorkerCompleted.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork

        'Enter the worker here.  You cannot access the UI thread
        '(and therefore the UI controls), but you can run long
        'running processes on another thread.  This thread is
        'destroyed at the end of the routine

        'For hodoMeter check, send TRUE
        'to only accept entries with sub-second accuracy
        response = PhotoInfo.readFromFile(Me.filename, PhotoInfo.exceptionHandler.RETHROW, False)

    End Sub

    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted


        'This event is raised on the UI thread, so if there was no error,
        'it's safe to set UI controls within this code
        If e.Error Is Nothing Then
            RaiseEvent singleFile_read(response)

        Else
            'there was an error.  Log it and pass
            'its message on
            PGE.Debug.print("Error during the SingleFileExtractor worker: " & e.Error.Message)

            RaiseEvent singleFile_error(e.Error.Message)

        End If

    End Sub

End Class
