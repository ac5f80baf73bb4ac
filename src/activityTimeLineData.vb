' Groups activity arrays, the longest activity value and per-date activity lists.
Imports PGE.Classes
Public Class activityTimeLineData
    Public iaryIDMM As activityArray
    Public iaryID As activityArray
    Public longestActivity As Double
    Public AllArray As Dictionary(Of Date, List(Of activityKml))
End Class
