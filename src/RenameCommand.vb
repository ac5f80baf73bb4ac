''' <summary>
''' Holds a source and destination path pair and tracks the outcome of a rename or copy in
''' userstate, which the two read-only properties classify.
''' </summary>
Public Class RenameCommand
    Public Enum userStates
        NOT_RENAMED
        RENAME_SUCCESS
        COPY_SUCCESS
        ACTION_FAILED
    End Enum
    Public Property source As String
    Public Property destination As String
    Public Property success As Boolean
    Public Property [error] As Exception
    Public userstate As userStates = userStates.NOT_RENAMED
    Public ReadOnly Property operationSucceeded As Boolean
        Get
            Return userstate = userStates.COPY_SUCCESS OrElse userstate = userStates.RENAME_SUCCESS
        End Get
    End Property
    Public ReadOnly Property isUnthreathed() As Boolean
        Get
            ' True exactly when operationSucceeded is false, because the four states split into
            ' these two pairs.
            Return userstate = userStates.NOT_RENAMED OrElse userstate = userStates.ACTION_FAILED
        End Get
    End Property
    Public Sub New()
        userstate = userStates.NOT_RENAMED
    End Sub


    ''' <summary>
    ''' userstate keeps its field initializer, NOT_RENAMED, here as well.
    ''' </summary>
    Public Sub New(ByVal source As String, ByVal destination As String)
        Me.source = source
        Me.destination = destination
    End Sub

End Class
