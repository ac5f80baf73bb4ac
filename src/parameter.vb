''' <summary>
''' Holds a pair of name and value strings, usually set together through the constructor. ToString
''' returns only the name, so anything that shows the object as text displays its name.
''' </summary>
Public Class Parameter
    Private _name As String
    Private _value As String

    Property name As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Property value As String
        Get
            Return _value
        End Get
        Set(ByVal value_ As String)
            _value = value_
        End Set
    End Property

    Public Sub New(ByVal name As String, ByVal value As String)
        Me.name = name
        Me.value = value
    End Sub

    Public Overrides Function ToString() As String
        Return name
    End Function
End Class
