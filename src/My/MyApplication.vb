Imports System.IO
Imports System.Threading

Namespace My

    Partial Class MyApplication
        ''' <summary>
        ''' GetProcessesByName includes this process, so an upper bound above zero means at least
        ''' one other process shares the name. Under Mono other processes go by the runtime's name,
        ''' so a first instance listening on the IPC channel counts as well.
        ''' </summary>
        Function PrevInstance() As Boolean
            'Return true if this is not the first instance
            If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 OrElse New IPC().isServerRunning() Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Rejoins the arguments with single spaces, so an unquoted path that was split at its
        ''' spaces becomes one path again.
        ''' </summary>
        Private Function getCommandLine() As String
            Dim S As String = String.Empty
            For Each arg As String In My.Application.CommandLineArgs
                S &= " " & arg
            Next
            Return S.Trim
        End Function

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim previous As Boolean = PrevInstance()
            If previous = False Then
                Dim P As String = getCommandLine.Trim

                ' When no such photo exists (a folder, a map file), startup continues and the main
                ' form opens without a photo.
                If IO.File.Exists(P) AndAlso Tools.isValidImageFile(P) Then
                    'load photo
                    Dim pnf As PhotoInfo = PhotoInfo.readFromFile(P, PhotoInfo.exceptionHandler.INTERNAL_MESSAGE, False)
                    If pnf IsNot Nothing Then
                        If pnf.hasValidCoordinates() = False Then
                            Tools.showMessage("Unable to load photo: This photo doesn't have any valid GPS coordinates.")
                            e.Cancel = True
                        End If
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
            ' The framework's own single-instance handling is off, so this hand-off replaces it.
            If previous = True Then
                'find the running instance and give it the data
                Dim ipc As New IPC
                ipc.sendMessage(getCommandLine)
                e.Cancel = True
            End If
        End Sub

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' English UI culture makes the exception text in the report English.
            Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US")

            Dim Temp As String = e.Exception.ToString
            Using frm As New frmErrorHandler(Temp)
                frm.ShowDialog()
            End Using

            e.ExitApplication = True
        End Sub
    End Class

End Namespace
