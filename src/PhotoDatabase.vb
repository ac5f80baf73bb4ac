Imports System.IO
Imports System.IO.Directory
Imports System.ComponentModel
Public Class PhotoDatabase
    Private PHOTO_DATAFILE As String = My.Resources.definitions.PHOTO_DATABASE_FILE
    Private IGNORE_DATABASE As String = My.Resources.definitions.PHOTO_EXCLUSION_FILE
    Private isReady As Boolean

    ''' <summary>
    ''' Number of milliseconds between status saves of the database.
    ''' </summary>
    ''' <remarks>
    ''' Specifically for the update process.
    ''' </remarks>
    Private Const UPDATE_INTERVAL As Integer = 2500

    Private dbList As New List(Of dbEntry)
    Private exclusionList As New List(Of String)
    Private basePath As String   'the root path where all photos are expected to be

    Public Enum UpdateMode
        MODE_UPDATE = 0
        MODE_RECREATE = 1
    End Enum
    Private WithEvents dataFileLoader As New BackgroundWorker
    Private WithEvents bgUpdater As New BackgroundWorker
    Public Event updateCompleted(photosAdded As List(Of String), photosRemoved As List(Of String), photosSkipped As List(Of String), completeFeedback As List(Of dbEntry))
    Public Event updateFeedback(progress As Integer, message As String)
    Public Event updateCancelled()
    Private _hasFilesToSync As Boolean = False
    Private _databaseChanged As Boolean   'flag that is set as soon as the database is changed
    Private isPaused As Boolean   'flag that is toggled as soon as the user influences the processing of the database

    Public Sub setPause(isPaused As Boolean)
        Me.isPaused = isPaused
    End Sub

    ''' <summary>
    ''' indicates whether the database was updated or not, resets the flag when called
    ''' </summary>
    Public ReadOnly Property databaseWasChanged() As Boolean
        Get
            ' Reading the flag clears it. A second read returns False until the next change.
            Dim result As Boolean = _databaseChanged
            _databaseChanged = False
            Return result
        End Get
    End Property

    Public Function getLastScanData() As String
        Dim lastScanTimestamp As Date = My.Settings.photodatabase_last_scan
        Dim result As String
        ' A stored year of 1900 marks a database that has never been scanned.
        If lastScanTimestamp.Year = 1900 Then   'never scanned database
            result = "N/A"
        Else
            Dim shortDatePattern As String = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
            Dim shortTimePattern As String = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern
            ' Combines the culture's short date and short time patterns into one format string.
            result = lastScanTimestamp.ToString(shortDatePattern & " " & shortTimePattern)
        End If
        Return result
    End Function
    ''' <summary>
    ''' returns True when new files have been found that haven't been added to the database yet
    ''' </summary>
    Public Function newFilesDetected() As Boolean
        Return _hasFilesToSync
    End Function
    ''' <summary>
    ''' rescans the files but doesn't yet updates the database. this might take a long time.
    ''' </summary>
    ''' <remarks>
    ''' actual update should run in the background.
    ''' </remarks>
    Public Sub scanNewFiles()
        _hasFilesToSync = False
        Dim scanThread As New System.Threading.Thread(AddressOf Me.backgroundFileScan)
        scanThread.IsBackground = True
        scanThread.Start()
    End Sub
    Private Sub backgroundFileScan()
        ' Waits until the data file has loaded, so the comparison runs against the stored entries
        ' and not against an empty list. isReady is set only when loading finishes without an
        ' error.
        Do
            Threading.Thread.Sleep(25)
        Loop While isReady = False
        ' Entries with a default date (zero ticks) are left out, so their files count as new and
        ' are offered for adding again.
        Dim temporaryDatabase As List(Of dbEntry) = cloneDatabase(True)

        Dim mPath As String = basePath
        If Directory.Exists(mPath) Then

            Dim filesystemPhotos As List(Of String) = getAllFiles(mPath)

            Dim databasePhotos As List(Of String) = getDatabaseFileList(temporaryDatabase, True)

            ' Except is a set difference using exact, case-sensitive string comparison, so paths
            ' must be spelled exactly as stored. It also drops duplicates.
            Dim filesToAdd As IEnumerable(Of String) = filesystemPhotos.Except(databasePhotos)
            filesToAdd = filesToAdd.Except(exclusionList)
            ' The exclusion list only filters additions. An excluded file that is in the database
            ' is still removed when it disappears from disk.
            Dim filesToRemove As IEnumerable(Of String) = databasePhotos.Except(filesystemPhotos)

            _hasFilesToSync = (filesToAdd.Count > 0) Or (filesToRemove.Count > 0)
        End If
    End Sub

    Public Sub abortImporting()
        bgUpdater.CancelAsync()
    End Sub

    Public Function isProcessingData() As Boolean
        Return bgUpdater.IsBusy
    End Function

    ''' <summary>
    ''' scans all JPG files in the photo root and updates the database with the new entries. readSingleFile is called to validate the individual picture.
    ''' </summary>
    Public Sub updateNow()
        Debug.print("updateNow")

        ' Both flags must be set before any ReportProgress or CancelAsync call on this worker.
        ' Otherwise BackgroundWorker throws InvalidOperationException.
        bgUpdater.WorkerReportsProgress = True
        bgUpdater.WorkerSupportsCancellation = True
        ' A call made while an update is running is ignored. The pause flag is cleared so a new
        ' run never starts paused.
        If bgUpdater.IsBusy = False Then
            setPause(False)
            bgUpdater.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' converts the current RAM database into a list of file paths
    ''' </summary>
    ''' <remarks>
    ''' this is a very low overhead function
    ''' </remarks>
    Private Function getDatabaseFileList(database As List(Of dbEntry), autoExcludeCorruptFiles As Boolean) As List(Of String)
        Dim result As New List(Of String)
        If dbList IsNot Nothing Then
            For Each item As dbEntry In database
                ' A default date (zero ticks) marks an entry with missing or invalid metadata.
                If item.exifDate.Ticks > 0 OrElse autoExcludeCorruptFiles = False Then
                    result.Add(item.filename)
                End If
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' returns the index of a record based on the filename of the photo, returns -1 if the photo isn't found
    ''' </summary>
    ''' <remarks>optimized for speed</remarks>
    Private Function getDatabaseIndex(filename As String) As Integer
        Dim lastitemIndex As Integer = dbList.Count - 1

        ' Linear scan with an exact, case-sensitive match. Returns the first match when a filename
        ' occurs more than once.
        For i As Integer = 0 To lastitemIndex
            If dbList(i).filename = filename Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' retrieves a copy of the current database in RAM
    ''' </summary>
    ''' <param name="autoExcludeCorruptFiles">set to True to exclude files that have missing/invalid metadata</param>
    Private Function cloneDatabase(autoExcludeCorruptFiles As Boolean) As List(Of dbEntry)
        Dim result As New List(Of dbEntry)
        If dbList IsNot Nothing Then
            For Each item As dbEntry In dbList
                If item.exifDate.Ticks > 0 OrElse autoExcludeCorruptFiles = False Then
                    result.Add(item.clone)
                End If
            Next
        End If
        Return result
    End Function

    Private Sub showListContains(list As List(Of String))
        For Each item As String In list
            If item = "D:\Foto's\Foto's Jan\2006.02.04 - Volleybal Tom\DSC_1517.jpg" Then
                Debug.print("this item is present in the list")
            End If
        Next
    End Sub
    Private Sub bgUpdater_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgUpdater.DoWork
        Dim scanResult As New List(Of dbEntry)
        Dim filesAdded As New List(Of String)
        Dim filesSkipped_MissingEXIF As New List(Of String)
        Dim filesSkipped_MissingGPS As New List(Of String)

        ' The worker only edits this separate list. dbList is replaced in RunWorkerCompleted, on
        ' the thread that started the worker.
        Dim temporaryDatabase As List(Of dbEntry) = cloneDatabase(True)
        Debug.print($"temporaryDatabase size: {temporaryDatabase.Count}")
        Dim mPath As String = basePath

        ' -1 is passed unchanged to updateFeedback. It is sent before any file count is known.
        bgUpdater.ReportProgress(-1, "Scanning filesystem for changes ...")
        Debug.print("Entering bgUpdater_DoWork")
        If Directory.Exists(mPath) Then
            Dim filesystemPhotos As List(Of String) = getAllFiles(mPath)
            Debug.print($"Available Photos: {filesystemPhotos.Count}")
            showListContains(filesystemPhotos)

            Dim databasePhotos As List(Of String) = getDatabaseFileList(temporaryDatabase, True)
            Debug.print($"Database Photos: {databasePhotos.Count}")
            showListContains(databasePhotos)

            Dim filesToAdd As List(Of String) = filesystemPhotos.Except(databasePhotos).ToList
            Debug.print($"#Files to add: {filesToAdd.Count}")
            showListContains(filesToAdd)
            filesToAdd = filesToAdd.Except(exclusionList).ToList
            Debug.print($"#Files to add after applying exclusion list: {filesToAdd.Count}")

            Dim filesToRemove As List(Of String) = databasePhotos.Except(filesystemPhotos).ToList
            Debug.print($"#Files to remove: {filesToRemove.Count}")
            showListContains(filesToRemove)
            ' The total of removals plus additions is the progress denominator. When both are
            ' zero, neither loop runs, so nothing is divided by it. Example: 30 removals and 70
            ' additions; at the 35th added file the progress is CInt(100 * 65 / 100) = 65.
            Dim numberOfFilesToRemove As Integer = filesToAdd.Count + filesToRemove.Count
            Dim numberOfFilesDone As Integer = 0
            For Each item As String In filesToRemove
                'Remove from the database
                Dim temporaryDbRecord As dbEntry = temporaryDatabase.FirstOrDefault(Function(item2) item2.filename.Equals(item))
                If temporaryDbRecord IsNot Nothing Then
                    filesSkipped_MissingEXIF.Add(item)

                    temporaryDatabase.Remove(temporaryDbRecord)
                    scanResult.Add(New dbEntry(item, dbEntry.scanResults.FILE_REMOVED, String.Empty))
                    numberOfFilesDone += 1

                    bgUpdater.ReportProgress(CInt(100 * numberOfFilesDone / numberOfFilesToRemove), "Removing missing files from the database ...")
                    doCheckPauseCommand()
                End If
            Next
            Dim numberOfFilesRemoved As Integer = numberOfFilesDone
            Debug.print($"temporaryDatabase size after removals: {temporaryDatabase.Count}")

            'add new file entries if there are new files to add
            Dim stopWatch As New Stopwatch
            stopWatch.Start()

            Dim filesDonePerBlock As Integer = 0
            Dim numberOfFiles As Integer = filesToAdd.Count
            ' Starting at Long.MinValue makes the first rate measurement happen on the first
            ' iteration with a nonzero elapsed time.
            Dim intervalCheckPoint As Long = Long.MinValue

            Dim estimatedFilesAddedPerMinute As Double
            Dim estimatedMinutesLeft As Double
            For Each filename As String In filesToAdd
                numberOfFilesDone += 1
                filesDonePerBlock += 1
                Dim entry As dbEntry = readSingleFile(filename)
                If entry IsNot Nothing Then
                    If Not entry.hasCoordinates Then 'if no coordinates are found, this file is considered to be skipped
                        entry.ScanResultType = dbEntry.scanResults.FILE_SKIPPED_NO_GPS
                        filesSkipped_MissingGPS.Add(filename)
                        scanResult.Add(entry)

                    ElseIf Not entry.hasDate Then    'if no date is found, this file is considered to be skipped
                        entry.ScanResultType = dbEntry.scanResults.FILE_SKIPPED_NO_DATE
                        filesSkipped_MissingGPS.Add(filename)
                        scanResult.Add(entry)

                    Else   'if coordinates are found and the date is valid
                        entry.ScanResultType = dbEntry.scanResults.FILE_ADDED
                        scanResult.Add(entry)
                        filesAdded.Add(filename)
                        'add the coordinates to the database
                        temporaryDatabase.Add(entry)
                    End If
                End If

                If stopWatch.ElapsedMilliseconds > 0 Then
                    If stopWatch.ElapsedMilliseconds > intervalCheckPoint + UPDATE_INTERVAL Then
                        ' Example: 40 files in 2,000 ms gives 60 * 40 / 2 = 1,200 files per
                        ' minute.
                        estimatedFilesAddedPerMinute = 60 * filesDonePerBlock / (stopWatch.ElapsedMilliseconds / 1000)
                        intervalCheckPoint = 0
                        If estimatedFilesAddedPerMinute > 0 Then
                            ' Example: 600 files left at 1,200 files per minute gives 60 * 600 /
                            ' 1200 = 30, which is 60 times the remaining minutes.
                            estimatedMinutesLeft = 60 * (numberOfFiles + numberOfFilesRemoved - numberOfFilesDone) / estimatedFilesAddedPerMinute
                        End If
                        filesDonePerBlock = 0
                        stopWatch.Restart()
                    End If
                End If

                ' The stopwatch is stopped while paused, so pause time does not lower the measured
                ' rate.
                stopWatch.Stop()
                doCheckPauseCommand()
                stopWatch.Start()

                ' Cancellation is checked once per file. A cancel request takes effect only after
                ' the current file has been read.
                If bgUpdater.CancellationPending Then
                    Exit For
                Else
                    bgUpdater.ReportProgress(CInt(100 * numberOfFilesDone / numberOfFilesToRemove), String.Format("Adding new file {0} of {1} to the database ... ({2:0} files/minute).", numberOfFilesDone - numberOfFilesRemoved, numberOfFiles, estimatedFilesAddedPerMinute, estimatedMinutesLeft))
                End If
            Next
        End If

        ' A cancelled run saves nothing. The data file and dbList keep their previous contents,
        ' and removals already made in the temporary list are discarded.
        If bgUpdater.CancellationPending Then
            e.Result = Nothing
            e.Cancel = True
        Else
            ' The file is written on the worker thread before dbList is swapped. It is rewritten
            ' even when nothing changed.
            saveDatabase(temporaryDatabase)
            e.Result = New dbScanResult(filesAdded, filesSkipped_MissingEXIF, filesSkipped_MissingGPS, temporaryDatabase, scanResult)
        End If
        Debug.print("Exing bgUpdater_DoWork")
    End Sub

    ''' <summary>
    ''' when a pause request is set, this method processes and comes to a halt
    ''' </summary>
    Private Sub doCheckPauseCommand()
        ' Polls every 25 ms. Cancellation breaks out of the pause, so an abort works while paused.
        Do While isPaused
            Threading.Thread.Sleep(25)
            If bgUpdater.CancellationPending Then
                Exit Do
            End If
        Loop
    End Sub
    Private Sub bgUpdater_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgUpdater.ProgressChanged
        ' ProgressChanged runs on the synchronization context of the RunWorkerAsync caller. When
        ' that caller is a form, handlers of updateFeedback can touch controls.
        RaiseEvent updateFeedback(e.ProgressPercentage, CStr(e.UserState))
    End Sub

    Private Sub setNewDataToDatabase(lst As List(Of dbEntry))
        dbList = New List(Of dbEntry)(lst)
    End Sub
    Private Sub bgUpdater_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgUpdater.RunWorkerCompleted
        Debug.print("entering bgUpdater_RunWorkerCompleted")

        ' e.Result must not be read when the run was cancelled; BackgroundWorker throws in that
        ' case.
        If e.Cancelled Then
            RaiseEvent updateCancelled()
        Else
            Dim result As dbScanResult = DirectCast(e.Result, dbScanResult)
            ' The flag is set before the event, so handlers that read databaseWasChanged see True.
            _databaseChanged = True   'raise the flag and set it to the interested parties at the right time.
            setNewDataToDatabase(result.resultList)
            Debug.print("raising event")
            RaiseEvent updateCompleted(result.filesAdded, result.filesRemoved, result.filesSkipped, result.completeResultFeedback)
            Debug.print("raised event and back")
        End If
    End Sub
    Public Sub setPhotoRootDirectory(mPath As String)
        Debug.print("setPhotoRootDirectory")
        If dbList IsNot Nothing AndAlso dbList.Count > 0 Then
            ' Case-insensitive substring test, made against the first entry only.
            If dbList(0).filename.ToUpper.Contains(mPath.ToUpper) Then
                basePath = mPath
            Else
                Throw New Exception("The path doesn't match the path of the photos that are already in the database")
            End If
        Else
            basePath = mPath
        End If
    End Sub

    ''' <summary>
    ''' Delete the database file from disk
    ''' </summary>
    Public Sub deleteDatabase()
        Dim mFile As String = getDataFile()
        If File.Exists(mFile) Then
            Try
                File.Delete(mFile)
            Catch ex As Exception
                Throw New Exception("Unable to delete database: " & ex.Message)
            Finally
                dbList.Clear()
                _databaseChanged = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' reads the details for a single file
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <returns>returns the data for this single file, returns nothing if the file cannot be read</returns>
    Private Function readSingleFile(filename As String) As dbEntry
        Dim entry As New dbEntry
        Try
            entry.filename = filename
            ' With RETHROW, an unreadable file ends in the Catch below, and the method returns
            ' Nothing. The caller then skips the file without listing it.
            Dim photoInfo As PhotoInfo = PhotoInfo.readFromFile(filename, PhotoInfo.exceptionHandler.RETHROW, False)
            If photoInfo IsNot Nothing Then
                With entry
                    If photoInfo.hasValidCoordinates() Then
                        .latitude = photoInfo.latitude.GetValueOrDefault()
                        .longitude = photoInfo.longitude.GetValueOrDefault()
                        ' The date is copied only when the coordinates are valid. Entries without
                        ' coordinates keep a default date.
                        .exifDate = photoInfo.exifDate
                        .hasCoordinates = True
                    Else
                        .hasCoordinates = False
                    End If

                    If Not photoInfo.hasElevation Then
                        ' A missing elevation is stored as 0, which cannot be told apart from a
                        ' real value of 0.
                        .elevation = 0
                    Else
                        .elevation = photoInfo.elevation.GetValueOrDefault()
                    End If
                End With
            End If
            Return entry
        Catch ex As Exception  'return nothing if the file is corrupt
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' save the entire database to disk.
    ''' </summary>
    ''' <param name="entries"></param>
    ''' <remarks>
    ''' Do not call this method with large number of entries unless a background worker is running because it will block the app to prevent data concurrency issues.
    ''' </remarks>
    Private Sub saveDatabase(entries As List(Of dbEntry))
        If checkDataDirectory() Then
            Debug.print($"writing temporary database with {entries.Count} items")
            Dim filename As String = getDataFile()
            ' False overwrites the file. The whole database is rewritten on every save.
            Using writeStream As New StreamWriter(filename, False, System.Text.Encoding.UTF8)
                For Each item As dbEntry In entries
                    ' Records with a blank filename are not written.
                    If Not String.IsNullOrWhiteSpace(item.filename) Then
                        writeStream.WriteLine(CSV.makeCsvLine(item.filename, item.exifDate, item.latitude, item.longitude, item.elevation))
                    End If
                Next
                Debug.print($"database saved at {filename}")
            End Using
        Else
            Throw New Exception("Error: the photo root directory was not found and cannot be created")
        End If
    End Sub

    ''' <summary>
    ''' Traverse a folder and its sub-folders
    ''' </summary>
    ''' <param name="rootDirectory"></param>
    Public Function getAllFiles(rootDirectory As String) As List(Of String)
        Dim result As New List(Of String)
        Dim directoryStack As New Stack(Of String)

        ' An explicit stack walks the tree depth-first without recursion. Paths come back prefixed
        ' with rootDirectory exactly as given, which matters for the exact string comparisons.
        directoryStack.Push(rootDirectory)

        While directoryStack.Count > 0
            Dim dirName As String = directoryStack.Pop()
            Try
                ' The extension is compared case-insensitively, as the pattern "*.jpg" does on
                ' Windows; like that pattern it also takes longer extensions that begin with "jpg".
                result.AddRange(Directory.GetFiles(dirName).Where(Function(f) Path.GetExtension(f).StartsWith(".jpg", StringComparison.OrdinalIgnoreCase)))
                For Each newDirectory As String In Directory.GetDirectories(dirName)
                    directoryStack.Push(newDirectory)
                    ' On cancellation an empty list is returned. The caller then checks
                    ' CancellationPending and saves nothing.
                    If bgUpdater.CancellationPending Then
                        Return New List(Of String)
                    End If
                Next
            Catch Ex As Exception

                'NOTE Permissions supress the ability to traverse all folders. We ignore the folder and keep on going.
            End Try
            If bgUpdater.CancellationPending Then
                Return New List(Of String)
            End If
        End While

        Return result
    End Function

    ''' <summary>
    ''' Measure the size on disc (in Megabytes)
    ''' </summary>
    Public Function getSizeOnDisc() As String
        Dim mSizeOnDisc As String
        Dim fileName As String
        fileName = getDataFile()
        If File.Exists(fileName) Then
            Dim dataFileInfo As New FileInfo(fileName)
            ' Example: 3,145,728 bytes / 1024 ^ 2 gives "3.0 Mbytes".
            mSizeOnDisc = String.Format("{0:0.0} Mbytes", dataFileInfo.Length / 1024 ^ 2)
        Else
            mSizeOnDisc = "N/A"
        End If
        Return mSizeOnDisc
    End Function
    Public Sub New()
        isReady = False
    End Sub

    ''' <summary>
    ''' returns a list of all the entries
    ''' </summary>
    Public Function getEntries() As List(Of dbEntry)
        If dbList Is Nothing Then
            Return New List(Of dbEntry)
        Else
            ' Returns the live list, not a copy. After an update dbList is replaced, so callers
            ' holding the old reference keep the old entries.
            Return dbList
        End If
    End Function
    Public Function isDatabaseReady() As Boolean
        Return isReady
    End Function
    Public Sub loadDatabase()
        ' A call made while loading is in progress is ignored.
        If dataFileLoader.IsBusy = False Then
            dataFileLoader.RunWorkerAsync()
        End If
    End Sub
    Public Function getEntryCount() As Integer
        ' Returns 0 until a load has succeeded.
        If isDatabaseReady() Then
            Return dbList.Count
        Else
            Return 0
        End If
    End Function

    Private Sub dataFileLoader_DoWork(sender As Object, e As DoWorkEventArgs) Handles dataFileLoader.DoWork
        Dim result As New List(Of dbEntry)
        Dim fileName As String = getDataFile()

        ' The exclusion list is reloaded on the worker thread, before the data file is read.
        loadExclusionList()

        If File.Exists(fileName) Then
            Try
                Using parser As Microsoft.VisualBasic.FileIO.TextFieldParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(fileName, System.Text.Encoding.UTF8)
                    parser.TextFieldType = FileIO.FieldType.Delimited
                    ' The delimiter must match the output of CSV.makeCsvLine used in saveDatabase,
                    ' which has five fields.
                    parser.SetDelimiters(";")
                    While Not parser.EndOfData
                        Try
                            Dim currentRow As String() = parser.ReadFields()
                            ' Rows with another field count are skipped. Rows that fail Date.Parse
                            ' or CDec, both of which use the current culture, are dropped by the
                            ' empty Catch. One bad row does not stop the load.
                            If currentRow.Count = 5 Then
                                Dim newEntry As New dbEntry
                                newEntry.filename = currentRow(0)
                                newEntry.exifDate = Date.Parse(currentRow(1))
                                newEntry.latitude = CDec(currentRow(2))
                                newEntry.longitude = CDec(currentRow(3))
                                newEntry.elevation = CDec(currentRow(4))
                                result.Add(newEntry)
                            Else
                                Debug.print("Unexpected number of fields in PhotoDB file: " & currentRow.Count)
                            End If
                        Catch ex As Exception
                        End Try
                    End While
                End Using
            Catch ex As Exception    'catch file corruption while parsing
                ' A rethrown exception reaches RunWorkerCompleted as e.Error.
                Throw
            End Try
        End If

        ' Sorted by date, oldest first. List.Sort is unstable, so entries with equal dates may
        ' change order.
        result.Sort(Function(x, y) x.exifDate.CompareTo(y.exifDate))
        e.Result = result
    End Sub
    Private Sub dataFileLoader_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles dataFileLoader.RunWorkerCompleted
        If e.Error Is Nothing Then
            ' isReady becomes True only on success. backgroundFileScan waits for it.
            isReady = True
            dbList = e.Result
        Else
            isReady = False
            MessageBox.Show("An error occured while loading the database file: " & e.Error.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub loadExclusionList()
        exclusionList.Clear()

        Dim ignoreDatabase As String = getIgnoreFile()
        Try
            If File.Exists(ignoreDatabase) Then
                Using reader As New StreamReader(ignoreDatabase, System.Text.Encoding.UTF8)
                    While Not (reader.EndOfStream)
                        Dim line As String = reader.ReadLine()
                        ' Each line is kept verbatim, blank lines included. It is compared exactly
                        ' with full file paths.
                        exclusionList.Add(line)
                    End While
                End Using
            End If
        Catch ex As Exception
            'we can afford to ignore this, it means the exclusion list will be empty
            Debug.print("Error reading exclusion list: " & ex.Message)
        End Try
    End Sub

    Public Sub deleteExclusionList()
        exclusionList.Clear()
        saveExclusionList()
    End Sub

    ''' <summary>
    ''' saves the current in-ram data to disk
    ''' </summary>
    Private Sub saveExclusionList()
        Dim ignoreDatabase As String = getIgnoreFile()
        Try
            ' Overwrites the file, using the StreamWriter default encoding (UTF-8).
            ' loadExclusionList reads it back as UTF-8.
            Using writer As New StreamWriter(ignoreDatabase)
                For Each line As String In exclusionList
                    writer.WriteLine(line)
                Next
            End Using
        Catch ex As Exception
            MessageBox.Show("An error occured while saving the Exclusion List: " & ex.Message, "File save error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' adds or updates exclusion rules for future scanning actions
    ''' </summary>
    ''' <param name="newExclusions">A list of new files to exclude. If a file is already present in the list, it is skipped.</param>
    ''' <remarks>This method automatically saves the database after done processing the exclusions.</remarks>
    Public Sub addExclusions(newExclusions As List(Of String))
        ' Except also drops duplicates within newExclusions. It reads exclusionList into a set
        ' before yielding anything, so adding to exclusionList inside the loop is allowed.
        Dim missingItems = newExclusions.Except(exclusionList)
        For Each itm As String In missingItems
            exclusionList.Add(itm)
        Next
        saveExclusionList()
    End Sub

    Public Function getIgnoreListCount() As Integer
        Return exclusionList.Count
    End Function

    Private Function getIgnoreFile() As String
        Return Path.Combine(Tools.getAppDataFolder, "milabex.be", "Photo GPS Extract", IGNORE_DATABASE)
    End Function
    ''' <summary>
    ''' makes sure the system directory is ready for use
    ''' </summary>
    Public Function checkDataDirectory() As Boolean
        Dim result As Boolean
        Try
            ' This folder must stay the same as the one used in getDataFile and getIgnoreFile.
            Directory.CreateDirectory(Path.Combine(Tools.getAppDataFolder, "milabex.be", "Photo GPS Extract"))
            result = True
        Catch ex As Exception
            result = False  'not able to create
        End Try
        Return result
    End Function

    Public Function getDataFile() As String
        Return Path.Combine(Tools.getAppDataFolder, "milabex.be", "Photo GPS Extract", PHOTO_DATAFILE)
    End Function

End Class
