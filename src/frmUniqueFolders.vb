''' <summary>
''' Dialog that groups a list of file paths by their parent folder and shows each folder with its
''' file count in a two-column list. Loading sets up the columns first, then counts the paths in a
''' dictionary, fills the list and selects the first row. Double-clicking a row or using the context
''' menu opens or copies the selected folder. Clicking a column header sorts by that column through
''' ListViewItemComparer, switching between ascending and descending and remembering which column
''' was clicked last.
''' </summary>
Public Class frmUniqueFolders

    ''' <summary>
    ''' Full file paths from the caller; the empty list is replaced in the constructor and is read
    ''' only by buildList.
    ''' </summary>
    Dim sourceList As New List(Of String)

    'used for sorting the columns
    Dim curSortColumn As Integer = -1
    ''' <summary>
    ''' A column of -1 never matches a clicked column, so the first header click always sorts
    ''' ascending.
    ''' </summary>
    Dim curSortMethod As ListViewExtensions.SortOrder = ListViewExtensions.SortOrder.None

    Sub New(sourceList As List(Of String))
        InitializeComponent()
        Me.sourceList = sourceList
    End Sub

    Private Sub frmUniqueFolders_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.CancelButton = cmdClose
        lblStatus.Text = ""
        ' The columns must exist before buildList adds items that carry a Count sub-item.
        initializeList()
        buildList()
    End Sub

    Private Sub initializeList()
        With lstResults
            .View = View.Details
            .GridLines = True
            .HideSelection = False
            .FullRowSelect = True
            .Columns.Add("Folder", 500, HorizontalAlignment.Left)
            .Columns.Add("Count", 60, HorizontalAlignment.Left)
            .MultiSelect = False
        End With
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Counts the files in each parent folder; for example C:\a\x.jpg, C:\a\y.jpg and C:\b\z.jpg
    ''' give C:\a = 2 and C:\b = 1, and the status reads Directories: 2 Files: 3.
    ''' </summary>
    Private Sub buildList()

        'create the dictionary with the folder path as key and the number of files in it as value
        Dim entries As New Dictionary(Of String, Integer)

        Dim parentPath As String
        For Each filepath In sourceList

            ' Keys are the exact directory strings compared case-sensitively, so two folder paths
            ' that differ only in letter case are counted separately.
            parentPath = IO.Path.GetDirectoryName(filepath)

            'update the count if we encounter more files in the same folder
            If entries.ContainsKey(parentPath) Then
                entries(parentPath) += 1
            Else
                entries.Add(parentPath, 1)
            End If
        Next

        'fill the ListView with data
        lstResults.Items.Clear()
        For Each key In entries.Keys
            Dim li = New ListViewItem
            li.Text = key
            li.SubItems.Add(entries(key).ToString)
            lstResults.Items.Add(li)
        Next
        ' Selecting the first row lets the open, copy and context-menu actions work before the
        ' user clicks anything.
        If lstResults.Items.Count > 0 Then lstResults.Items(0).Selected = True

        lblStatus.Text =
            String.Format("Directories: {0}    Files: {1}",
                          entries.Keys.Count, sourceList.Count)
    End Sub

    ''' <summary>
    ''' Returns False and leaves selectedPath as it was when no row is selected, so callers pass an
    ''' empty string and act only on True.
    ''' </summary>
    Private Function tryGetSelectedItem(ByRef selectedPath As String) As Boolean
        Dim selectedIndex As Integer = getSelectedIndex(lstResults)

        If selectedIndex > -1 Then
            selectedPath = lstResults.Items(selectedIndex).Text
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub openSelectedPathWithExplorer()
        Dim folder As String = ""
        If tryGetSelectedItem(folder) Then
            openFolderInExplorer(folder)
        End If
    End Sub

    Private Sub lstResults_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDoubleClick
        openSelectedPathWithExplorer()
    End Sub

    Private Sub mnuOpenPath_Click(sender As Object, e As EventArgs) Handles mnuOpenPath.Click
        openSelectedPathWithExplorer()
    End Sub

    Private Sub mnuCopyPath_Click(sender As Object, e As EventArgs) Handles mnuCopyPath.Click
        Dim folder As String = ""
        If tryGetSelectedItem(folder) Then
            copyToClipboard(folder)
        End If
    End Sub

    Private Sub lstResults_MouseDown(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The context menu opens only when a row is selected; otherwise a right-click does
            ' nothing.
            If getSelectedIndex(lstResults) > -1 Then
                conOptions.Show(lstResults, e.Location)
            End If
        End If
    End Sub

    Private Sub lstResults_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstResults.ColumnClick
        Dim clickedColumn As Integer = e.Column

        'toggle the sort method
        If curSortColumn = clickedColumn Then
            ' Repeated clicks on the same header go Ascending, Descending, Ascending; any order
            ' other than Descending becomes Descending.
            If Not curSortMethod = ListViewExtensions.SortOrder.Descending Then
                'toggle to the descending order if currently sorted in ascending order
                curSortMethod = ListViewExtensions.SortOrder.Descending
            ElseIf Not curSortMethod = ListViewExtensions.SortOrder.Ascending Then
                'toggle to the ascending order if currently sorted in descending order
                curSortMethod = ListViewExtensions.SortOrder.Ascending
            End If
        Else
            'new column is selected. sort in ascending order by default
            curSortMethod = ListViewExtensions.SortOrder.Ascending
        End If

        ListViewExtensions.SetSortIcon(lstResults, clickedColumn, curSortMethod)

        ' Assigning a new sorter makes the ListView re-sort its items right away by the chosen
        ' column and direction.
        lstResults.ListViewItemSorter = New ListViewItemComparer(clickedColumn, curSortMethod)
        ' Saved after sorting so that the next click can tell whether the same column was clicked
        ' again.
        curSortColumn = clickedColumn
    End Sub

End Class

''' <summary>
''' Compares two listview items based on a selected column
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    ''' <summary>
    ''' Index of the sub-item to compare; index 0 is the item's own text, the folder path.
    ''' </summary>
    Private col As Integer
    Private order As ListViewExtensions.SortOrder

    Public Sub New()
        col = 0
        order = ListViewExtensions.SortOrder.Ascending
    End Sub

    Public Sub New(ByVal column As Integer, ByVal sortOrder As ListViewExtensions.SortOrder)
        col = column
        order = sortOrder
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim returnVal As Integer = -1
        Try
            'all columns except the column with the counters are compared as strings
            If col = 1 Then
                ' The Count column holds numbers as text, so they are parsed first; compared as
                ' strings, 10 would sort before 9.
                Dim firstValue As Integer = Integer.Parse(CType(x, ListViewItem).SubItems(col).Text)
                Dim secondValue As Integer = Integer.Parse(CType(y, ListViewItem).SubItems(col).Text)
                returnVal = firstValue.CompareTo(secondValue)
            Else
                ' Culture-aware and case-sensitive comparison of the folder text.
                returnVal = String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
            End If

            'apply the sort order
            If order = ListViewExtensions.SortOrder.Descending Then
                ' Negating reverses the result; for example 9 against 10 gives -1 when ascending
                ' and 1 when descending.
                returnVal *= -1
            End If
        Catch ex As Exception
        End Try
        Return returnVal
    End Function
End Class
