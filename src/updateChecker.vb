''' <summary>
''' Checks a remote text file for the newest version number and compares it with the running
''' assembly's version. checkNow starts a BackgroundWorker whose DoWork downloads the text into the
''' shared version field. RunWorkerCompleted then reads that field and parses it. It either shows
''' message boxes or, when onlyTriggerEvent is set, stays silent and only raises
''' newVersionNotification for a newer version.
''' </summary>
Public Class updateChecker
    Dim WithEvents bgDownloader As New ComponentModel.BackgroundWorker
    Dim version As String = Nothing
    Property onlyTriggerEvent As Boolean = False
    Event newVersionNotification()


    Sub New()

    End Sub


    Public Sub checkNow()
        bgDownloader.RunWorkerAsync()
    End Sub

    Sub openUpdateWebsite()
        Dim answer As MsgBoxResult = MsgBox("There is a new version of Photo GPS Extract (Beta) available on the website. Do you want to open the site now?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "New version available")

        If answer = MsgBoxResult.Yes Then
            openWithDefaultProgram("http://updates.example/pge6.php", False)
        End If
    End Sub

    Private Sub bgDownloader_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgDownloader.DoWork
        Try
            Dim updtChk As New Net.WebClient
            ' Any download error is swallowed here, so version stays Nothing and the completion
            ' handler reports the server as unreachable.
            version = updtChk.DownloadString("http://updates.example/interface/versions.txt")
        Catch
        End Try
    End Sub

    Private Function getCurrentVersion() As Double
        Return Reflection.Assembly.GetExecutingAssembly.GetName().Version.Major + 0.1 * Reflection.Assembly.GetExecutingAssembly.GetName().Version.Minor + 0.01 * Reflection.Assembly.GetExecutingAssembly.GetName().Version.Revision
    End Function

    Private Sub bgDownloader_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgDownloader.RunWorkerCompleted
        Dim updateLine As String = String.Empty

        If version Is Nothing Then
            If Not onlyTriggerEvent Then
                MsgBox("Photo GPS Extract could not contact the server with the updates-information", MsgBoxStyle.Exclamation, "Unable to contact server")
            End If
        Else
            Dim ownVersion As Double = getCurrentVersion()
            Dim onlineVersion As Double

            ' With the invariant culture and AllowDecimalPoint, text such as "6.3" parses to 6.3,
            ' which beats 6.23. A signed, grouped or non-numeric answer fails to parse and takes
            ' the read-error branch.
            If Double.TryParse(version, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, onlineVersion) Then
                If onlineVersion > ownVersion Then
                    If Not onlyTriggerEvent Then
                        openUpdateWebsite()
                    Else
                        RaiseEvent newVersionNotification()
                    End If
                Else
                    If Not onlyTriggerEvent Then
                        MsgBox("Your version is up-to-date!", MsgBoxStyle.Information, "Version up-to-date")
                    End If
                End If
            Else
                If Not onlyTriggerEvent Then
                    MsgBox("Photo GPS Extract could not read the update-data from the sever. Try again later.", MsgBoxStyle.Exclamation, "Unable to contact server")
                End If
            End If
        End If
    End Sub
End Class
