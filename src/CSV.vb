Imports System.Globalization

''' <summary>
''' Builds ;-separated lines, as the photo database file (read back with a TextFieldParser on ";")
''' and the CSV part of table copies use them.
''' </summary>
Public Class CSV
    Private Const SEPARATOR As String = ";"

    ''' <summary>
    ''' Joins the values with ";". Values are written in the current culture, so Date.Parse and
    ''' CDec read them back; a field holding ";", a quote or a line break is put between quotes,
    ''' with its quotes doubled.
    ''' </summary>
    Public Shared Function makeCsvLine(ParamArray values As Object()) As String
        Dim fields As New List(Of String)
        For Each value As Object In values
            fields.Add(delimitIfNecessary(Convert.ToString(value, CultureInfo.CurrentCulture)))
        Next
        Return String.Join(SEPARATOR, fields)
    End Function

    Private Shared Function delimitIfNecessary(text As String) As String
        If text.IndexOfAny({";"c, Chr(34), ControlChars.Cr, ControlChars.Lf}) > -1 Then
            Return Chr(34) & text.Replace(Chr(34), New String(Chr(34), 2)) & Chr(34)
        End If
        Return text
    End Function
End Class
