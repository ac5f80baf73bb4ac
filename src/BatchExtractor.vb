Imports System.Threading
Imports System.IO
Imports System.ComponentModel

Public Class BatchExtractorEngine
    'flag to indicated as worker
    Public Property isBusy As Boolean
    Public Property baseDirectory As String
    Public Property useGeoDecoder As Boolean
    Public Property searchSubFolders As Boolean
    Public Property cancelRequested As Boolean = False
    ''' <summary>
    ''' True: the entries of the list are files only, folders in it are skipped. False: folders are
    ''' expanded with all their subfolders.
    ''' </summary>
    Public Property fileListMode As Boolean = False
    ''' <summary>
    ''' True: every photo read goes to filesCompleted. False: only photos with a location do, the
    ''' others go to filesWithoutCoordinates.
    ''' </summary>
    Public Property singleResultMode As Boolean = False

    ''' <summary>
    ''' A negative percentage means the file list is still being made (marquee).
    ''' </summary>
    Public Event percentage_changed(percentage As Integer, message As String)
    Public Event process_completed(filesCompleted As List(Of PhotoInfo), filesError As List(Of String), filesWithoutCoordinates As List(Of PhotoInfo))
    Public Event process_cancelled()
    Public Event process_major_error(ex As System.Exception)

    ' Created on the caller's (UI) thread in startExtraction, so all events reach the form on its
    ' own thread.
    Private WithEvents mainWorker As BackgroundWorker

    Public Sub New(folder As String, includeSubFolders As Boolean)
        Me.baseDirectory = folder
        Me.searchSubFolders = includeSubFolders
    End Sub

    Public Sub New(files As List(Of String))
        Me.fileFolderList = files
        ' Folders in the list are read with all their subfolders.
        Me.searchSubFolders = True
    End Sub

    Public Sub cancelExtraction()
        ' Threads check this only between files, so files already being read still finish and are
        ' pushed.
        cancelRequested = True
    End Sub

    Public Sub startExtraction()
        'ensure we didnt already start
        If isBusy Then Throw New Exception("The worker is already active")
        'reset cancel
        durationTimer.Restart()
        ' The flag is set before the thread starts, so a second call made straight away throws.
        isBusy = True
        cancelRequested = False

        'we are ok to start
        mainWorker = New BackgroundWorker
        mainWorker.WorkerReportsProgress = True
        mainWorker.RunWorkerAsync()
    End Sub

    Private Sub mainWorker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles mainWorker.ProgressChanged
        RaiseEvent percentage_changed(e.ProgressPercentage, CStr(e.UserState))
    End Sub

    Private Sub update_status(percentage As Integer, message As String)
        mainWorker.ReportProgress(percentage, message)
    End Sub

    Private Sub mainWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles mainWorker.RunWorkerCompleted
        isBusy = False
        If e.Error IsNot Nothing Then
            RaiseEvent process_major_error(e.Error)
        ElseIf cancelRequested Then
            RaiseEvent process_cancelled()
        Else
            Dim filesCompleted As New List(Of PhotoInfo)
            Dim filesError As New List(Of String)
            Dim filesWithoutCoordinates As New List(Of PhotoInfo)
            ' Slot i holds the result for myFiles(i), so the input order is kept. An unreadable
            ' file leaves its slot empty.
            Dim photos As List(Of PhotoInfo) = getList()
            For i As Integer = 0 To photos.Count - 1
                If photos(i) Is Nothing Then
                    filesError.Add(myFiles(i))
                ElseIf singleResultMode OrElse photos(i).hasLocation Then
                    filesCompleted.Add(photos(i))
                Else
                    filesWithoutCoordinates.Add(photos(i))
                End If
            Next
            RaiseEvent process_completed(filesCompleted, filesError, filesWithoutCoordinates)
        End If
    End Sub

    ' turns fileinfo list into list of filenames (strings)
    ' while removing non-image files.
    ' it also fixes the directory name with trailing backslash
    Function getList(fileList As FileInfo()) As List(Of String)
        Dim filenames As List(Of String) = New List(Of String)
        Dim temp As String

        If IsNothing(fileList) = False Then

            For Each fi In fileList
                temp = Path.Combine(fi.DirectoryName, fi.Name)
                ' The listing holds every file. Only the allowed extensions, in any case, are kept.
                If Tools.isValidImageFile(temp) Then
                    filenames.Add(temp)
                End If
            Next
        End If
        Return filenames
    End Function

    'read list of files/folders,
    'determine which are files and folders
    'if its a folder: get all attached files
    'if its a file: add it to the results
    Private Function readFileFolderList() As System.IO.FileInfo()
        Dim i As Integer
        Dim result As List(Of FileInfo) = New List(Of FileInfo)
        Dim filelist As FileInfo()

        'obtain all files for each folder
        For Each s In fileFolderList
            'first test if its a file
            If System.IO.File.Exists(s) Then
                result.Add(New FileInfo(s))
            End If
            'then it must be a directory
            If Not fileListMode AndAlso Directory.Exists(s) Then
                filelist = readDirectory(s)
                For Each f As FileInfo In filelist
                    result.Add(f)
                Next
            End If
        Next

        ' With no files this gives an empty array, not Nothing.
        Dim returnValues(result.Count - 1) As FileInfo
        i = 0
        For Each j In result
            returnValues(i) = j
            i += 1
        Next

        Return returnValues
    End Function

    '==========================
    'contains the batch background worker
    '==========================
    Private durationTimer As System.Diagnostics.Stopwatch = New System.Diagnostics.Stopwatch
    Private Sub bgProcessor(sender As Object, e As DoWorkEventArgs) Handles mainWorker.DoWork
        ' This local stopwatch drives the statistics.
        Dim durationTimer As System.Diagnostics.Stopwatch = New System.Diagnostics.Stopwatch
        Dim fileInformation As FileInfo()
        Dim nFiles As Integer

        Try
            durationTimer.Start()

            update_status(-1, "Getting list with all files")

            'get files from given folders and obtain details
            'if fileFolderList = nothing then use base folder
            'otherwise use custom filenames
            If IsNothing(fileFolderList) Then
                ' Setting fileFolderList makes baseDirectory ignored.
                fileInformation = createFileList()
            Else
                fileInformation = readFileFolderList()
            End If

            'get list with all files
            myFiles = getList(fileInformation)

            nFiles = myFiles.Count

            'prepare the resultset
            ReDim results(myFiles.Count - 1)
            'prepare the array of background workers
            ReDim bgWorkers(MAX_THREADS - 1)

            update_status(0, "Processing files")
            'setup the start condition for the subsequent threads
            totalItems = myFiles.Count
            processedItems = 0
            ' Starting at -1 makes the first getNextPointer call return index 0.
            pointerValue = -1
            ' Each worker adds one to this when it exits, and the wait loop below ends only when
            ' all MAX_THREADS have done so.
            terminateCounter = 0
            'start the subsequent threads
            For i As Integer = 0 To MAX_THREADS - 1
                bgWorkers(i) = New Thread(AddressOf fileProcessingthread)
                bgWorkers(i).IsBackground = True
                bgWorkers(i).Start()
            Next

            'now we are going to be waiting for the processing threads to end their work.
            Do Until terminateCounter >= MAX_THREADS
                ' Because completion is polled once a second, the completed or cancelled event can
                ' arrive up to a second after the last file.
                Thread.Sleep(1000)
                'show statistics in the event log
                showStatistics(durationTimer, nFiles)
            Loop
        Catch ex As Exception
            Debug.print("exception passed", Nothing)
            ' Rethrown, the exception ends the worker and reaches RunWorkerCompleted as e.Error.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Days are dropped: 90000 seconds gives "01:00:00".
    ''' </summary>
    Private Function secondsToHH_MM_SS(seconds As Integer) As String
        Dim ts As TimeSpan = TimeSpan.FromSeconds(seconds)
        ' Then "normalize" it:
        Return String.Join("", New String() {ts.Hours.ToString().PadLeft(2, "0"c), ":", ts.Minutes.ToString().PadLeft(2, "0"c), ":", ts.Seconds.ToString().PadLeft(2, "0"c)})
    End Function

    Private Sub showStatistics(duration As System.Diagnostics.Stopwatch, numberOfFilesToProcess As Integer)
        Dim secondsElapsed As Double
        Dim newSpeed As Double
        Dim eta As Double
        Dim processed As Integer
        Dim toProcess As Integer
        Dim temp As String
        'get bytes processed and display speed
        secondsElapsed = duration.ElapsedMilliseconds / 1000
        ' This counts files handed out, not files finished, and can exceed the total by up to
        ' MAX_THREADS (see getNextPointer), hence the clamp below.
        processed = getPointer()
        toProcess = numberOfFilesToProcess - processed
        If toProcess < 0 Then toProcess = 0 ' this happens if one of the results hangs
        ' Example: 120 handed out after 40 s gives 3.0 files/second, and 480 left gives an eta of
        ' 160 s, shown as "00:02:40".
        newSpeed = processed / secondsElapsed
        eta = (secondsElapsed / processed) * toProcess

        temp = String.Format("Processing {0:0.0} files/second. Remaining: {1} ({2})", newSpeed, toProcess, secondsToHH_MM_SS(CInt(eta)))
        update_status(percentageDone(), temp)
    End Sub

    Private Function getList() As List(Of PhotoInfo)
        Dim i As Integer
        Dim results As PhotoInfo()
        Dim photoList As List(Of PhotoInfo) = New List(Of PhotoInfo)


        results = Me.results
        For i = 0 To results.Length - 1
            photoList.Add(results(i))
        Next

        Return photoList
    End Function


    '================================
    ' provide support for multi threaded application
    Private pointerValue As Integer = 0
    Private Function getPointer() As Integer
        SyncLock (locked)
            getPointer = pointerValue
        End SyncLock
    End Function

    Private Function getNextPointer() As Integer
        SyncLock (locked)
            pointerValue += 1
            ' Past the end the counter still increments, so each thread's final call adds one.
            ' With 10 files and 4 threads it ends at 13, not 9.
            If pointerValue >= myFiles.Count Then
                getNextPointer = -1
            Else
                getNextPointer = pointerValue
            End If
        End SyncLock
    End Function

    Private myFiles As List(Of String)
    Private Const MAX_THREADS = 4
    Private bgWorkers As Thread()
    Private locked As New Object
    Private lockedResult As New Object
    Private lockedGeocoder As New Object
    Private results As PhotoInfo()
    Private totalItems As Integer
    Private processedItems As Integer = 0
    Private Function percentageDone() As Integer
        ' Counts finished files, so it runs from 0 to 100.
        If totalItems = 0 Then Return 100
        Return CInt(100 * processedItems / totalItems)
    End Function
    Private terminateCounter As Integer = 0
    '============================================================
    'after processing the fileinfo some post-processing is getting done here
    '============================================================
    Private Sub pushResult(index As Integer, result As PhotoInfo)
        SyncLock (lockedResult)
            If index > UBound(results) Then
                Return
            End If
            results(index) = result
            processedItems += 1

            ' ReportProgress hands the progress over to the UI thread. With 50 of 200 files done
            ' this reports 25.
            update_status(percentageDone(), String.Format("Processing files ({0}/{1})", processedItems, totalItems))
        End SyncLock
    End Sub

    '============================================================
    'If so desired, perform geodecoding
    '============================================================
    Private Sub doGeodecoding(ByRef file As PhotoInfo)
        Try
            Dim decoder As New GeoDecoder
            SyncLock (lockedGeocoder)
                ' A photo without a location is left as it is. Lookup errors are caught below, so
                ' the photo is still pushed, just without an address.
                If IsNothing(file) = True OrElse file.hasLocation = False Then Return
                file.address = decoder.decodeSync(file.latitude, file.longitude)
                Debug.print("added address info: " & file.address, Nothing)
                'test if the result was taken from the cache
                If decoder.gotLastResultFromCache = False Then
                    'if the decoding was not taken from the cache
                    ' then sleep a little to not flood google
                    Dim random As System.Random = New Random
                    ' The pause of 50 to 249 ms happens inside lockedGeocoder, so lookups from all
                    ' threads run one at a time. Cached answers skip the pause.
                    Dim sleepTime As Integer = random.Next(50, 250)
                    Thread.Sleep(sleepTime) ' min sleep then flooding google

                End If
            End SyncLock
        Catch ex As Exception
            Debug.print("geocoder error", Nothing)
        End Try

    End Sub

    '============================================================
    'this will actually process a file
    '============================================================
    Private Sub fileProcessingthread()
        Dim index As Integer

        Do
            index = getNextPointer()
            If index >= 0 Then
                Dim file As PhotoInfo = New PhotoInfo
                'determine file.filename
                file.FileName = myFiles(index)
                file = PhotoInfo.readFromFile(myFiles(index))
                If useGeoDecoder Then
                    SyncLock (lockedGeocoder)
                        doGeodecoding(file)
                    End SyncLock
                End If
                'say we have a result
                pushResult(index, file)
            End If
        Loop While (index > -1) And Not cancelRequested

        ' Interlocked keeps the count exact when threads finish at the same time.
        Interlocked.Increment(terminateCounter)


    End Sub

    ''' <summary>
    ''' return array of fileinfo
    ''' </summary>
    ''' <param name="directory"></param>
    ''' <returns></returns>
    Private Function readDirectory(directory As String) As System.IO.FileInfo()
        Dim dd As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(directory)
        Dim dlist As System.IO.FileInfo()

        If searchSubFolders Then
            dlist = dd.GetFiles("*", SearchOption.AllDirectories)
        Else
            dlist = dd.GetFiles("*", SearchOption.TopDirectoryOnly)
        End If

        Debug.print("count= " & dlist.Count, Nothing)

        Return dlist
    End Function

    Public Property fileFolderList As List(Of String)

    '========================================
    'Obtain a list of files
    '========================================
    Private Function createFileList() As System.IO.FileInfo()
        'get the list with all files
        Dim dd As DirectoryInfo = New DirectoryInfo(baseDirectory)
        Dim dlist As System.IO.FileInfo()

        If searchSubFolders Then
            dlist = dd.GetFiles("*", SearchOption.AllDirectories)
        Else
            dlist = dd.GetFiles("*", SearchOption.TopDirectoryOnly)
        End If

        Debug.print("count= " & dlist.Count, Nothing)

        Return dlist
    End Function


End Class
