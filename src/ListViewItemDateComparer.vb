''' <summary>
''' Orders ListView rows by the column given at construction, for use as a ListView's item sorter.
''' Product and formula compare as text. Concentration and comment compare as numbers. Multiplier
''' and graph both compare the number after a leading "x", always read from the multiplier column.
''' Descending order negates each result.
''' </summary>
Friend Class ListViewItemDateComparer
    Implements IComparer

    Private Enum columnNames
        PRODUCT = 0
        FORMULA = 1
        CONCENTRATION = 2
        MULTIPLIER = 3
        COMMENT = 4
        GRAPH = 5
    End Enum

    Property col As Integer
    ''' <summary>
    ''' Any value other than Descending leaves the comparison in ascending order.
    ''' </summary>
    Property _sort As ListViewExtensions.SortOrder = ListViewExtensions.SortOrder.Ascending

    Public Sub New(column As Integer, sort As SortOrder)
        Me.col = column

        Me._sort = sort
    End Sub

    ''' <summary>
    ''' The text must start with "x", and the number is read from the third character on, so "x 2.5"
    ''' gives 2.5. Any other text, including a bare "x" or "x2", yields 0.
    ''' </summary>
    Private Function tryParseMultiplier(ByVal txt As String) As Double
        Dim result As Double
        Dim temp As Double

        If txt.IndexOf("x") = 0 AndAlso txt.Length >= 2 AndAlso Double.TryParse(txt.Substring(2), temp) Then
            result = temp
        Else
            result = 0
        End If

        Return result
    End Function

    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        ' A column index outside 0 to 5 matches no case and keeps this -1.
        Dim result As Integer = -1                                  'assume worst

        Dim listX As ListViewItem = x
        Dim listY As ListViewItem = y

        Select Case Me.col
            Case columnNames.PRODUCT, columnNames.FORMULA              'string
                result = listX.SubItems(Me.col).Text.CompareTo(listY.SubItems(Me.col).Text)
            Case columnNames.CONCENTRATION, columnNames.COMMENT           'numbers or nothing
                Dim numX As Double, numY As Double
                'text that cannot be converted to a double sorts before numbers, and equal to other such text
                Dim okX As Boolean = Double.TryParse(listX.SubItems(Me.col).Text, numX)
                Dim okY As Boolean = Double.TryParse(listY.SubItems(Me.col).Text, numY)
                If okX AndAlso okY Then
                    If numX = numY Then
                        result = 0
                    ElseIf numX < numY Then
                        result = -1
                    Else
                        result = 1
                    End If
                Else
                    ' With x "n/a" and y "3", okX is False and okY is True, and
                    ' False.CompareTo(True) gives -1.
                    result = okX.CompareTo(okY)
                End If

            Case columnNames.MULTIPLIER, columnNames.GRAPH                  'x{number}
                'manipulate column number, if is GRAPH, since it is a ProgressBar, and not a string
                If Me.col = columnNames.GRAPH Then
                    ' The reassignment persists in the comparer, so later calls on the same
                    ' instance go straight to the multiplier column.
                    Me.col = columnNames.MULTIPLIER
                End If

                Dim numX As Double = tryParseMultiplier(listX.SubItems(Me.col).Text)
                Dim numY As Double = tryParseMultiplier(listY.SubItems(Me.col).Text)

                If numX = numY Then
                    result = 0
                ElseIf numX < numY Then
                    result = -1
                Else
                    result = 1
                End If
        End Select
        ' Negating the result flips every comparison, including the order given to unparsable
        ' rows.
        If Me._sort = ListViewExtensions.SortOrder.Descending Then
            ' Numbers 3 and 5 give -1, which becomes 1 here, so 5 sorts first.
            result *= -1
        End If
        Return result
    End Function
End Class
