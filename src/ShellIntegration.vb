' Adds and removes an Explorer context-menu verb under HKEY_CURRENT_USER\Software\Classes for a
' pipe-delimited set of extensions, and each verb launches this executable with the clicked path.
' Set extensions before calling enableAllShellExtensions or disableAllShellExtensions, because
' both loop over the decoded array. Each extension is resolved to a ProgID, from the per-user
' Explorer choice first and the class root default second. The verb key is then written or deleted
' under that ProgID, and the outcome updates the shell settings in My.Settings.
Imports Microsoft.Win32
Imports System.Text

Public Class ShellIntegration
    Private SHELL_VERB As String

    Private lstExtensions() As String = {}

    Public Property extensions As String
        Get
            Return encodeExtensions()
        End Get
        Set(ByVal value As String)
            decodeExtensions(value)
        End Set
    End Property

    ''' <summary>
    ''' Decodes the string en the correspondent extensions.
    ''' </summary>
    ''' <param name="strExtensions">The strings from the settings.</param>
    Private Sub decodeExtensions(ByVal strExtensions As String)
        ' An empty string yields one empty element, not an empty array.
        lstExtensions = strExtensions.Split("|"c)
    End Sub

    ''' <summary>
    ''' Creates a string from the list of extensions delimited with pipes.
    ''' </summary>
    Private Function encodeExtensions() As String
        Dim sb As New StringBuilder

        For Each str As String In lstExtensions
            sb.Append(str)
            sb.Append("|")
        Next
        ' Drops the trailing pipe, so {"txt", "log"} encodes to "txt|log".
        If sb.Length > 0 Then sb.Remove(sb.Length - 1, 1)

        Return sb.ToString
    End Function

    Public Sub New(ByVal verb As String)
        SHELL_VERB = verb
    End Sub

    Private Function getApplicationPath() As String
        Dim str As String = Application.ExecutablePath
        Return """" & str & """"
    End Function

    Private Function getApplicationCallingPath() As String
        ' Builds a command line such as "C:\app.exe" "%1", where Explorer substitutes the selected
        ' path for %1.
        Return getApplicationPath() & " ""%1"""
    End Function

    Public Sub enableAllShellExtensions()
        For Each extension In lstExtensions
            enableShellIntegration(extension)
        Next
    End Sub

    Public Sub disableAllShellExtensions()
        For Each extension In lstExtensions
            disableShellIntegration(extension)
        Next
    End Sub

    Private Function enableShellIntegration(extension As String) As Boolean
        Dim ProgID As String = getProgIdForExtension(extension)
        ' The literal FOLDER skips the lookup result and targets the Folder class, so the verb
        ' appears on directories.
        If extension.ToUpper = "FOLDER" Then ProgID = "Folder"
        If ProgID Is Nothing Then
            Return False
        End If
        Try
            Dim HKCU As RegistryKey = My.Computer.Registry.CurrentUser
            ' The default value of this key is the menu caption and icon points at the executable;
            ' the command subkey below holds what Explorer runs.
            Using shellKey As RegistryKey = HKCU.CreateSubKey(
              String.Format("Software\Classes\{0}\shell\{1}", ProgID, SHELL_VERB))
                shellKey.SetValue(String.Empty, My.Settings.general_shell_text)
                shellKey.SetValue("icon", getApplicationPath)
            End Using
            Using commandKey As RegistryKey = HKCU.CreateSubKey(
              String.Format("Software\Classes\{0}\shell\{1}\command", ProgID, SHELL_VERB))
                commandKey.SetValue(String.Empty, getApplicationCallingPath)
            End Using
            ' Settings are only updated after both keys are written; any registry exception
            ' returns False first.
            My.Settings.general_use_shell_context = True
            My.Settings.general_shell_program_id = ProgID
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Function disableShellIntegration(extension As String) As Boolean
        Dim ProgID As String = getProgIdForExtension(extension)
        If extension.ToUpper = "FOLDER" Then ProgID = "Folder"
        ' An extension with no resolvable ProgID counts as already disabled.
        If ProgID Is Nothing Then Return True
        Try
            ' When the verb key is absent there is nothing to delete, but the setting is still
            ' cleared.
            If My.Computer.Registry.CurrentUser.OpenSubKey(
              String.Format("Software\Classes\{0}\shell\{1}", ProgID, SHELL_VERB)) Is Nothing Then
                My.Settings.general_use_shell_context = False
                Return True
            End If

            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(
              String.Format("Software\Classes\{0}\shell\{1}", ProgID, SHELL_VERB))
            My.Settings.general_use_shell_context = False
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Function getProgIdForExtension(ByVal extension As String) As String
        Try
            Using key As RegistryKey =
              My.Computer.Registry.CurrentUser.OpenSubKey(
                String.Format("Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\{0}\userchoice",
                              extension))
                ' With no per-user Explorer choice recorded, the default value of the extension's
                ' key in HKEY_CLASSES_ROOT is used instead.
                If key Is Nothing Then
                    Using classKey As RegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey(extension)
                        If classKey Is Nothing Then
                            Return Nothing
                        Else
                            Return classKey.GetValue(String.Empty).ToString
                        End If
                    End Using
                End If
                Return key.GetValue("ProgId").ToString()
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
