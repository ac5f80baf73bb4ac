Public Class Filter

    Public Property name As String
    Public Property enabled As Boolean

    ''' <summary>
    ''' Enumeration for the representation of different filter types
    ''' </summary>
    Public Enum filterType
        [STRING]
        [NUMBER]
        [DATE]
    End Enum

    Public Property type As filterType

    ''' <summary>
    ''' Enumeration for selection types
    ''' </summary>
    Public Enum selectionType
        [EQUALS]
        [EQUALS_NOT]
        [LESS_THAN]
        [MORE_THAN]
        [BETWEEN]
        [NOT_BETWEEN]
        [CONTAINS]
        [CONTAINS_NOT]
    End Enum

    Public Property selection As selectionType

    Public Property previewText As String

    Public Property correctionFactor As Double

    Public ReadOnly Property isNumericFilter As Boolean
        Get
            ' Dates count as numeric, so they take min/max bounds like numbers.
            Return type = filterType.DATE Or type = filterType.NUMBER
        End Get
    End Property

    ''' <summary>
    ''' Creates a correct formatted description
    ''' </summary>
    Public Function formatDescription() As String
        Select Case type
            Case filterType.DATE
                Return "Date"
            Case filterType.NUMBER
                Return "Decimal number"
            Case filterType.STRING
                Return "String value"
        End Select
        Return String.Empty
    End Function


    ''' <summary>
    ''' These start empty rather than Nothing, so string tests and IsNumeric/IsDate never get a
    ''' null bound.
    ''' </summary>
    Public Property min As String = String.Empty
    Public Property max As String = String.Empty
    Public Property val As String = String.Empty

    ''' <summary>
    ''' Tests a value for its match to the condition (String version)
    ''' </summary>
    ''' <param name="value">The value to be used for the test</param>
    Public Function testString(ByVal value As String) As Boolean
        If value Is Nothing Then value = ""

        ' Compares against min, not val. Selections that make no sense for text let every
        ' value through.
        Select Case selection

            Case selectionType.BETWEEN
                Return True
            Case selectionType.CONTAINS
                Return value.Contains(min)
            Case selectionType.CONTAINS_NOT
                Return Not value.Contains(min)
            Case selectionType.EQUALS
                Return value = min
            Case selectionType.EQUALS_NOT
                Return value <> min
            Case selectionType.LESS_THAN
                Return True
            Case selectionType.MORE_THAN
                Return True
            Case selectionType.NOT_BETWEEN
                Return True
        End Select

    End Function

    ''' <summary>
    ''' Tests a number value for it's matach based on the condition
    ''' </summary>
    ''' <param name="value">The value to be tested</param>
    Public Function testNumber(ByVal value As Double) As Boolean

        Dim vmin As Double
        ' A missing or non-numeric bound stays 0. Bounds are scaled by correctionFactor so
        ' they are in the same unit as the tested value. Example: min "2" with factor 1000
        ' gives 2000.
        If IsNumeric(min) Then
            vmin = Double.Parse(min)
            vmin *= correctionFactor
        End If
        Dim vmax As Double
        If IsNumeric(max) Then
            vmax = Double.Parse(max)
            vmax *= correctionFactor
        End If


        Select Case selection
            Case selectionType.BETWEEN
                ' Inclusive at both ends.
                Return value >= vmin And value <= vmax
            Case selectionType.CONTAINS
                Return True
            Case selectionType.CONTAINS_NOT
                Return True
            Case selectionType.EQUALS
                Return vmin = value
            Case selectionType.EQUALS_NOT
                Return vmin <> value
            Case selectionType.LESS_THAN
                Return value < vmin
            Case selectionType.MORE_THAN
                Return value > vmin
            Case selectionType.NOT_BETWEEN
                Return value < vmin Or value > vmax
        End Select

    End Function

    ''' <summary>
    ''' Tests the value for its match based on the conditions
    ''' </summary>
    ''' <param name="value">The value to be testet</param>
    Public Function testDate(ByVal value As DateTime) As Boolean

        ' A missing or unparsable bound becomes DateTime(0), the earliest date DateTime can
        ' hold.
        Dim vmin As DateTime = New DateTime(0)
        If IsDate(min) Then
            vmin = DateTime.Parse(min)
        End If

        Dim vmax As DateTime = New DateTime(0)
        If IsDate(max) Then
            vmax = DateTime.Parse(max)
        End If

        Select Case selection
            Case selectionType.BETWEEN
                ' Adding 24 hours takes in the whole max day. Example: max "2020-05-03" lets
                ' in any time on that day up to midnight.
                Return value.Ticks >= vmin.Ticks And value.Ticks < vmax.AddHours(24).Ticks
            Case selectionType.CONTAINS
                Return True
            Case selectionType.CONTAINS_NOT
                Return True
            Case selectionType.EQUALS
                ' Compares the calendar day only, so the time of day is ignored.
                Return value.Day = vmin.Day And value.Month = vmin.Month And value.Year = vmin.Year
            Case selectionType.EQUALS_NOT
                Return Not (value.Day = vmin.Day And value.Month = vmin.Month And value.Year = vmin.Year)
            Case selectionType.LESS_THAN
                Return value.Ticks < vmin.Ticks
            Case selectionType.MORE_THAN
                Return value.Ticks > vmin.Ticks
            Case selectionType.NOT_BETWEEN
                Return Not (value.Ticks >= vmin.Ticks And value.Ticks < vmax.AddHours(24).Ticks)
        End Select

    End Function

    ''' <summary>
    ''' Creates a new instance of a template filter without settings
    ''' </summary>
    ''' <param name="name">Name of the template</param>
    ''' <param name="type">Type of filtervalues that will be appied to the filter</param>
    ''' <param name="selection">Which sort of selection is performed</param>
    Public Sub New(ByVal name As String, ByVal type As filterType, ByVal selection As selectionType, ByVal previewText As String, ByVal correctionFactor As Double)
        Me.name = name
        Me.type = type
        Me.selection = selection
        Me.previewText = previewText
        Me.correctionFactor = correctionFactor
    End Sub


End Class

Public Class FilterFile
    ''' <summary>
    ''' Not set up here; it stays Nothing until a list is assigned.
    ''' </summary>
    Public Property filters As List(Of Filter)
End Class
