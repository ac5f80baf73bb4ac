''' <summary>
''' Keeps the list of PhotoInfo passed to the constructor and tracks one photo as the current
''' reference. setReference and clearAllReferences set or reset it, and getCurrentReferenceGuid
''' returns its guid, or an empty string when none is set.
''' </summary>
Public Class PhotoListActions
    Private Property allMapData As List(Of PhotoInfo)

    Public Property currentReference As PhotoInfo
    Public Property currentSelection As PhotoInfo

    Public Sub New(allMapData As List(Of PhotoInfo))
        Me.allMapData = allMapData
    End Sub

    Public Function getPhotoGUID(photo As PhotoInfo) As String
        Return photo.guid
    End Function

    Public Sub clearAllReferences()
        currentReference = Nothing
    End Sub

    Public Sub setReference(photo As PhotoInfo)
        currentReference = photo
    End Sub

    Public Function getCurrentReference() As PhotoInfo
        Return currentReference
    End Function

    Public Function getCurrentReferenceGuid() As String
        Dim photo As PhotoInfo = getCurrentReference()

        If photo Is Nothing Then
            Return String.Empty
        Else
            Return photo.guid
        End If
    End Function
End Class
