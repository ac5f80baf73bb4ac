' Builds one table as HTML and CSV side by side, appending each header or data row to both. The
' HTML stays open until getHTML adds the closing tag to a copy of the text, so rows can still be
' added and getHTML called again.
Imports System.Net

Public Class htmlTable
    Private Property htmlData As Text.StringBuilder
    Private Property csvData As Text.StringBuilder

    Public Sub New()
        Me.htmlData = New Text.StringBuilder()
        Me.csvData = New Text.StringBuilder()

        htmlData.Append("<table>")
    End Sub

    Public Sub addHeaderRow(ByVal ParamArray args() As String)
        ' An empty call adds nothing to either output.
        If args.Length <= 0 Then Return

        Me.htmlData.Append("<tr>")
        For ti = 0 To args.Count - 1
            ' Header text goes in without HTML encoding, unlike data cells.
            Me.htmlData.AppendFormat("<th>{0}</th>", args(ti))
        Next
        Me.htmlData.Append("</tr>")

        Me.csvData.AppendLine(CSV.makeCsvLine(args))
    End Sub

    Public Sub addRow(ByVal ParamArray args() As String)
        If args.Length <= 0 Then Return

        Me.csvData.AppendLine(CSV.makeCsvLine(args))
        Me.htmlData.Append("<tr>")
        For ti = 0 To args.Count - 1
            ' Empty cells get a non-breaking space so the cell still renders.
            If args(ti) = String.Empty Then
                Me.htmlData.Append("<td>&nbsp;</td>")
            Else
                ' Cells are HTML-encoded, then the euro sign is written as its named entity.
                htmlData.AppendFormat("<td>{0}</td>", WebUtility.HtmlEncode(args(ti)).Replace("€", "&euro;"))
            End If
        Next
        Me.htmlData.Append("</tr>")
        Me.htmlData.Append(vbNewLine)
    End Sub

    Public Function getHTML() As String
        Return Me.htmlData.ToString & "</table>"
    End Function

    Public Function getCSV() As String
        Return Me.csvData.ToString
    End Function

End Class
