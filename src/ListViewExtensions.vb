Imports System.Runtime.CompilerServices

''' <summary>
''' Sort marks on list view column headers. The marker (▲ or ▼) is written into the header text,
''' which every platform shows.
''' </summary>
Public Module ListViewExtensions
    Public Enum SortOrder
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    Private ReadOnly sortMarks As String() = {" ▲", " ▼"}

    ''' <summary>
    ''' Marks the given column with the sort order and clears the marks of the other columns.
    ''' </summary>
    <Extension()>
    Public Sub SetSortIcon(lv As ListView, columnIndex As Integer, order As SortOrder)
        For i As Integer = 0 To lv.Columns.Count - 1
            Dim header As ColumnHeader = lv.Columns(i)
            Dim text As String = header.Text
            For Each mark As String In sortMarks
                If text.EndsWith(mark) Then text = text.Substring(0, text.Length - mark.Length)
            Next
            If i = columnIndex AndAlso order <> SortOrder.None Then
                text &= sortMarks(If(order = SortOrder.Ascending, 0, 1))
            End If
            header.Text = text
        Next
    End Sub
End Module
