''' <summary>
''' Pairs a file name with a date, using the current time when no date is given, and displays as
''' just the file name.
''' </summary>
Public Class mFileInfo

    Public Property filename As String
    Public Property fileDate As Date

    Sub New(filename As String)
        Me.filename = filename
        Me.fileDate = Date.Now
    End Sub

    Sub New(filename As String, fileDate As Date)
        Me.filename = filename
        Me.fileDate = fileDate
    End Sub

    Public Overrides Function toString() As String
        Return Me.filename
    End Function
End Class
