''' <summary>
''' The notation of latitude and longitude (My.Settings.GPS_Format), as PhotoInfo.getFormattedLatitude reads it.
''' </summary>
Public Enum enumFormatLatLng As Integer
    decimals = 0
    degrees = 1
    minutes = 2
End Enum
