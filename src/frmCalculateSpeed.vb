' Solves for whichever of distance, time or speed is selected, using the other two fields, and
' recalculates on every text or unit change. Each input is evaluated as an arithmetic expression
' through DataTable.Compute, then converted to seconds, to m/s, or to a Unit base value for
' distance. doCalculation reads the mode from the option buttons and validates only the fields
' that mode reads, so the output box is never checked. It then computes the result, converts it
' back into the selected unit, writes it to the output box and highlights that box. Validation
' messages go to EP, one per input box.
Option Strict On
Option Explicit On

Public Class frmCalculateSpeed
    Dim escapeListener As New escapeKeyListener(Me, True)
    Private Enum CALCULATION_MODE
        DISTANCE
        TIME
        SPEED
    End Enum

    ''' <summary>
    ''' Initial text for the distance unit box, set in loadBoxes.
    ''' </summary>
    Public Property defaultUnit As String
    ''' <summary>
    ''' Chooses the initial speed unit: km/h when True, mph otherwise.
    ''' </summary>
    Public Property isMetric As Boolean
    Public Property defaultSpeed As String

    Private Sub frmCalculateSpeed_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub frmCalculateSpeed_Load(sender As Object, e As EventArgs) Handles Me.Load
        loadBoxes()
    End Sub

    ''' <summary>
    ''' Setting the combo box texts can select an item and raise the SelectedIndexChanged handlers,
    ''' so doCalculation may already run while the form is still loading.
    ''' </summary>
    Private Sub loadBoxes()
        With cmbDistances
            .Items.Add("cm")
            .Items.Add("m")
            .Items.Add("km")
            .Items.Add("ft")
            .Items.Add("yd")
            .Items.Add("mi")
        End With
        With cmbTimeUnits
            .Items.Add("seconds")
            .Items.Add("minutes")
            .Items.Add("hours")
            .Items.Add("frames")
        End With
        With cmbSpeeds
            .Items.Add("km/h")
            .Items.Add("m/s")
            .Items.Add("mph")
        End With

        cmbDistances.Text = Me.defaultUnit
        cmbTimeUnits.Text = "hours"
        inpSpeed.Text = Me.defaultSpeed
        inpTime.Text = "1"

        If Me.isMetric Then
            cmbSpeeds.Text = "km/h"
        Else
            cmbSpeeds.Text = "mph"
        End If

    End Sub

    ''' <summary>
    ''' Shows the framerate input and its labels only while the time unit is frames.
    ''' </summary>
    Private Sub showFPS(ByVal enable As Boolean)
        lblAt.Visible = enable
        inpFrames.Visible = enable
        lblFPS.Visible = enable
    End Sub

    Private Sub cmbTimeUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTimeUnits.SelectedIndexChanged
        showFPS(cmbTimeUnits.Text = "frames")
    End Sub

    ''' <summary>
    ''' Evaluates an arithmetic expression such as "2*3" to 6. Any text that Compute rejects or that
    ''' cannot convert to Double yields 0 instead of an exception, so callers get 0 for bad input.
    ''' </summary>
    Private Function getCalculation(txt As String) As Double
        'http://stackoverflow.com/questions/6440978/simple-math-in-datatable-compute
        'Using the Computation Engine inside DataTable 
        Dim result As Double
        Dim dt As New DataTable

        Try
            result = CDbl(dt.Compute(txt, Nothing))
        Catch ex As Exception
            result = 0
        End Try

        Return result
    End Function

    Private Function getDistance() As Double
        ' The number goes through ToString because the Unit constructor used here takes text plus
        ' a unit name. baseValue is the common scale that calculateDistance and calculateSpeed
        ' work in.
        Dim mDistance As New Unit(getCalculation(inpDistance.Text).ToString, cmbDistances.Text)
        Return mDistance.baseValue

    End Function

    ''' <summary>
    ''' Converts the time input to seconds. For example, 90 minutes gives 90 * 60 = 5400, and 50
    ''' frames at 25 fps gives 2. An unknown unit gives 0.
    ''' </summary>
    Private Function getTime() As Double
        Dim mTime As Double
        Dim mTimeUnit As String
        Dim val As Double

        val = getCalculation(inpTime.Text)

        mTimeUnit = cmbTimeUnits.Text

        Select Case mTimeUnit
            Case "seconds"
                mTime = val
            Case "minutes"
                mTime = val * 60
            Case "hours"
                mTime = val * 3600
            Case "frames"
                Dim framerate As Double = getCalculation(inpFrames.Text)
                mTime = val / framerate
            Case Else
                mTime = 0

        End Select
        Return mTime
    End Function

    ''' <summary>
    ''' Converts the speed input to m/s. For example, 36 km/h / 3.6 = 10, and 2.2369362920544 mph is
    ''' 1 m/s. An unknown unit gives 0.
    ''' </summary>
    Private Function getSpeed() As Double
        Dim mSpeed As Double
        Dim mSpeedUnit As String
        Dim val As Double

        val = getCalculation(inpSpeed.Text)

        mSpeedUnit = cmbSpeeds.Text

        Select Case mSpeedUnit
            Case "m/s"
                mSpeed = val
            Case "km/h"
                mSpeed = val / 3.6
            Case "mph"
                mSpeed = val / 2.2369362920544
            Case Else
                mSpeed = 0

        End Select
        Return mSpeed
    End Function


    ''' <summary>
    ''' Unlike getCalculation, this reports failure instead of returning 0. value is written only
    ''' when Compute succeeds, so on failure it keeps what the caller passed in.
    ''' </summary>
    Private Function isValidMathExpression(txt As String, ByRef value As Double) As Boolean
        Dim result As Double
        Dim dt As New DataTable

        Try
            result = CDbl(dt.Compute(txt, Nothing))
            value = result
            isValidMathExpression = True
        Catch ex As Exception
            isValidMathExpression = False
        End Try
    End Function

    ''' <summary>
    ''' Accepts a framerate strictly between 0 and 10000. Excluding 0 keeps getTime from dividing by
    ''' zero in frames mode. A valid value clears the error text on inpFrames.
    ''' </summary>
    Private Function validateFPS() As Boolean
        Dim val As Double

        ' Double.TryParse is a second chance for text that Compute will not evaluate.
        If (isValidMathExpression(Me.inpFrames.Text, val) OrElse Double.TryParse(Me.inpFrames.Text, val)) Then
            If (val > 0 And val < 10000) Then
                EP.SetError(inpFrames, vbNullString)
                validateFPS = True
            Else
                EP.SetError(inpFrames, "Enter a valid framerate between 0 and 10000")
                validateFPS = False
            End If
        Else
            EP.SetError(inpFrames, "Enter a valid framerate between 0 and 10000")
            validateFPS = False
        End If

    End Function

    ''' <summary>
    ''' The framerate check runs first, so its error marker still shows when the time value itself
    ''' is invalid. A bad framerate fails the whole time check at the end.
    ''' </summary>
    Private Function validateTime() As Boolean
        Dim val As Double

        Dim fpsValid As Boolean = True
        If (cmbTimeUnits.Text = "frames") Then
            fpsValid = validateFPS()
        End If

        If (isValidMathExpression(Me.inpTime.Text, val) OrElse Double.TryParse(Me.inpTime.Text, val)) Then
            ' Zero and negative times are rejected because calculateSpeed divides by the time.
            If (val > 0 And val < 1000000) Then
                EP.SetError(inpTime, vbNullString)
                validateTime = True
            Else
                EP.SetError(inpTime, "Enter a valid time between 0 and 1000000")
                validateTime = False
            End If
        Else
            EP.SetError(inpTime, "Enter a valid time between 0 and 1000000")
            validateTime = False
        End If

        If Not fpsValid Then validateTime = False
    End Function

    Private Function validateDistance() As Boolean
        Dim val As Double

        If (isValidMathExpression(Me.inpDistance.Text, val) OrElse Double.TryParse(Me.inpDistance.Text, val)) Then
            ' The range is exclusive, so 0 fails; calculateSpeed uses the distance as a numerator.
            If (val > 0 And val < 1000000) Then
                EP.SetError(inpDistance, vbNullString)
                validateDistance = True
            Else
                EP.SetError(inpDistance, "Enter a valid distance between 0 and 1000000")
                validateDistance = False
            End If
        Else
            EP.SetError(inpDistance, "Enter a valid distance between 0 and 1000000")
            validateDistance = False
        End If

    End Function

    Private Function validateSpeed() As Boolean
        Dim val As Double

        If (isValidMathExpression(Me.inpSpeed.Text, val) OrElse Double.TryParse(Me.inpSpeed.Text, val)) Then
            ' Rejecting 0 here matters because calculateTime divides by the speed.
            If (val > 0 And val < 1000000) Then
                EP.SetError(inpSpeed, vbNullString)
                validateSpeed = True
            Else
                EP.SetError(inpSpeed, "Enter a valid speed between 0 and 1000000")
                validateSpeed = False
            End If
        Else
            EP.SetError(inpSpeed, "Enter a valid speed between 0 and 1000000")
            validateSpeed = False
        End If

    End Function
    ''' <summary>
    ''' Uses non-short-circuit And so every required field is checked and each one gets its error
    ''' marker set or cleared in the same pass. In TIME mode the framerate is checked directly
    ''' because the time box is the output.
    ''' </summary>
    Private Function validInputs(ByVal method As CALCULATION_MODE) As Boolean
        Select Case method
            Case CALCULATION_MODE.DISTANCE
                Return validateSpeed() And validateTime()
            Case CALCULATION_MODE.SPEED
                Return validateTime() And validateDistance()
            Case CALCULATION_MODE.TIME
                Return validateDistance() And validateSpeed() And (cmbTimeUnits.Text <> "frames" OrElse validateFPS())
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Worked example: a base distance of 1000 over 100 seconds gives 10 m/s, which is returned as
    ''' 36 in km/h or about 22.37 in mph.
    ''' </summary>
    Private Function calculateSpeed() As Double
        Dim calSpeed As Double
        Dim calDistance As Double
        Dim calTime As Double
        Dim calSpeedUnit As String

        calDistance = getDistance()


        calTime = getTime()

        calSpeed = calDistance / calTime

        calSpeedUnit = cmbSpeeds.Text

        Select Case calSpeedUnit
            Case "m/s"
                Return calSpeed
            Case "km/h"
                Return calSpeed * 3.6
            Case "mph"
                Return calSpeed * 2.23694
            Case Else
                Return 0

        End Select

    End Function
    ''' <summary>
    ''' speed in m/s times seconds gives the distance on the same scale that Unit takes. toNamedUnit
    ''' then expresses it in the chosen distance unit, with 3 as its last argument.
    ''' </summary>
    Private Function calculateDistance() As Double
        Dim calSpeed As Double
        Dim calTime As Double
        Dim calDist As Double
        Dim mUnit As Unit

        calSpeed = getSpeed()


        calTime = getTime()

        calDist = calSpeed * calTime
        mUnit = New Unit(calDist)

        Return mUnit.toNamedUnit(cmbDistances.Text, 3)

    End Function

    ''' <summary>
    ''' Example: a base distance of 1000 at 10 m/s gives 100 seconds. In hours that is 100/3600,
    ''' about 0.0278, and at 25 fps it is 2500 frames.
    ''' </summary>
    Private Function calculateTime() As Double
        Dim calSpeed As Double
        Dim calDist As Double
        Dim calTime As Double
        Dim calTimeUnit As String
        Dim framerate As Double

        calDist = getDistance()
        calSpeed = getSpeed()

        calTime = calDist / calSpeed

        calTimeUnit = cmbTimeUnits.Text

        Select Case calTimeUnit
            Case "seconds"
                Return calTime
            Case "minutes"
                Return calTime / 60
            Case "hours"
                Return calTime / 3600
            Case "frames"

                If (isValidMathExpression(inpFrames.Text, framerate) OrElse Double.TryParse(inpFrames.Text, framerate)) Then
                    Return calTime * framerate
                End If

        End Select

    End Function


    ''' <summary>
    ''' When no option button is checked, speed is calculated.
    ''' </summary>
    Private Function getCurrentCalculationMode() As CALCULATION_MODE
        If optDistance.Checked Then
            Return CALCULATION_MODE.DISTANCE
        ElseIf optSpeed.Checked Then
            Return CALCULATION_MODE.SPEED
        ElseIf optTime.Checked Then
            Return CALCULATION_MODE.TIME
        End If

        'Default
        Return CALCULATION_MODE.SPEED
    End Function


    ''' <summary>
    ''' Writing Text raises TextChanged on the output box, which runs doCalculation again. Only
    ''' TextBoxes that are direct children of controlGroup are recoloured: the output turns pale
    ''' green and the rest are reset to the window colour.
    ''' </summary>
    Private Sub updateField(ByVal mControl As TextBox, ByVal value As Double)
        mControl.Text = value.ToString

        For Each ctrl As Control In controlGroup.Controls
            If TypeOf ctrl Is TextBox Then
                If Object.ReferenceEquals(ctrl, mControl) Then
                    mControl.BackColor = Color.PaleGreen
                Else
                    ctrl.BackColor = SystemColors.Window
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' The caller for every change event. If validation fails it returns before updateField,
    ''' leaving the output box and the highlight unchanged.
    ''' </summary>
    Private Sub doCalculation()
        Dim mode As CALCULATION_MODE

        mode = getCurrentCalculationMode()


        If validInputs(mode) = False Then
            Exit Sub
        End If

        Select Case mode
            Case CALCULATION_MODE.DISTANCE
                updateField(inpDistance, calculateDistance())
            Case CALCULATION_MODE.SPEED
                updateField(inpSpeed, calculateSpeed())
            Case CALCULATION_MODE.TIME
                updateField(inpTime, calculateTime())
        End Select

    End Sub

    Private Sub mnuClose_Click(sender As Object, e As EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Delete empties the whole box rather than one character. The empty text then raises
    ''' TextChanged and triggers a recalculation.
    ''' </summary>
    Private Sub inp_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles inpTime.KeyDown, inpSpeed.KeyDown, inpFrames.KeyDown, inpDistance.KeyDown
        If e.KeyCode = Keys.Delete Then
            DirectCast(sender, TextBox).Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Shared by all four inputs, so editing any box, including the output box, recomputes the
    ''' selected quantity.
    ''' </summary>
    Private Sub inpDistance_TextChanged(sender As Object, e As EventArgs) Handles inpFrames.TextChanged, inpSpeed.TextChanged, inpDistance.TextChanged, inpTime.TextChanged
        doCalculation()
    End Sub

    ''' <summary>
    ''' cmbTimeUnits also has its own handler that toggles the framerate controls. Both run on the
    ''' same change.
    ''' </summary>
    Private Sub cmbDistances_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDistances.SelectedIndexChanged, cmbSpeeds.SelectedIndexChanged, cmbTimeUnits.SelectedIndexChanged
        doCalculation()
    End Sub

    ''' <summary>
    ''' Puts focus on the speed input once the form is visible.
    ''' </summary>
    Private Sub frmCalculateSpeed_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        inpSpeed.Select()
    End Sub
End Class
