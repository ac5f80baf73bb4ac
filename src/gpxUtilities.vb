''' <summary>
''' Shared GPX track-mapping helpers; the availability flag only mirrors the
''' gpx_track_integration_enabled application setting.
''' </summary>
Public Class gpxUtilities

    '** GPX TRACK MAPPING SECTION ***************
    Public Shared ReadOnly Property gpxAreAvailable() As Boolean
        Get
            Return My.Settings.gpx_track_integration_enabled
        End Get
    End Property

    Public Shared Function tryGetGpxTrack(curDate As Date, ByRef trackPath As String) As Boolean
        Return False
    End Function

End Class
