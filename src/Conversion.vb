''' <summary>
''' Speed conversions for values read from the track database, which stores km/h.
''' </summary>
Public Class Conversion

    ''' <summary>
    ''' Speeds stay in km/h; the windows convert to mph themselves when the imperial unit is set.
    ''' </summary>
    Public Shared Function fromKMH(value As Double) As Double
        Return value
    End Function

End Class
