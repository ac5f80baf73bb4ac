Imports System.IO
Imports System.Threading

Public Class Debug
    Public Const ENABLE As Boolean = False
    Dim starttime As Date
    Dim prevTime As Date
    Shared appPath As String = My.Application.Info.DirectoryPath
    Shared filename As String
    Shared sw As StreamWriter
    Public Shared Property externalSave As Boolean = True

    Public Sub New()
        starttime = Now
        prevTime = Now
    End Sub
    Public Sub showRunningTime(eventDescription As String)
        prevTime = Now
    End Sub
    Public Shared Sub writeLine(line As String)
    End Sub
    Public Overloads Shared Sub print()
        print("")
    End Sub
    Public Overloads Shared Sub print(ByVal logMessage As String, ByVal ParamArray parameters() As Object)
        Static flag As Boolean = True
        Dim output As String

        ' A call with no extra arguments passes an empty array: the message is taken as it is,
        ' braces included.
        If parameters Is Nothing OrElse parameters.Length = 0 Then
            output = $"[{Date.Now:dd/MM/yyyy HH:mm:ss.ff}] {Thread.CurrentThread.ManagedThreadId}  {logMessage}"
        Else
            output = $"[{Date.Now:dd/MM/yyyy HH:mm:ss.ff}] {Thread.CurrentThread.ManagedThreadId}  {String.Format(logMessage, parameters)}"
        End If

        If externalSave Then
            If flag Then
                flag = False
            End If
            writeToLogFile(output)
        End If
    End Sub
    Private Shared Function getDebugFile() As String
        Return appPath + "\debug_log.txt"
    End Function
    Public Shared Sub doInitialize()
        ' Any failure to create the file is swallowed, and no log file is written.
        Try
            ' False overwrites any existing file, so each call starts a fresh log. The shared
            ' writer stays open for writeToLogFile.
            sw = New StreamWriter(getDebugFile, False) With {.AutoFlush = True}
            sw.WriteLine("* Photo GPS Extract LogFile *")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Appends a line once doInitialize opened the log; print calls it from any thread.
    ''' </summary>
    Public Shared Sub writeToLogFile(message As String)
        If sw Is Nothing Then Return
        SyncLock sw
            sw.WriteLine(message)
        End SyncLock
    End Sub

    Public Shared Sub initialize()
    End Sub

    Public Shared Sub addLine(text As String)
    End Sub

    Public Shared Sub openFile()
    End Sub
End Class
