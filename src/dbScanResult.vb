''' <summary>
''' Result of a photo database scan, handed from the background worker to its completion handler.
''' </summary>
Public Class dbScanResult
    Public ReadOnly Property filesAdded As List(Of String)
    Public ReadOnly Property filesRemoved As List(Of String)
    ''' <summary>files skipped for missing GPS data or a missing date</summary>
    Public ReadOnly Property filesSkipped As List(Of String)
    ''' <summary>the complete database after the scan</summary>
    Public ReadOnly Property resultList As List(Of dbEntry)
    ''' <summary>one entry per added, removed or skipped file</summary>
    Public ReadOnly Property completeResultFeedback As List(Of dbEntry)

    Public Sub New(filesAdded As List(Of String), filesRemoved As List(Of String), filesSkipped As List(Of String), resultList As List(Of dbEntry), completeResultFeedback As List(Of dbEntry))
        Me.filesAdded = filesAdded
        Me.filesRemoved = filesRemoved
        Me.filesSkipped = filesSkipped
        Me.resultList = resultList
        Me.completeResultFeedback = completeResultFeedback
    End Sub
End Class
