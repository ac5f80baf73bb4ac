''' <summary>
''' Values of My.Settings.googleMaps_addingMode (see MapControl.addPhoto).
''' </summary>
Public Enum addingModes
    ''' <summary>
    ''' The map view is replaced by one that fits all markers.
    ''' </summary>
    overwriteExisting = 2
End Enum
