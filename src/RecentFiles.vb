' Keeps a most-recent-first list of existing file paths, capped at fifteen entries and saved as
' one star-delimited string through getFileList and setFileList. addFile moves a path to the front
' and drops case-insensitive duplicates. setFirstFile and getFile take one-based positions, while
' deleteAt takes a zero-based one.
Imports System.IO

Public Class RecentFiles
    Public fileList As List(Of String)
    Private Const MAX_FILES As Integer = 15
    Private Const SEPARATOR_CHAR As Char = "*"c

    Public Sub New()
        fileList = New List(Of String)
    End Sub

    Public Sub addFile(ByVal filename As String)
        filename = filename.Trim
        If File.Exists(filename) = False Then Exit Sub
        removePreviousOccurences(filename)
        fileList.Insert(0, filename)
        ' Walks backward so RemoveAt does not shift indexes still to be visited; after one insert
        ' into a full list of 15, only index 15 is removed.
        For i As Integer = fileList.Count - 1 To 0 Step -1
            If i >= MAX_FILES Then fileList.RemoveAt(i)
        Next
    End Sub

    ''' <summary>
    ''' Empty pieces are skipped, so the leading star written by getFileList ("*a*b" splits to "",
    ''' "a", "b") adds no blank entry; entries are appended to any already held.
    ''' </summary>
    Public Sub setFileList(ByVal str As String)
        Dim temp() As String = str.Split(SEPARATOR_CHAR)
        For Each tmp As String In temp
            If tmp.Length > 0 Then fileList.Add(tmp)
        Next
    End Sub

    Public Function getFileList() As String
        getFileList = String.Empty
        For Each tmp As String In fileList
            getFileList += "*" & tmp
        Next
    End Function

    ''' <summary>
    ''' index is one-based: for index 3, the item at position 2 is copied to the front, which pushes
    ''' the original to position 3, and RemoveAt then deletes it there.
    ''' </summary>
    Public Sub setFirstFile(ByVal index As Integer)
        If index > fileList.Count Then Exit Sub
        Dim str = fileList(index - 1)
        fileList.Insert(0, str)
        fileList.RemoveAt(index)
    End Sub

    Public Function getFiles() As String()
        Dim fLists(fileList.Count - 1) As String
        For i = fileList.Count - 1 To 0 Step -1
            fLists(i) = fileList(i).ToString
        Next
        Return fLists
    End Function

    Public Sub deleteAt(ByVal index As Integer)
        Try
            fileList.RemoveAt(index)
        Catch
        End Try
    End Sub

    Public Function getFile(ByVal index As Integer) As String
        ' One-based, matching setFirstFile.
        getFile = fileList(index - 1).ToString
    End Function

    Private Sub showContents()
        For i As Integer = 0 To fileList.Count - 1
        Next

    End Sub

    Private Sub removePreviousOccurences(ByVal filename As String)
        For i As Integer = fileList.Count - 1 To 0 Step -1
            If fileList(i).ToString.ToUpper = filename.ToUpper Then fileList.RemoveAt(i)
        Next
    End Sub

    Public Sub deleteAll()
        fileList.Clear()
    End Sub

    Public Function getCompactFileName(ByVal filename As String) As String
        Return Tools.CompactString(filename, 450, frmMain.mnuFile.Font, TextFormatFlags.PathEllipsis).Clone.ToString
    End Function
End Class
