Imports System.Threading
Imports System.IO

Public Class BatchExtractor
    'flag to indicated as worker
    Public Property isWorking As Boolean
    Public Property baseDirectory As String
    Public Property useGeoDecoder As Boolean
    Public Property searchSubFolders As Boolean
    Public Property cancelRequested As Boolean = False

    Public Event list_generated(filenames As List(Of String))
    Public Event result_received(index As Integer, photo As PhotoInfo)
    Public Event worker_completed(photos As List(Of PhotoInfo), duration As Long, errors As System.Exception)
    Public Event update_percentage(percentage As Integer)
    Public Event update_status(message As String)
    Public Event worker_cancelled()
    Public Event worker_error(ex As System.Exception)

    Private mainWorker As Thread

    Public Sub cancel()
        ' Threads check this only between files, so files already being read still finish and are
        ' pushed.
        cancelRequested = True
    End Sub

    Public Sub execute()
        'ensure we didnt already start
        If isWorking Then Throw New Exception("The worker is already active")
        'reset cancel
        durationTimer.Restart()
        ' The flag is set before the thread starts, so a second call made straight away throws.
        isWorking = True
        cancelRequested = False

        'we are ok to start
        mainWorker = New Thread(AddressOf bgProcessor)
        ' As a background thread it will not keep the process alive when the application exits.
        mainWorker.IsBackground = True
        mainWorker.Start()
    End Sub

    ' turns fileinfo list into list of filenames (strings)
    ' while removing non-image files.
    ' it also fixes the directory name with trailing backslash
    Function getList(fileList As FileInfo()) As List(Of String)
        Dim filenames As List(Of String) = New List(Of String)
        Dim temp As String

        If IsNothing(fileList) = False Then

            For Each fi In fileList
                ' A separator is added only when the directory name lacks one, so a drive root
                ' such as "C:\" does not get a second backslash.
                temp = fi.DirectoryName & IIf(Right(fi.DirectoryName, 1) <> "\", "\", String.Empty) & fi.ToString()
                ' "*.JP*G" also matches other extensions. Only ".jpg" and ".jpeg", in any case,
                ' are kept.
                If Path.GetExtension(temp).ToLower = ".jpg" Or Path.GetExtension(temp).ToLower = ".jpeg" Then
                    filenames.Add(temp)
                End If
            Next
        End If
        Return filenames
    End Function

    Private Function doDir(files As List(Of String)) As List(Of String)
        Dim filenames As List(Of String) = New List(Of String)

        For Each f In files
            ' Dir returns just the file name, so this list only lines up with myFiles by position.
            filenames.Add(Dir(f, FileAttribute.Normal))
        Next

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
            If Directory.Exists(s) Then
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
    Private Sub bgProcessor()
        ' This local stopwatch drives both the statistics and the reported duration.
        Dim durationTimer As System.Diagnostics.Stopwatch = New System.Diagnostics.Stopwatch
        Dim fileInformation As FileInfo()
        Dim photos As List(Of PhotoInfo)
        Dim nFiles As Integer
        Dim returnList As List(Of String)

        Try
            durationTimer.Start()

            RaiseEvent update_status("Getting list with all files")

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

            'get list with all files
            returnList = doDir(myFiles)

            RaiseEvent list_generated(returnList)

            nFiles = myFiles.Count

            'prepare the resultset
            ReDim results(myFiles.Count - 1)
            'prepare the array of background workers
            ReDim bgWorkers(MAX_THREADS - 1)

            RaiseEvent update_status("Processing files")
            'setup the start condition for the subsequent threads
            totalItems = myFiles.Count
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

            isWorking = False

            If cancelRequested Then
                RaiseEvent worker_cancelled()
            Else
                ' Slot i holds the result for myFiles(i), in the same order as list_generated and
                ' result_received.
                RaiseEvent worker_completed(getList(), durationTimer.ElapsedMilliseconds, Nothing)
            End If
        Catch ex As Exception
            isWorking = False
            Debug.print("exception passed", Nothing)
            RaiseEvent worker_error(ex)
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
        RaiseEvent update_status(temp)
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

            ' Handlers run on this worker thread while lockedResult is held, so a slow handler
            ' stalls every other thread's push. Forms handlers must marshal to the UI thread
            ' themselves.
            RaiseEvent result_received(index, result)
            ' Progress comes from the shared counter, not from completed results. With 50 of 200
            ' handed out this reports 25.
            RaiseEvent update_percentage(100 * pointerValue / totalItems)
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
            dlist = dd.GetFiles("*.JP*G", SearchOption.AllDirectories)
        Else
            dlist = dd.GetFiles("*.JP*G", SearchOption.TopDirectoryOnly)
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
            dlist = dd.GetFiles("*.JP*G", SearchOption.AllDirectories)
        Else
            dlist = dd.GetFiles("*.JP*G", SearchOption.TopDirectoryOnly)
        End If

        Debug.print("count= " & dlist.Count, Nothing)

        Return dlist
    End Function


End Class
