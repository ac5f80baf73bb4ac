Public Class ImportResult

    Public Property filename As String
    Public Property err As String

    Public Sub New()
    End Sub

    Public Sub New(filename As String, [error] As String)

        Me.filename = filename
        Me.err = [error]

    End Sub

End Class

''' <summary>
''' The result of reading one GPX file for the track database (GpxReader.readFileProperties):
''' the figures of each track, or the error text in err.
''' </summary>
Public Class gpxImportResult
    Inherits ImportResult

    Public Property tracks As New List(Of GpxResult)
    Public Property lastModified As Date
    ''' <summary>
    ''' Seconds between two logged points, the most common step of the file.
    ''' </summary>
    Public Property loggingInterval As Integer

End Class
