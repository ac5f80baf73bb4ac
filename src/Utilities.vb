' Shared helpers for the UI. One reads a control's native window style through user32
' GetWindowLong and tests the vertical scroll bar bit. The others launch Explorer, the file's
' associated application or Notepad. Each launcher catches failures and reports them in a message
' box instead of throwing.
Imports System.Runtime.InteropServices

Public Class Utilities
    ' Define the constants for the GetWindowLong call
    Private Const GWL_STYLE As Integer = -16
    Private Const WS_HSCROLL As Integer = &H100000 ' 1048576 in decimal
    Private Const WS_VSCROLL As Integer = &H200000 ' 2097152 in decimal

    ' Declare the GetWindowLong function
    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    ''' <summary>
    ''' Reading Handle makes the control create its window if it has none yet; the And keeps only
    ''' the WS_VSCROLL bit, so any nonzero result means the style is set.
    ''' </summary>
    Public Shared Function IsVScrollVisible(ByVal ctl As Control) As Boolean
        ' Check the style of the control to see if the vertical scroll bar is visible
        Return (GetWindowLong(ctl.Handle, GWL_STYLE) And WS_VSCROLL) <> 0
    End Function
    Public Shared Sub selectFileInExplorer(ByVal filename As String)
        If IO.File.Exists(filename) Then
            Try
                ' The /select, switch opens the containing folder with the file highlighted, and
                ' the quotes around the path keep spaces intact.
                Process.Start("explorer.exe", "/select,""" & filename & """")
            Catch ex As Exception
                MsgBox("An error occured while locating the file: " & ex.Message, vbCritical, "Error locating file")
            End Try
        Else

            MsgBox("The file could not be found on your disk", vbInformation, "File not found")

        End If
    End Sub
    Public Shared Sub openFileWithDefaultApplication(ByVal filename As String)
        If IO.File.Exists(filename) Then
            Try
                ' The file path itself is the start target; a failed launch falls to the catch,
                ' while a missing file is reported before any launch is tried.
                Dim psi As New ProcessStartInfo(filename)

                ' Start the process with the ProcessStartInfo object
                Process.Start(psi)
            Catch ex As Exception
                MsgBox("Unable to open the file: " & ex.Message, vbExclamation, "Unable to open file")
            End Try
        Else
            MsgBox("Unable to open the file: the file could not be found", vbExclamation, "Unable to open file")
        End If
    End Sub

    Public Shared Sub openWithNotepad(ByVal filename As String)
        Try
            ' Unlike the helpers above, no existence check is made; only an exception raised while
            ' starting Notepad reaches the catch.
            Process.Start("notepad.exe", filename)
        Catch ex As Exception
            MessageBox.Show("The file could not be opened: " + ex.Message, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


End Class
