Option Strict On

''' <summary>
''' Companion window of the measuring flag on the map: shows the distance and bearing from the
''' photo to the flag while the flag is dragged, and hands the chosen distance (metres) on to the
''' measuring tool.
''' </summary>
Public Class frmMeasuring
    Public Event distanceWasSelected(desiredDistance As Double)

    Private baseLocation As coordinate
    Private flagCoordinate As coordinate

    Public Sub New(baseLocation As coordinate, flagCoordinate As coordinate)
        InitializeComponent()
        Me.baseLocation = baseLocation
        updateCoordinates(flagCoordinate)
    End Sub

    Public Sub updateCoordinates(flagCoordinate As coordinate)
        Me.flagCoordinate = flagCoordinate
        lblDistance.Text = "Distance: " & New Unit(getDistance()).getConversion(1)
        lblBearing.Text = String.Format("Bearing: {0:0.0}°", baseLocation.calcBearingWith(flagCoordinate))
    End Sub

    ''' <summary>
    ''' distanceTo gives kilometres.
    ''' </summary>
    Friend Function getDistance() As Double
        Return baseLocation.distanceTo(flagCoordinate) * 1000
    End Function

    Private Sub cmdMeasure_Click(sender As Object, e As EventArgs) Handles cmdMeasure.Click
        ' Hidden first, so it does not stand over the measuring tool, which is modal.
        Me.Hide()
        RaiseEvent distanceWasSelected(getDistance())
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
