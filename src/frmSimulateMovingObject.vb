''' <summary>
''' A form for setting a simulated object's speed, one of four directions and a repeat flag, which
''' it reports to listeners through events instead of moving anything itself. Speed is typed in
''' km/h, mph or m/s, the unit being picked from a context menu, and is converted to km/h before
''' each event. Toggling the start checkbox raises the start or stop event. The exit button and
''' closing the form also raise the stop event.
''' </summary>
Public Class frmSimulateMovingObject
    Public Event simulationParametersChanged(speed As Double, direction As DIRECTIONS, doRepeat As Boolean)
    Public Event simulationStarted(speed As Double, direction As DIRECTIONS, dorepeat As Boolean)
    Public Event simulationStopped()
    Public Event simulationDemandsCenter()

    Enum DIRECTIONS
        UP
        DOWN
        LEFT
        RIGHT
    End Enum

    Private escapeListener As New escapeKeyListener(Me, False)

    Private Function validInputs() As Boolean
        ' Clearing first makes the error icon go away as soon as the text becomes valid again.
        EP.Clear()
        Dim d As Double
        ' Both bounds are exclusive, and they apply to the number as typed, before unit
        ' conversion. So 2000 with m/s selected passes and later becomes 7200 km/h.
        If (Double.TryParse(inpSpeed.Text, d)) AndAlso (d > 0) AndAlso (d < 5000) Then
            Return True
        End If
        EP.SetError(inpSpeed, "Set a valid speed between 0 and 5000 km/h")
        Return False
    End Function

    Public Sub showTooSlow(enable As Boolean)
        lblTooSlow.Visible = enable
    End Sub

    Private Sub inpSpeed_TextChanged(sender As Object, e As EventArgs) Handles inpSpeed.TextChanged
        ' Only valid text raises the event here, so listeners keep the last valid parameters while
        ' the box holds bad text.
        If Me.validInputs Then RaiseEvent simulationParametersChanged(Me.getSpeed, Me.getDirection, chkRepeat.Checked)
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        RaiseEvent simulationStopped()
        Me.Close()
    End Sub

    Private Sub chkRepeat_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeat.CheckedChanged
        RaiseEvent simulationParametersChanged(getSpeed, getDirection, chkRepeat.Checked)
    End Sub

    ''' <summary>
    ''' Converts the entered speed from the selected unit to km/h
    ''' </summary>
    Private Function getSpeed() As Double
        Dim num As Double
        ' When parsing fails, num is left at 0, so invalid text yields a speed of 0.
        Double.TryParse(inpSpeed.Text, num)
        Select Case cmdSpeedModes.Text
            Case "km/h" : Return num
            ' For example, 10 mph gives 16.0934 km/h and 10 m/s gives 36 km/h.
            Case "mph" : Return num * 1.60934
            Case "m/s" : Return num * 3.6
            Case Else : Return num
        End Select
    End Function

    ''' <summary>
    ''' The first checked box wins, in the order up, down, left, right. If none is checked, the
    ''' function returns the default value 0, which is UP.
    ''' </summary>
    Private Function getDirection() As DIRECTIONS
        If cbUp.Checked Then Return DIRECTIONS.UP
        If cbDown.Checked Then Return DIRECTIONS.DOWN
        If cbLeft.Checked Then Return DIRECTIONS.LEFT
        If cbRight.Checked Then Return DIRECTIONS.RIGHT
    End Function

    Public Sub stopSimulation()
        ' Unchecking raises CheckedChanged, which raises the stop event. If the box is already
        ' unchecked, nothing is raised.
        chkStartSimulation.Checked = False
    End Sub

    Private Sub chkStartSimulation_CheckedChanged(sender As Object, e As EventArgs) Handles chkStartSimulation.CheckedChanged
        If chkStartSimulation.Checked Then
            RaiseEvent simulationStarted(Me.getSpeed, Me.getDirection, chkRepeat.Checked)
        Else
            RaiseEvent simulationStopped()
        End If
    End Sub

    Private Sub frmSimulateMovingObject_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RaiseEvent simulationStopped()
    End Sub

    Private Sub frmSimulateMovingObject_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Checking left here gives getDirection a checked box from the start.
        cbLeft.Checked = True
        showTooSlow(False)
    End Sub

    Private Sub cb_CheckedChanged(sender As Object, e As EventArgs) Handles cbUp.CheckedChanged, cbDown.CheckedChanged, cbRight.CheckedChanged, cbLeft.CheckedChanged
        RaiseEvent simulationParametersChanged(getSpeed, getDirection, chkRepeat.Checked)
    End Sub

    Private Sub cmdCenter_Click(sender As Object, e As EventArgs) Handles cmdCenter.Click
        RaiseEvent simulationDemandsCenter()
    End Sub

    Private Sub cmdSpeedModes_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles cmdSpeedModes.LinkClicked
        ' Opens the unit menu at the link label's top-left corner.
        conOptions.Show(cmdSpeedModes, 0, 0)
    End Sub

    Private Sub mnuKH_Click(sender As Object, e As EventArgs) Handles mnuKH.Click
        ' The label text must match the Case strings in getSpeed, or the speed falls through
        ' unconverted.
        cmdSpeedModes.Text = "km/h"
        RaiseEvent simulationParametersChanged(getSpeed, getDirection, chkRepeat.Checked)
    End Sub

    Private Sub mnuMS_Click(sender As Object, e As EventArgs) Handles mnuMS.Click
        cmdSpeedModes.Text = "m/s"
        RaiseEvent simulationParametersChanged(getSpeed, getDirection, chkRepeat.Checked)
    End Sub

    Private Sub mnuMH_Click(sender As Object, e As EventArgs) Handles mnuMH.Click
        cmdSpeedModes.Text = "mph"
        RaiseEvent simulationParametersChanged(getSpeed, getDirection, chkRepeat.Checked)
    End Sub

End Class
