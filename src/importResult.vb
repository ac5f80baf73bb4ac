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
