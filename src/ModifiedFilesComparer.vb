' Treats two FileInfo objects as equal when their names match and their last write times agree to
' the whole second, ignoring folder and fractions of a second. The hash follows the same rule, so
' the comparer can drive LINQ set operations over file lists.
Imports System.IO

Public Class ModifiedFilesComparer
    Implements IEqualityComparer(Of FileInfo)

    Private Function isEqualDate(ByVal x As Date, ByVal y As Date) As Boolean
        Return x.Year = y.Year AndAlso
               x.Month = y.Month AndAlso
               x.Day = y.Day AndAlso
               x.Hour = y.Hour AndAlso
               x.Minute = y.Minute AndAlso
               x.Second = y.Second
    End Function

    Public Function Equals(x As FileInfo, y As FileInfo) As Boolean Implements IEqualityComparer(Of FileInfo).Equals
        If x Is y Then
            Return True
        ElseIf x Is Nothing OrElse y Is Nothing Then
            Return False
        Else
            ' Only Name is compared, so files with the same name in different folders match.
            Return x.Name = y.Name AndAlso isEqualDate(x.LastWriteTime, y.LastWriteTime)
        End If
    End Function

    Public Function GetHashCode(obj As FileInfo) As Integer Implements IEqualityComparer(Of FileInfo).GetHashCode
        If obj Is Nothing Then Return 0

        Dim nameHash As Integer = If(obj.Name Is Nothing, 0, obj.Name.GetHashCode())
        ' Integer division by ticks per second drops fractions, matching isEqualDate; 10:00:00.2
        ' and 10:00:00.9 hash alike and compare equal.
        Dim lastWriteTimeHash As Integer = (obj.LastWriteTime.Ticks \ TimeSpan.TicksPerSecond).GetHashCode()

        Return nameHash Xor lastWriteTimeHash
    End Function

    Public Sub New()

    End Sub
End Class
