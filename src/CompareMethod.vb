''' <summary>
''' Class to make various comparison methods available
''' </summary>
Public Class CompareMethod

End Class
