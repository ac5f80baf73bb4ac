''' <summary>
''' Stores named values of mixed types in one dictionary keyed by name. The typed add methods insert
''' a value, and the typed get methods cast it back to the type it was stored with.
''' </summary>
Public Class Parameters
    Private parameterList As Dictionary(Of String, Object)
    Public Sub New()
        parameterList = New Dictionary(Of String, Object)
    End Sub

    Public Sub addInteger(ByVal name As String, ByVal value As Integer)
        ' Dictionary.Add throws ArgumentException on a duplicate name, so each name can be added
        ' once across all the add methods.
        parameterList.Add(name, value)
    End Sub

    Public Sub addString(ByVal name As String, ByVal value As String)
        parameterList.Add(name, value)
    End Sub

    Public Sub addDouble(ByVal name As String, ByVal value As Double)
        parameterList.Add(name, value)
    End Sub

    Public Sub addDate(ByVal name As String, ByVal value As Date)
        parameterList.Add(name, value)
    End Sub

    Public Sub addBoolean(ByVal name As String, ByVal value As Boolean)
        parameterList.Add(name, value)
    End Sub

    Public Function getString(ByVal name As String) As String
        ' The indexer throws KeyNotFoundException for an absent name. DirectCast throws
        ' InvalidCastException when the stored type differs, e.g. addInteger("n", 5) followed by
        ' getString("n").
        Return DirectCast(parameterList(name), String)
    End Function

    Public Function getInteger(ByVal name As String) As Integer
        Return DirectCast(parameterList(name), Integer)
    End Function

    Public Function getDouble(ByVal name As String) As Double
        ' DirectCast unboxes only the exact stored type, so a value added with addInteger cannot
        ' be read back here as Double.
        Return DirectCast(parameterList(name), Double)
    End Function

    Public Function getDate(ByVal name As String) As Date
        Return DirectCast(parameterList(name), Date)
    End Function

    Public Function getBoolean(ByVal name As String) As Boolean
        Return DirectCast(parameterList(name), Boolean)
    End Function

End Class
