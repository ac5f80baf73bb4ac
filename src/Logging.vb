' Writes timestamped lines to one log file per instance under the machine-wide application data
' folder. The constructor creates the file and remembers its path; if that fails, every later
' addLog call and tryGetLoggingFile quietly do nothing.
Imports System.IO

Public Class Logging

    Private Property filename As String = ""
    Private Property loggerAvailable As Boolean
    Private Property isEnabled As Boolean = True


    Public Sub New()
        ' The start time to the second in the name gives each run its own file.
        Dim logfile = "gpxImport_" & DateTime.Now.ToString("yyyy_MM_dd HH_mm_ss") & ".txt"
        loggerAvailable = CreateFileInProgramData(logfile, "\milabex.be\Photo GPS Extract\LogFiles\")
    End Sub

    Function getTimeStamp() As String
        Return Date.Now.ToShortDateString & " " & Date.Now.ToString("HH:mm:ss.fff")
    End Function


    ''' <summary>
    ''' Returns False and leaves the argument untouched when no file was created.
    ''' </summary>
    Public Function tryGetLoggingFile(ByRef filename As String) As Boolean
        If Not loggerAvailable Then Return False

        filename = Me.filename
        Return True
    End Function

    Public Sub addLog()
        addLog("")
    End Sub

    Public Sub addLog(ByVal logLine As String)
        If Not loggerAvailable Then Return

        Try
            ' The file is reopened in append mode for each line, and write errors are swallowed so
            ' logging never interrupts the caller.
            Using w As System.IO.StreamWriter = New System.IO.StreamWriter(Me.filename, True)
                w.WriteLine(Me.getTimeStamp & " " & logLine)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates the folder if needed, creates or overwrites the file with a start banner, and only
    ''' then stores the path; returns False on any exception or when isEnabled is off.
    ''' </summary>
    Private Function CreateFileInProgramData(fileName As String, relativePath As String) As Boolean
        If Not isEnabled Then Return False

        Try
            Dim commonPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            Dim fullDirectoryPath As String = commonPath & relativePath

            If Not Directory.Exists(fullDirectoryPath) Then
                Directory.CreateDirectory(fullDirectoryPath)
            End If
            Dim filePath As String = Path.Combine(fullDirectoryPath, fileName)

            Using writer As StreamWriter = File.CreateText(filePath)
                writer.WriteLine("******** STARTING IMPORT ********")
            End Using

            Me.filename = filePath
            Console.WriteLine($"File created at: {filePath}")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


End Class
