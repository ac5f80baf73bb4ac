''' <summary>
''' The answer of the Google Time Zone API for one location and time (TimeService.getGoogleTime).
''' </summary>
Public Class Google_Response
    Public status As String
    Public timeZoneName As String
    Public timeZoneId As String
    ' offsets from UTC in seconds
    Public rawOffset As Long
    Public dstOffset As Long
End Class
