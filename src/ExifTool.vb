Imports System.IO
Imports System.Text
Imports System.Globalization
Imports System.Threading
Imports System.Diagnostics
Imports Microsoft.VisualBasic.FileSystem
Imports Microsoft.VisualBasic

''' <summary>
''' Drives one ExifTool process kept open with -stay_open; jobs go through a single background
''' worker, one at a time.
''' </summary>
Public Class ExifTool


    Private Shared WithEvents exiferThread As New System.ComponentModel.BackgroundWorker

    Private Shared requestedExif As String 'what is the base
    Private Shared request_command As String ' exif tool command
    Private Shared request_file As String ' file to be processed
    Private Shared request_stop As Boolean = False ' should the thread stop
    Public Shared request_response As String ' response from exiftool
    Public Shared exiferExecutable As String = String.Empty ' exiftool.exe


    Public Shared Property isBusy As Boolean = False ' is exiftool currently working?
    Public Shared Property updatingGUID As String = String.Empty

    Public Shared currentCallBack As Action(Of Boolean, String, String) = Nothing

    Public Shared Property deleteTempProcess As Boolean = False
    Public Shared Property exifToolExecutable As String = String.Empty ' set to the same as used to update with!.

    Public Shared Property _ResourcesExifToolVer As String = ""

    Public Shared Sub stopExifTool()
        request_stop = True
    End Sub


    Public Shared Function isInstalled() As Boolean
        ' Upper-cased so the checks ignore case; the setting must name an existing .exe whose file
        ' name contains EXIFTOOL.
        Dim ExifTool As String = My.Settings.exifTool_executable.ToUpper

        If System.IO.File.Exists(ExifTool) Then
            Debug.print("isInstalled returned " & (Path.GetFileName(ExifTool).Contains("EXIFTOOL") And Path.GetExtension(ExifTool).ToUpper = ".EXE"))
            Return Path.GetFileName(ExifTool).Contains("EXIFTOOL") And Path.GetExtension(ExifTool).ToUpper = ".EXE"
        End If

        Debug.print("isInstalled returned false")
        Return False

    End Function

    Private Shared Function getCommandString(ByVal photo As PhotoInfo) As String

        Dim builder As New StringBuilder()
        Dim gridFormat As NumberFormatInfo

        gridFormat = New NumberFormatInfo
        ' A fixed dot keeps numbers culture-independent; a direction of 123.456 is written as
        ' "-gps:GPSImgDirection=123.5".
        gridFormat.NumberDecimalSeparator = "." ' always use a dot as decimal

        If photo.locationWasChanged Then builder.Append(String.Format(gridFormat, " -gps:GPSLatitude={0} -gps:GPSLatitudeRef={1} -gps:GPSLongitude={2} -gps:GPSLongitudeRef={3}", photo.latitude, If(photo.latitude < 0, "S", "N"), photo.longitude, If(photo.longitude < 0, "W", "E")))
        If photo.directionWasChanged Then builder.Append(String.Format(gridFormat, " -gps:GPSImgDirection={0:0.0}", photo.direction))
        If photo.elevationWasChanged Then builder.Append(String.Format(gridFormat, " -gps:GPSAltitude={0:0.0}", photo.elevation))

        ' With no changed field this is empty, which the worker treats as no request, so the
        ' callback is not invoked.
        Return builder.ToString.Trim

    End Function

    Public Shared ReadOnly Property LoadedVersion As String ' the version of the exif tool
        Get
            Return _LoadedExifToolVer
        End Get
    End Property

    Public Shared ReadOnly Property ResourcesVersion As String ' the version of the exif tool
        Get
            Return _ResourcesExifToolVer
        End Get
    End Property


    ' #######################################################################################################################


    Private Const NTimeChars As Integer = 8


    ' Time (ms) to wait for ExifToolProcess to (properly) exit
    Private Const ProcessExitWaitTime As Integer = 10000


    ' Exiftool commands (specs: to separate cmd args, use a newline: "\n". Do not supply empty lines.)
    Private Const CmdQuiet As String = "-q"
    Private Const CmdTableFormat As String = "-T"
    Private Const CmdExecute As String = "-execute"
    Private Const CmdStayOpen As String = "-stay_open"


    ' The text ExifTool writes to stdout to mark the command being processed has completed.
    ' This image will be followed by some (but at least a newline) on stderr (always 'ready\n' it seems).
    ' Note that the requirements on ReadyString:
    ' 1. it must never occur as legal argument exifopt.xcmd or optional file arguments
    ' 2. it (or the first NTimeChars character) must never occur as the start of a filename
    ' (actually, if some Exif-enabled file were named like this we'd be in *really* deep shit
    ' anyway, so realistically the constraints are only on exifopt.xcmd and text data transferred
    ' during a run.
    Private Const ReadyString As String = "{ready}"

    ' Sharing this object in between these processes can be a problem.
    Private Shared CmdFn As String
    Private Shared CmdStream As StreamWriter

    Private Shared ExifToolProcess As Process
    Private Shared stdoutString As New StringBuilder()
    Private Shared stdoutReadyHandle As AutoResetEvent
    Private Shared erroutString As New StringBuilder()
    Private Shared erroutWaitHandle As AutoResetEvent
    Private Shared CmdString As New StringBuilder()


    Private Shared _LastErrorMsg As String ' Filled with exiftool's last returned error

    ' INTERFACING EXIFTOOL --------------------------------------------------------------------------------------------------------------------------------------------------------

    Private Shared InitializationDone As Boolean = False

    ' Only one caller is allowed at any one time, as the ExifTool process is not re-entrant.
    Private Shared ReadOnly lockObject As New Object()

    Private Shared CreatedTempExe As Boolean = True ' Indicates whether ExifToolExeFn_ is a temporary copy

    ' The following two variables are initialized either form the default
    ' resource location, or from application settings (of Version > 1.13).
    Private Shared ExifToolExeFn_ As String ' Path/Filename of ExifTool executable
    Private Shared ExifToolCmdFn_ As String ' Path/Filename of ExifTool commandfile. Specify "-" to use stdin


    Private Const StdInpFileName As String = "-"

    Private Shared _LoadedExifToolVer As String = "<ExifTool not initialized yet.>"

    Private Shared ExifToolProcessNameBase As String = "_exiftool" & My.Application.Info.AssemblyName

    Public Shared Function initialize() As Boolean

        ' Try to open the ExifTool process and assign theBehaviors
        Debug.print("called initialize")

        If Not InitializationDone Then

            SyncLock lockObject
                Debug.print("sync locking")

                If deleteTempProcess Then
                    ' failsafe only
                    DoKillExifToolProcesses()
                End If

                Try

                    ExifToolExeFn_ = My.Settings.exifTool_executable
                    CreatedTempExe = False
                    ' Setup for using stdin (instead of a file).
                    ExifToolCmdFn_ = StdInpFileName

                    ' Start the STAY_OPEN ExifTool process
                    StartExifToolProcess()
                    ' Must be set before the version query, because Execute throws while
                    ' InitializationDone is False.
                    InitializationDone = True

                    ' Get version number.
                    ' Note, this uses above elements of the Exiftool object to perform; error catching at calling point
                    _LoadedExifToolVer = Execute("-ver", 5000).Trim

                    Debug.print(_LoadedExifToolVer)

                    ' CreatedTempExe was set to False above, so ResourcesVersion is left unchanged
                    ' here.
                    If CreatedTempExe Then
                        _ResourcesExifToolVer = _LoadedExifToolVer
                    End If

                Catch ex As Exception

                    Debug.print("Exception: " & ex.Message)
                    If InitializationDone Then Close() ' stops the started process and clears InitializationDone
                    ' On failure the error text takes the place of the version and initialize
                    ' returns False.
                    _LoadedExifToolVer = String.Format("Error: {0}", ex.Message)

                End Try
            End SyncLock
        End If

        Return InitializationDone

    End Function

    Public Shared Sub Cmd(cmd As String, Optional ReplaceSpaceWithCRLF As Boolean = True)
        ' Restriction: A single argument (filename or quoted string) cannot contain CR/LF, all other whitespace is OK

        If ReplaceSpaceWithCRLF Then
            ' ExifTool reads one argument per line from the -@ source, so each space-separated
            ' token becomes its own line; "-a=1 -b=2" becomes two lines. Pass False for a value
            ' that itself contains spaces.
            CmdString.Append(cmd.Trim.Replace(" ", vbCrLf))
        Else
            CmdString.Append(cmd)
        End If

        CmdString.Append(vbCrLf)
    End Sub


    Public Shared Function Execute(Optional fn As String = Nothing, Optional MaxWait As Integer = 5000) As String

        If Not InitializationDone Then
            Throw New Exception("The ExifTool is not initialized yet. Unable to continue.")
        End If

        Dim cmd As String = CmdString.ToString()
        CmdString.Clear()

        _LastErrorMsg = String.Empty ' Clear error buffer
        Dim errcount As Integer = 0
        Dim retval As String = ""

        Dim Start As DateTime = Now

        While True

            If Not String.IsNullOrEmpty(cmd) Then
                CmdStream.Write(cmd)
            End If

            If Not String.IsNullOrEmpty(fn) Then
                ' The file name goes on its own line unsplit, so spaces in the path stay inside
                ' one argument.
                CmdStream.WriteLine(fn)
            End If

            CmdStream.WriteLine(CmdExecute)

            ' Commands built by Cmd end in CRLF, so Contains finds -q or -T followed by a line
            ' break, and EndsWith covers text appended without one.
            If cmd.Contains(CmdQuiet & vbCrLf) OrElse
                cmd.EndsWith(CmdQuiet) OrElse
                cmd.Contains(CmdTableFormat & vbCrLf) OrElse
                cmd.EndsWith(CmdTableFormat) Then

                CmdStream.WriteLine(CmdExecute)

            End If


            retval = stdout()
            Debug.print("Received from ExifTool: " & retval)

            ' Only stderr text without "warning" counts as failure. The whole command is then
            ' written again every 50 ms until MaxWait ms have passed, after which the error is
            ' thrown.
            If _LastErrorMsg <> String.Empty AndAlso Not _LastErrorMsg.ToLower.Contains("warning") Then
                If Past(Start, MaxWait) Then
                    Dim e() As String = _LastErrorMsg.Split(Microsoft.VisualBasic.Constants.vbCr)
                    Throw New Exception(String.Format("ExifTool execution failed: {0}", _LastErrorMsg))
                End If

                Thread.Sleep(50)
                errcount += 1
                _LastErrorMsg = String.Empty

            Else
                If errcount > 0 Then
                    If _LastErrorMsg <> String.Empty Then
                        _LastErrorMsg = _LastErrorMsg & vbCrLf
                    End If

                    _LastErrorMsg = _LastErrorMsg & _
                                        "Warning: Execute took " & errcount & " tries to succesfully execute" ' Append to non-empty previous status
                End If

                Exit While
            End If

        End While

        Return retval

    End Function

    ' Gracefully closes the STAY_OPEN ExifTool process
    ' This SHOULD be done, as this collects exiftool's return code in $?
    ' Not terminating in a clean way could possible lead to erratic behavior/failures
    Private Shared Function Close(Optional DeleteCmdFile As Boolean = True) As Integer

        Dim returnCode As Integer = -1
        Dim w As Integer = 0
        Dim dw As Integer = 100

        ' Check if the process is ready
        While Not InitializationDone
            Thread.Sleep(dw)
            w = w + dw
            If w > ProcessExitWaitTime Then Exit While
        End While


        If InitializationDone Then

            SyncLock lockObject

                ' List the files associated with the process first
                Dim files As List(Of String) = New List(Of String)
                ' Collected before shutdown because a module path can only be read from a running
                ' process; done only for a temporary executable copy.
                If CreatedTempExe Then files = GetFilesAssociatedWithProcess(ExifToolProcess.ProcessName)

                ' Indicate to close and terminate
                CmdStream.WriteLine(CmdStayOpen)
                CmdStream.WriteLine("False")
                CmdStream.Close()

                ' By now, the Exiftool process may have gone - usually because an error occurred in the 
                ' commandfile and has exited.
                If CmdFn <> StdInpFileName AndAlso DeleteCmdFile Then
                    DeleteFile(CmdFn, 1500)
                End If

                ExifToolProcess.WaitForExit(ProcessExitWaitTime)
                returnCode = ExifToolProcess.ExitCode
                ' Stop processing the exiftool process

                RemoveHandler ExifToolProcess.OutputDataReceived, AddressOf OutputDataHandler
                RemoveHandler ExifToolProcess.ErrorDataReceived, AddressOf ErrorOutputHandler
                ExifToolProcess.Close()
                InitializationDone = False
                For Each f In files
                    DeleteFile(f, 1500)
                Next
            End SyncLock

        End If

        Return returnCode

    End Function


    ' Start ExifTool (STAY_OPEN) process
    ' This sub assumes all variables and output callback handlers are set
    Private Shared Sub StartExifToolProcess()

        ExifToolProcess = New Process

        With ExifToolProcess

            ' Setup commandline options
            .StartInfo.FileName = ExifToolExeFn_
            .StartInfo.UseShellExecute = False
            ' .StartInfo.RedirectStandardInput set below
            ' .StartInfo.Arguments set below
            If ExifToolCmdFn_ = "-" OrElse ExifToolCmdFn_.Equals("standardinput", StringComparison.OrdinalIgnoreCase) OrElse ExifToolCmdFn_.Equals("stdinp", StringComparison.OrdinalIgnoreCase) Then
                CmdFn = StdInpFileName : .StartInfo.RedirectStandardInput = True
            Else
                If ExifToolCmdFn_ Is Nothing Then CmdFn = Path.GetTempFileName() Else CmdFn = ExifToolCmdFn_
                CmdStream = New StreamWriter(CmdFn)
                ' Quoted only after the writer is opened, so a path with spaces stays one
                ' command-line argument.
                CmdFn = Chr(34) & CmdFn & Chr(34)
            End If

            ' -stay_open True keeps ExifTool running and reading arguments from CmdFn, where "-"
            ' means stdin.
            .StartInfo.Arguments = CmdStayOpen & " True -@ " & CmdFn
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.RedirectStandardError = True
            .StartInfo.CreateNoWindow = True
            .StartInfo.WindowStyle = ProcessWindowStyle.Hidden

            ' Start the process
            .Start()

            ' StandardInput is only available after Start, so the stdin writer is taken here.
            If CmdFn = StdInpFileName Then CmdStream = .StandardInput
            ' Without AutoFlush the arguments would stay buffered, ExifTool would never answer,
            ' and stdout would wait forever.
            CmdStream.AutoFlush = True

            stdoutReadyHandle = New AutoResetEvent(False)
            AddHandler .OutputDataReceived, AddressOf OutputDataHandler
            .BeginOutputReadLine()

            erroutWaitHandle = New AutoResetEvent(False)
            AddHandler .ErrorDataReceived, AddressOf ErrorOutputHandler
            .BeginErrorReadLine()

        End With


    End Sub


    Private Shared Function Past(StartTime As DateTime, MaxWait As Integer) As Boolean
        ' DateTime ticks are 100 ns, so dividing by 10000 gives milliseconds; a MaxWait of 5000 is
        ' reached after 50,000,000 ticks.
        Return ((Now.Ticks() - StartTime.Ticks()) \ 10000 > MaxWait)
    End Function


    Private Shared Function GetFilesAssociatedWithProcess(pname As String) As List(Of String)

        Dim retval As List(Of String) = New List(Of String)
        For Each p As Process In Process.GetProcesses()

            If pname = p.ProcessName Then
                retval.Add(p.MainModule.FileName)
            End If

        Next

        Return retval
    End Function


    Private Shared Sub DoKillExifToolProcesses()

        ' Find most recent ExifTool processes created with THIS APPLICATION (even though it may have this ComObject DLL included)
        ' Firstly, we extract the files associated with all running processes
        Dim files As List(Of String) = New List(Of String)
        Dim processes As List(Of Process) = New List(Of Process)

        For Each p As Process In Process.GetProcesses()

            ' Matches process names made of eight digits followed by ExifToolProcessNameBase.
            If p.ProcessName.Length = NTimeChars + ExifToolProcessNameBase.Length AndAlso
                IsAllDigits(p.ProcessName.Substring(0, NTimeChars)) AndAlso
                p.ProcessName.EndsWith(ExifToolProcessNameBase) Then
                files.Add(p.MainModule.FileName)
                processes.Add(p)
            End If

        Next

        ' A process that already exited or cannot be accessed is skipped, so the remaining ones
        ' are still handled.
        For Each p As Process In processes
            Try
                p.Kill()
                p.WaitForExit(ProcessExitWaitTime)
                p.Close()
            Catch ex1 As System.ComponentModel.Win32Exception
            Catch ex2 As System.InvalidOperationException
            End Try
        Next

        ' Executables are deleted only after their processes were killed, since a running image
        ' cannot be removed.
        For Each fn As String In files
            DeleteFile(fn)
        Next

    End Sub

    Private Shared Sub OutputDataHandler(ByVal sender As Object,
                                         ByVal args As DataReceivedEventArgs)
        If Not (args.Data Is Nothing) Then

            ' Add the text to the collected output.
            If args.Data.ToLower.EndsWith(ReadyString) Then
                stdoutString.Append(args.Data.Substring(0, args.Data.Length - ReadyString.Length))
                stdoutReadyHandle.Set()
            Else
                stdoutString.Append(args.Data & vbCrLf)
            End If
        End If
    End Sub

    Private Shared Function stdout() As String
        ' Waits with no timeout, so a response that never brings a ready marker blocks the caller.
        stdoutReadyHandle.WaitOne()
        Dim retval As String = stdoutString.ToString()
        stdoutString.Clear()
        ' Append stderr to any buffered one - we might want to check if stderr contains more than just warnings
        _LastErrorMsg = _LastErrorMsg & stderr()
        Return retval
    End Function


    Private Shared Sub ErrorOutputHandler(ByVal sender As Object,
                                          ByVal args As DataReceivedEventArgs)
        If Not (args.Data Is Nothing) Then
            erroutString.Append(args.Data & vbCrLf)
            erroutWaitHandle.Set()
        End If
    End Sub

    Private Shared Function stderr() As String
        ' Waits at most 10 ms for stderr; lines arriving later stay buffered and are added to the
        ' error text of the next response.
        erroutWaitHandle.WaitOne(10)
        Dim retval As String = erroutString.ToString()
        erroutString.Clear()
        Return retval
    End Function


    ' Delete a given file, with timeout. Needed after closing exiftool.exe, because some system locks are kept for a while.
    Private Shared Function DeleteFile(fn As String, Optional MaxWait As Integer = 1500) As Boolean

        ' Retries every 100 ms; with MaxWait 1500 it makes 17 attempts over about 1.6 s before
        ' returning False.
        Dim w As Integer = 0
        While True
            Try
                File.Delete(fn)
                Return True
            Catch
                If w > MaxWait Then Return False
                Thread.Sleep(100)
                w = w + 100
            End Try
        End While

    End Function


    Private Shared Function IsAllDigits(str As String) As Boolean
        ' A null or empty string counts as all digits.
        If String.IsNullOrEmpty(str) Then Return True

        For Each c As Char In str
            If c < "0"c OrElse c > "9"c Then Return False
        Next

        Return True
    End Function


    Public Shared Sub updatePhoto(ByVal photo As PhotoInfo, ByVal callback As Action(Of Boolean, String, String))
        Debug.print("updatePhoto Called")
        ' Shared by all jobs: whichever callback is set when a job finishes receives its result.
        ExifTool.currentCallBack = callback
        ExifTool.performExifOperation(getCommandString(photo), photo.FileName)
    End Sub


    Public Shared Sub performExifOperation(ByVal command As String, Optional ByVal fileToUpdate As String = "")

        Debug.print("performExifOperation called: " & command & "  / file: " & fileToUpdate)

        ' Only one pending request is held. While the worker runs, a new job is accepted only once
        ' the previous one was taken, otherwise this throws.
        If exiferThread.IsBusy Then
            ' If it's busy, we check to see if we can add it...
            If request_command <> String.Empty Then
                Throw New Exception("There is already an Exif operation in progress")
            Else
                Debug.print("adding command to the thread")
                request_command = command
                request_file = fileToUpdate
                isBusy = True
            End If

        Else
            ' ... otherwise we fire up the thread with a new job.
            Debug.print("starting new thread")
            request_command = command
            request_file = fileToUpdate
            ExifTool.exiferThread.RunWorkerAsync()
            isBusy = True
        End If

    End Sub

    Public Shared ReadOnly Property isServiceRunning As Boolean
        Get
            Return exiferThread.IsBusy
        End Get
    End Property

    Private Shared Sub sendFeedback(ByVal success As Boolean, ByVal guid As String, ByVal message As String)
        If currentCallBack IsNot Nothing Then
            currentCallBack.Invoke(success, guid, message)
        End If

    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread and the callback is invoked there, so UI handlers must marshal
    ''' to the UI thread themselves.
    ''' </summary>
    Private Shared Sub exiferThread_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles exiferThread.DoWork

        ' Forces initialize to start a new ExifTool process each time the worker starts.
        InitializationDone = False
        Dim success As Boolean

        Try
            success = initialize()
            If Not success Then
                request_command = String.Empty
                sendFeedback(False, updatingGUID, _LoadedExifToolVer)
            End If
        Catch ex As Exception
            sendFeedback(False, updatingGUID, ex.Message)
        End Try

        ' If initialization failed the loop is skipped and Close waits its full 10 s before
        ' returning.
        If success Then

            While Not request_stop

                ' A "-ver" request is answered from the cached version and ends the worker.
                If request_command = "-ver" AndAlso currentCallBack IsNot Nothing Then
                    sendFeedback(True, String.Empty, _LoadedExifToolVer)
                    request_command = String.Empty
                    request_file = String.Empty
                    request_stop = True
                End If

                ' A job needs both a command and a file; an empty command means nothing is
                ' pending.
                If request_command <> String.Empty And request_file <> String.Empty Then
                    Dim jobCommand As String = request_command, jobFile As String = request_file
                    request_file = String.Empty
                    request_command = String.Empty

                    Debug.print("req command: " & jobCommand & " for file: " & jobFile)

                    Try
                        Cmd(jobCommand)
                        request_response = Execute(jobFile)
                        sendFeedback(True, updatingGUID, request_response)
                        Debug.print("given response = " & request_response)
                    Catch ex As Exception
                        sendFeedback(False, updatingGUID, ex.Message)
                    End Try
                End If

                Threading.Thread.Sleep(50)
                ' Cleared on every 50 ms poll, so it only tells whether a job is currently being
                ' handled.
                isBusy = False
            End While
        End If

        ' Reset so the next RunWorkerAsync does not stop at once.
        request_stop = False
        Close()
        Debug.print("Exifer Thread Stopped")

    End Sub


    Public Shared Sub exiferThread_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles exiferThread.RunWorkerCompleted
        Debug.print("system was stopped")
    End Sub

End Class
