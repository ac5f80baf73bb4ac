Imports System.Globalization

''' <summary>
''' Shows a photo with its field of view and the places of the city database (definitions.CITYDATABASE)
''' around it (frmCities); the chosen place is marked on the photo at its bearing.
''' </summary>
Public Class frmPositionLocator
    Public Property currentPhoto As PhotoInfo

    Private originalImage As Image
    Private cities As New List(Of City)
    Private WithEvents frmPlaces As frmCities
    Private myLines As New LineCollection
    Private placeLine As New MeasuringLine

    Private FOV As Double
    Private direction As Double
    Private hasFieldOfView As Boolean
    Private selectedPlace As String = String.Empty

    ''' <summary>
    ''' The file holds &lt;city name="…" latitude="…" longitude="…"/&gt; elements, numbers with a
    ''' dot as decimal separator.
    ''' </summary>
    Private Shared Function loadCities(filename As String) As List(Of City)
        Dim result As New List(Of City)
        For Each element As XElement In XDocument.Load(filename).Root.Elements("city")
            result.Add(New City With {
                .city = element.@name,
                .location = New coordinate(Double.Parse(element.@latitude, CultureInfo.InvariantCulture),
                                           Double.Parse(element.@longitude, CultureInfo.InvariantCulture))})
        Next
        Return result
    End Function

    ''' <summary>
    ''' Position across the photo (0 = left edge, 1 = right edge) of a compass bearing.
    ''' </summary>
    Friend Shared Function bearingToPercentage(bearing As Double, direction As Double, FOV As Double) As Double
        Dim offset As Double = ((bearing - direction) Mod 360 + 540) Mod 360 - 180
        Return 0.5 + offset / FOV
    End Function

    Private Sub frmPositionLocator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Locate GPS positions on photo - " & currentPhoto.getShortFilename()
        originalImage = Image.FromFile(currentPhoto.FileName)
        fitImage()

        With placeLine
            .orientation = MeasuringLine.ORIENTATIONS.VERTICAL
            .color = Color.Yellow
            .visible = False
            .moveable = False
        End With
        myLines.owner = imgPhoto
        myLines.add(placeLine)

        currentPhoto.calculate_FieldOfView(CType(My.Settings.FOV_calculation_method, PhotoInfo.FOV_CALCULATION))
        hasFieldOfView = currentPhoto.hasFOV AndAlso currentPhoto.hasDirection
        If hasFieldOfView Then
            ' The horizontal angle of a portrait photo is the sensor's short side.
            FOV = If(originalImage.Width >= originalImage.Height, currentPhoto.horizontal_FOV, currentPhoto.vertical_FOV)
            direction = currentPhoto.getDirection()
            lblFOV.Text = String.Format("Direction: {0:0.0}°   FOV: {1:0.0}° (from {2:0.0}° to {3:0.0}°)", direction, FOV, direction - FOV / 2, direction + FOV / 2)
        Else
            lblFOV.Text = "No field of view: " & If(currentPhoto.hasDirection, currentPhoto.invalidFovReason, "the photo has no direction.")
        End If
        lblSelected.Text = String.Empty
    End Sub

    Private Sub frmPositionLocator_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Opened once the dialog runs, so the list is not disabled along with the other windows.
        Me.BeginInvoke(New Action(AddressOf showPlaces))
    End Sub

    Private Sub showPlaces()
        If Not hasFieldOfView Then
            MessageBox.Show("The field of view of this photo cannot be determined. " & lblFOV.Text, "No field of view", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If frmPlaces IsNot Nothing AndAlso Not frmPlaces.IsDisposed Then
            frmPlaces.Activate()
            Exit Sub
        End If
        Dim filename As String = Tools.getDataFile(My.Resources.definitions.CITYDATABASE)
        Try
            cities = loadCities(filename)
        Catch ex As Exception
            MessageBox.Show("An error occured while reading the city database " & filename & ": " & ex.Message, "City database", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        frmPlaces = New frmCities
        frmPlaces.cities = cities
        frmPlaces.updateParameters(FOV, direction - FOV / 2, direction + FOV / 2, currentPhoto.getCoordinates())
        frmPlaces.StartPosition = FormStartPosition.Manual
        frmPlaces.Location = New Point(Me.Right - frmPlaces.Width, Me.Top + 60)
        frmPlaces.Show(Me)
    End Sub

    Private Sub frmPlaces_citySelected(position As coordinate) Handles frmPlaces.citySelected
        Dim place As City = cities.Find(Function(c) c.location Is position)
        Dim bearing As Double = currentPhoto.getCoordinates().calcBearingWith(position)
        Dim distance As New Unit(1000 * currentPhoto.getCoordinates().distanceTo(position))
        placeLine.percentage = bearingToPercentage(bearing, direction, FOV)
        placeLine.visible = placeLine.percentage >= 0 AndAlso placeLine.percentage <= 1
        selectedPlace = If(place IsNot Nothing, place.city, String.Empty)
        lblSelected.Text = String.Format("{0}: bearing {1:0.0}°, distance {2}{3}", selectedPlace, bearing, distance.getConversion(2),
                                         If(placeLine.visible, String.Empty, " - outside the field of view"))
        imgPhoto.Invalidate()
    End Sub

    Private Sub imgPhoto_Paint(sender As Object, e As PaintEventArgs) Handles imgPhoto.Paint
        ' The name goes beside the line the collection draws.
        If placeLine.visible AndAlso imgPhoto.Image IsNot Nothing Then
            Dim x As Single = CSng(placeLine.percentage * imgPhoto.Image.Width) + 4
            Using f As New Font(Me.Font.FontFamily, 12, FontStyle.Bold)
                e.Graphics.DrawString(selectedPlace, f, Brushes.Black, x + 1, 11)
                e.Graphics.DrawString(selectedPlace, f, Brushes.Yellow, x, 10)
            End Using
        End If
    End Sub

    Private Sub fitImage()
        If originalImage IsNot Nothing AndAlso imgPhoto.Width > 0 AndAlso imgPhoto.Height > 0 Then
            Dim oldImage As Image = imgPhoto.Image
            imgPhoto.Image = ImageTools.ResizeImage(originalImage, imgPhoto.ClientSize, True)
            If oldImage IsNot Nothing Then oldImage.Dispose()
        End If
    End Sub

    Private Sub frmPositionLocator_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        fitImage()
    End Sub

    Private Sub cmdPlaces_Click(sender As Object, e As EventArgs) Handles cmdPlaces.Click
        showPlaces()
    End Sub

    Private Sub frmPositionLocator_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If originalImage IsNot Nothing Then originalImage.Dispose()
    End Sub
End Class
