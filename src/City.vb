''' <summary>
''' A named place of the city database (definitions.CITYDATABASE), listed by frmCities.
''' </summary>
Public Class City
    Public Property city As String
    Public Property location As coordinate
End Class
