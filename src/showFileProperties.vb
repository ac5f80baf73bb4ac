' Opens the Windows shell Properties sheet for a file by calling ShellExecuteEx from Shell32 with
' the "properties" verb. The constructor keeps the path and owner window handle, and
' ShowProperties builds a fresh SHELLEXECUTEINFO from them on every call.
Imports System.Runtime.InteropServices

Public Class showFileProperties

    Public Const SW_SHOW As Short = 5
    Public Const SEE_MASK_INVOKEIDLIST As Short = 12

    Private m_fileName As String
    Private m_handle As IntPtr

    Public Sub New(ByVal fileName As String, ByRef hndl As IntPtr)
        m_fileName = fileName
        m_handle = hndl
    End Sub

    Public Sub ShowProperties()
        Dim info As New SHELLEXECUTEINFO()
        ' cbSize must equal the marshalled structure size, which differs between 32- and 64-bit
        ' processes, or the shell rejects the call.
        info.cbSize = Marshal.SizeOf(info)
        info.lpVerb = "properties"
        info.lpFile = m_fileName
        info.nShow = SW_SHOW
        info.fMask = SEE_MASK_INVOKEIDLIST
        info.hwnd = m_handle
        Try
            ' The Boolean result is discarded, so a failed call ends silently.
            ShellExecuteEx(info)
        Catch ex As Exception
        End Try
    End Sub

    <DllImport("Shell32", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function ShellExecuteEx(ByRef lpExecInfo As SHELLEXECUTEINFO) As Boolean
    End Function

    ''' <summary>
    ''' Passed by reference to native code, so field order and types must match the native layout
    ''' exactly.
    ''' </summary>
    Public Structure SHELLEXECUTEINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public hwnd As IntPtr
        <MarshalAs(UnmanagedType.LPTStr)> Public lpVerb As String
        <MarshalAs(UnmanagedType.LPTStr)> Public lpFile As String
        <MarshalAs(UnmanagedType.LPTStr)> Public lpParameters As String
        <MarshalAs(UnmanagedType.LPTStr)> Public lpDirectory As String
        Public nShow As Integer
        Public hInstApp As IntPtr
        Public lpIDList As IntPtr
        <MarshalAs(UnmanagedType.LPTStr)>
        Public lpClass As String
        Public hkeyClass As IntPtr
        Public dwHotKey As Integer
        Public hIcon As IntPtr
        Public hProcess As IntPtr
    End Structure
End Class
