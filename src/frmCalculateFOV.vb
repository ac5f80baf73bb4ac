''' <summary>
''' Dialog that computes horizontal and vertical field-of-view angles from a focal length and a
''' sensor width and height. Load fills the three inputs from saved settings, and each text change
''' in any of them reparses all three via doCalculate. If any value fails to parse, OK is disabled
''' while the label keeps its last result. Each angle is 2·atan(size/(2·focal)) in whole degrees: a
''' width of 36 at focal 50 gives 39.6, shown as 40, and a focal length of 0 gives 180. OK saves the
''' raw input text to settings before closing; Cancel and Escape close without saving.
''' </summary>
Public Class frmCalculateFOV

    Private escapeListener As New escapeKeyListener(Me, True)

    Private _horizontalFOV As Double
    Private _verticalFOV As Double

    Public Property horizontalFOV() As Double
        Get
            Return _horizontalFOV
        End Get
        Set(ByVal value As Double)
            _horizontalFOV = value
        End Set
    End Property

    Public Property verticalFOV() As Double
        Get
            Return _verticalFOV
        End Get
        Set(ByVal value As Double)
            _verticalFOV = value
        End Set
    End Property

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        My.Settings.defaultFocalLenght = Me.inpFocalLength.Text
        My.Settings.defaultSensorWidth = Me.inpWidth.Text
        My.Settings.defaultSensorHeight = Me.inpHeight.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Function calculate_fovAngle(ByVal sensorSize As Double,
                                        ByVal focalLength As Double) As Double
        Return Math.Round(2 * Math.Atan(sensorSize / (2 * focalLength)) * (180 / Math.PI), 0)
    End Function

    Private Sub doCalculate()

        Dim focalLength As Double
        Dim sensorWidth As Double
        Dim sensorHeight As Double

        If Double.TryParse(Me.inpFocalLength.Text, focalLength) AndAlso
           Double.TryParse(Me.inpWidth.Text, sensorWidth) AndAlso
           Double.TryParse(Me.inpHeight.Text, sensorHeight) Then

            Me.horizontalFOV = calculate_fovAngle(sensorWidth, focalLength)
            Me.verticalFOV = calculate_fovAngle(sensorHeight, focalLength)

            lblCalculated.Text = String.Format("Horizontal: {0}°{1}Vertical: {2}°",
                                               Me.horizontalFOV,
                                               vbNewLine,
                                               Me.verticalFOV)
            lblCalculated.Visible = True
            cmdOk.Enabled = True
        Else
            cmdOk.Enabled = False
        End If

    End Sub

    Private Sub inp_TextChanged(sender As Object, e As EventArgs) Handles inpFocalLength.TextChanged, inpWidth.TextChanged, inpHeight.TextChanged
        doCalculate()
    End Sub

    Private Sub frmCalculateFOV_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frmFOV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblCalculated.Visible = False
        inpFocalLength.Text = My.Settings.defaultFocalLenght
        inpWidth.Text = My.Settings.defaultSensorWidth
        inpHeight.Text = My.Settings.defaultSensorHeight
    End Sub

End Class
