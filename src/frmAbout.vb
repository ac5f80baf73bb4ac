''' <summary>
''' Shows the name of the program and its version, the release date that the update check compares.
''' </summary>
Public Class frmAbout

    Public Sub New(version As Date)
        InitializeComponent()
        lblProduct.Text = Application.ProductName
        lblVersion.Text = String.Format("Version {0:yyyy.MM.dd}", version)
    End Sub

End Class
