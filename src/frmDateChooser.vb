''' <summary>
''' Lets the user pick one date; it opens on the date it is given.
''' </summary>
Public Class frmDateChooser

    Public Sub New(maxDate As Date)
        InitializeComponent()
        dtpDate.Value = maxDate
    End Sub

    Public Function getSelectedDate() As Date
        Return dtpDate.Value.Date
    End Function

End Class
