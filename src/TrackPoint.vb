''' <summary>
''' Pairs a photo's date with an integer item index in a plain mutable holder, whose two properties
''' read and write their backing fields without checks.
''' </summary>
Public Class TrackPoint

    Private _photoDate As Date
    Private _itemIndex As Integer

    Public Property photoDate() As Date
        Get
            Return _photoDate
        End Get
        Set(value As Date)
            _photoDate = value
        End Set
    End Property

    Public Property itemIndex() As Integer
        Get
            Return _itemIndex
        End Get
        Set(value As Integer)
            _itemIndex = value
        End Set
    End Property

End Class
