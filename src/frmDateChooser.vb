''' <summary>
''' Lets the user pick one date on a calendar; it opens on the date it is given.
''' </summary>
Public Class frmDateChooser

    Public Sub New(maxDate As Date)
        InitializeComponent()
        calDate.SetDate(maxDate)
    End Sub

    Public Function getSelectedDate() As Date
        Return calDate.SelectionStart.Date
    End Function

End Class
