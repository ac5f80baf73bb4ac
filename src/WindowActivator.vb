''' <summary>
''' Brings a top-level window to the foreground by finding it by title through user32 calls.
''' setTitle must store the title before activateMe runs, because the shared title starts empty.
''' </summary>
Public Class WindowActivator

    Private Declare Function SetForegroundWindow Lib "user32.dll" Alias "SetForegroundWindow" (ByVal hwnd As Integer) As Integer
    Private Declare Auto Function FindWindow Lib "user32.dll" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Private Declare Function IsIconic Lib "user32.dll" Alias "IsIconic" (ByVal hwnd As Integer) As Boolean
    Private Declare Function ShowWindow Lib "user32.dll" Alias "ShowWindow" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    Private Const SW_RESTORE As Integer = 9
    Private Const SW_SHOW As Integer = 5


    Private Shared title As String = ""

    Public Shared Sub setTitle(title As String)
        WindowActivator.title = title
    End Sub

    Public Shared Sub activateMe()
        Dim lngHWND As Integer
        Dim sClassName As String = vbNullString
        Try
            ' Passing vbNullString as the class name makes FindWindow match on the window title
            ' only.
            lngHWND = FindWindow(sClassName, title)
        Catch ex As Exception
            ' user32 exists on Windows only; elsewhere the caller's Form.Activate has to do.
            Exit Sub
        End Try
        ' FindWindow returns zero when no window matches, and in that case nothing is activated.
        If lngHWND > 0 Then
            SetForegroundWindow(lngHWND)
        End If
    End Sub
End Class
