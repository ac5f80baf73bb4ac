''' <summary>
''' Puts table data on the clipboard in two formats at once: the CSV as plain text, and the HTML
''' inserted into a template file read from the data folder. The shared helpers build an htmlTable
''' from a ListView's column names and item texts, then pass its HTML and CSV to a new instance
''' here.
''' </summary>
Public Class HtmlClipboard
    Private Property htmlData As String
    Private Property csvData As String

    Public Sub New(ByVal htmlData As String, ByVal csvData As String)
        Me.htmlData = htmlData
        Me.csvData = csvData
    End Sub

    Private Function getTemplateFileContents() As String
        Return System.IO.File.ReadAllText(Tools.getDataFile("templateClipboard.htm"), System.Text.Encoding.UTF8)
    End Function

    ''' <summary>
    ''' Replaces the four offset placeholders with the character positions of the html and fragment
    ''' markers, each padded to seven digits, so a position of 42 becomes 0000042 and a missing
    ''' marker (-1) becomes -0000001.
    ''' </summary>
    Private Function writeOffsetData(ByVal fileContents As String) As String
        Dim htmlStart = fileContents.IndexOf("<html>")
        Dim htmlEnd = fileContents.IndexOf("</html>")
        Dim fragmentStart = fileContents.IndexOf("<!–StartFragment–>")
        Dim fragmentEnd = fileContents.IndexOf("<!–EndFragment–>")

        fileContents = fileContents.Replace("{START}", String.Format("{0:0000000}", htmlStart))
        fileContents = fileContents.Replace("{END}", String.Format("{0:0000000}", htmlEnd))
        fileContents = fileContents.Replace("{STARTFRAG}", String.Format("{0:0000000}", fragmentStart))
        fileContents = fileContents.Replace("{ENDFRAG}", String.Format("{0:0000000}", fragmentEnd))
        Return fileContents
    End Function

    Public Function setToClipboard() As Boolean
        Try
            Dim templateContents = getTemplateFileContents()
            ' The template must contain {DATA}; without it the HTML format carries only the
            ' template text.
            templateContents = templateContents.Replace("{DATA}", htmlData)

            ' One DataObject holding both formats lets each paste target pick HTML or plain text.
            Dim dataObject As New DataObject()
            dataObject.SetData(DataFormats.Text, Me.csvData)
            dataObject.SetData(DataFormats.Html, templateContents.ToString())
            Clipboard.SetDataObject(dataObject)
            Return True
        Catch ex As Exception
            Tools.showMessage("An error occured while copying the data to the clipboard: " & ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Walks indices up to VirtualListSize because a virtual list stores no items; each Items(i)
    ''' access asks the list to supply that row.
    ''' </summary>
    Public Shared Sub setVirtualListViewToClipboard(ByVal lst As ListView, Optional ByVal useFeedback As Boolean = False)
        Dim tbl As New htmlTable
        tbl.addHeaderRow(Tools.getListViewColumnNames(lst).ToArray)
        For i = 0 To lst.VirtualListSize - 1
            Dim lstItem = lst.Items(i)
            tbl.addRow(Tools.getListViewItemNames(lst.Items(i)).ToArray)
        Next
        Dim html As New HtmlClipboard(tbl.getHTML, tbl.getCSV)
        If html.setToClipboard Then
            If useFeedback Then Tools.showMessage($"{lst.Items.Count} items have been copied to the clipboard")
        End If
    End Sub


    Public Shared Sub setListviewToClipboard(ByVal lst As ListView, Optional ByVal useFeedback As Boolean = False)
        Dim tbl As New htmlTable
        tbl.addHeaderRow(Tools.getListViewColumnNames(lst).ToArray)
        For Each lstItem As ListViewItem In lst.Items

            tbl.addRow(Tools.getListViewItemNames(lstItem).ToArray)
        Next

        Dim html As New HtmlClipboard(tbl.getHTML, tbl.getCSV)
        If html.setToClipboard Then
            If useFeedback Then Tools.showMessage($"{lst.Items.Count} items have been copied to the clipboard")
        End If
    End Sub

End Class
