''' <summary>
''' Works out a new photo direction in degrees, from 0 up to but not including 360, using the chosen
''' option and the angles set by the caller.
''' </summary>
Public Class frmRotationTool

    'properties to be set by the calling procedure
    Public Property blueLine As Double
    Public Property yellowLine As Double
    Public Property currentOrientation As Double
    Public Property currentFOV As Double

    'properties to be read after with the state of the dialog
    Public Property newOrientation As Double
    Public Property angularDifference As Double

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Function isBlueVisibleOnPhoto() As Boolean
        Debug.print(calcDifference(blueLine, currentOrientation) & " " & currentFOV / 2)
        ' The blue line is visible if it lies strictly within half the field of view of the
        ' current direction.
        Return calcDifference(blueLine, currentOrientation) < currentFOV / 2
    End Function

    ''' <summary>
    ''' Smallest angle between two bearings, from 0 to 180. Example: 350 and 10 give d1 = 20 and d2
    ''' = 340, so the result is 20.
    ''' </summary>
    Private Function calcDifference(angle1 As Double, angle2 As Double) As Double
        Dim d1 As Double
        If angle2 - angle1 < 0 Then
            d1 = angle2 - angle1 + 360
        Else
            d1 = angle2 - angle1
        End If

        Dim d2 As Double
        If angle1 - angle2 < 0 Then
            d2 = angle1 - angle2 + 360
        Else
            d2 = angle1 - angle2
        End If
        Return Math.Min(d1, d2)

    End Function

    Private Sub doLabels()
        cbRotateClockWise.Text = String.Format("Rotate direction {0:0.0}° clockwise.", angularDifference)
        cbRotateCounterClockwise.Text = String.Format("Rotate direction {0:0.0}° anti-clockwise.", angularDifference)
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        'calculate the new orientation of the photo and return with Dialog result of OK
        If cbAdjustToYellow.Checked Then
            'photo orientation is the same as the yellow line
            newOrientation = yellowLine
        End If

        If cbAdjustToBlue.Checked Then
            'photo orientaton is the same as blue line
            newOrientation = blueLine
        End If

        If cbRotateClockWise.Checked Then
            'rotate clockwise
            newOrientation = currentOrientation + angularDifference
            ' Wraps the result back into 0 to 360, assuming both inputs are already within that
            ' range.
            If newOrientation >= 360 Then newOrientation = newOrientation - 360
        End If

        If cbRotateCounterClockwise.Checked Then
            'rotate counter-clockwise
            newOrientation = currentOrientation - angularDifference
            If newOrientation < 0 Then newOrientation = newOrientation + 360
        End If

        If cbFineTune.Checked Then
            If isBlueVisibleOnPhoto() Then
                'get the angle from the left side of the FOV to the blue line
                Dim leftSide As Double = currentOrientation - currentFOV / 2
                ' Example: direction 10 with a 60° field of view gives a left edge of -20, which
                ' wraps to 340.
                If leftSide < 0 Then leftSide = leftSide + 360
                ' Example: direction 90, field of view 60, blue 100, yellow 120 give a left edge
                ' of 60, deltaBlue 40, deltaYellow 80 and a new direction of 110.
                Dim deltaBlue As Double = calcDifference(blueLine, leftSide)
                'get the angle from the left side of the fov to the yellow line
                Dim deltaYellow As Double = yellowLine - deltaBlue
                'the new orientation is deltaYellow + half the FOV
                newOrientation = deltaYellow + currentFOV / 2
                If newOrientation < 0 Then newOrientation = newOrientation + 360
                If newOrientation >= 360 Then newOrientation = newOrientation - 360

            Else
                MsgBox("Unable to continue: this fine-tuning function is only available if the blue measuring line is visible on the preview photo. First make a rough adjustment of the photo direction so the photo landmark already lies somewhere in the FOV.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Fine-funing impossible")
                ' DialogResult is left unset, so the dialog stays open.
                Exit Sub
            End If

        End If

        ' If no option is checked, newOrientation keeps its previous value.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub frmRotationTool_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The option texts use angularDifference, so it must be set before the dialog is shown.
        doLabels()
    End Sub
End Class
