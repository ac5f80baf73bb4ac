''' <summary>
''' Pairs a name and default value with a delegate that builds a string from an item index, a
''' PhotoInfo and a digit count.
''' </summary>
Public Class Variable
    Public Delegate Function delegateFunction(itemIndex As Integer, mPhoto As PhotoInfo, numOfDigits As Integer) As String
    Public Property name As String
    Public Property defaultValue As String
    Public Property dlg As delegateFunction

    Public Sub New(name As String, defaultValue As String, dlg As delegateFunction)
        Me.name = name
        Me.defaultValue = defaultValue
        Me.dlg = dlg
    End Sub
    Public ReadOnly Property allowsParameter As Boolean
        Get
            ' Throws NullReferenceException if defaultValue is Nothing.
            Return defaultValue.Contains(":")
        End Get
    End Property
    Private Shared Function stripBrancks(full As String) As String

        ' Drops the first and last characters, e.g. "[abc]" gives "abc". Input shorter than two
        ' characters throws.
        Return full.Substring(1, full.Length - 2)
    End Function
End Class
