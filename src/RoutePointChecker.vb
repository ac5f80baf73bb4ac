' Hands each queued search result to its own background thread, at most MAX_THREADS at a time.
' executeSearch walks the list by currentIndex and starts a thread whenever the running count
' allows. Each thread decrements that count when done, which busy reports.
Imports System.Threading

Public Class RoutePointChecker
    Private queueList As List(Of SearchResult)
    Const MAX_THREADS As Integer = 1
    Private bgWorkers() As Thread ' Array of threads
    ''' <summary>
    ''' Begins at -1 so the first dispatched index is 0.
    ''' </summary>
    Private currentIndex As Integer = -1 ' Tracks the next file to be processed
    Private options As SearchParameters
    Private threadCount As Integer ' Number of currently running threads
    Private messageLock As New Object
    Private started As Boolean

    Public Sub New(ByVal options As SearchParameters, ByVal results As List(Of SearchResult))
        Me.queueList = results
        Me.options = options
    End Sub

    Public ReadOnly Property busy As Boolean
        Get
            Return threadCount > 0
        End Get
    End Property

    Private Function getNextAvailableIndex() As Integer
        currentIndex += 1
        Return currentIndex
    End Function

    Public Sub executeSearch()
        ' Keep looping until all files have been processed

        Do While currentIndex < (queueList.Count - 1)

            ' With MAX_THREADS at 1, the loop polls every 5 ms until the running thread finishes.
            If threadCount >= MAX_THREADS Then
                Thread.Sleep(5)
                Debug.Print("Waiting for available threads ...")
            Else
                Dim T As New Thread(AddressOf fileProcessingthread)
                currentIndex += 1
                ' The count is raised before Start so busy is already true and the next pass
                ' cannot exceed the limit.
                Interlocked.Increment(threadCount)
                T.IsBackground = True
                started = True
                Debug.Print("Executing new thread " & threadCount)

                T.Start(queueList(currentIndex))
            End If
        Loop
    End Sub

    Public Sub fileProcessingthread(ByVal data As Object)
            Dim mResult As SearchResult = data

            ' Decrementing frees a slot for executeSearch's next pass.
            Interlocked.Decrement(threadCount)
    End Sub

    Public Sub New()

    End Sub

    Public Sub queueSearch(ByVal mResult As SearchResult)
        queueList.Add(mResult)
    End Sub
End Class
