''' <summary>
''' The EXIF field shown in the status bar (My.Settings.selectedIndication); 0, the default, shows none.
''' </summary>
Public Enum preSelectedField As Integer
    [Nothing] = 0
    Date_Taken = 1
    Dimensions = 2
    FocalLength = 3
    Shutter = 4
    Aperture = 5
    ISO = 6
End Enum
