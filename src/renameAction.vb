''' <summary>
''' Holds one rename entry: old and new paths and names, changed parts, selection state and indexes.
''' </summary>
Public Class renameAction
    Public colIndex As Integer
    Public faction As Integer
    Public oldFullPath As String
    Public newFullPath As String
    Public oldName As String
    Public newName As String
    Public changedParts As String
    Public changeStatusKey As String
    Public isSelected As Boolean
    Public itemIndex As Integer
End Class
