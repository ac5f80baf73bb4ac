''' <summary>
''' Dialog that lets the user choose how a photo's field of view is set: keep the photo's own FOV,
''' type an angle, or derive one from a focal length. Load fills the inputs from the supplied photo
''' before wiring the change handlers, and every later edit re-runs updateCalculations.
''' updateCalculations validates the inputs, updates customFov and the preview label, and records
''' hasErrors. On OK or Enter, processOkButton reads hasErrors and getMethod, then either stores
''' customFov on the photo or clears its custom value.
''' </summary>
Public Class frmCustomFov
    Dim escapeListener As New escapeKeyListener(Me, True)
    Private currentPhoto As PhotoInfo

    Private _customFov As Double

    Property customFov As Double
        Get
            Return _customFov
        End Get
        Set(ByVal value As Double)
            _customFov = value
        End Set
    End Property


    Sub New(ByVal photo As PhotoInfo)
        currentPhoto = photo
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    Private Sub frmCustomFov_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If currentPhoto IsNot Nothing Then
            inpFocalLength.Text = currentPhoto.focalLength.ToString
            inpFov.Text = currentPhoto.FOV.ToString
            lblTrueFOV.Text = String.Format("{0}°", currentPhoto.FOV)
            ' When the photo already has a custom value, the angle box shows that value instead of
            ' the true FOV, and the true FOV stays visible in lblTrueFOV.
            If currentPhoto.hasCustomFov = True Then
                cbSpecifyAngle.Checked = True
                inpFov.Text = currentPhoto.getCustomFov.ToString
            End If
        End If

        ' Handlers are attached only after the fields are filled, so populating them does not
        ' trigger recalculation or tick checkboxes; a single explicit update follows instead.
        AddHandler cbSpecifyAngle.CheckedChanged, AddressOf handler
        AddHandler cbSpecifyFocalLength.CheckedChanged, AddressOf handler
        AddHandler inpFov.TextChanged, AddressOf handler
        AddHandler inpFocalLength.TextChanged, AddressOf handler
        AddHandler cbcalculateFov.TextChanged, AddressOf handler

        updateCalculations()
    End Sub


    Private Sub handler(ByVal sender As Object, ByVal e As EventArgs)
        updateCalculations()

        ' Ticking the box raises CheckedChanged when its state changes, which calls this handler
        ' again, so the calculation reruns with the new mode.
        If sender.Equals(inpFov) Then
            cbSpecifyAngle.Checked = True
        End If

        If sender.Equals(inpFocalLength) Then
            cbSpecifyFocalLength.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Checks run in priority order; if none is ticked, the function returns the enum default,
    ''' CALCULATE_FROM_PHOTO.
    ''' </summary>
    Function getMethod() As calculationMethods
        If cbSpecifyAngle.Checked Then Return calculationMethods.USER_DEFINED_FOV
        If cbcalculateFov.Checked Then Return calculationMethods.CALCULATE_FROM_PHOTO
        If cbSpecifyFocalLength.Checked Then Return calculationMethods.CALCULATE_FROM_FOCAL_LENGHT
    End Function

    ''' <summary>
    ''' Reset on every recalculation and read by processOkButton to block applying invalid input.
    ''' </summary>
    Dim hasErrors As Boolean = False
    Private Sub updateCalculations()
        EP.Clear()
        hasErrors = False
        Dim value As Double

        'Check user set Fov
        If cbSpecifyAngle.Checked Then
            ' Both bounds are exclusive, so "45" gives 45.0° on the label, while "180" or "0" sets
            ' an error and customFov keeps its previous value.
            If Double.TryParse(inpFov.Text, value) AndAlso value > 0 AndAlso value < 180 Then
                customFov = value
            Else

                hasErrors = True
                EP.SetError(inpFov, "Specify a valid FOV between 0 and 180 degrees")
            End If
        End If

        'Get calculated focal length
        If cbSpecifyFocalLength.Checked Then
            If Double.TryParse(inpFocalLength.Text, value) AndAlso value > 0 AndAlso value < 2000 Then

                customFov = currentPhoto.calculate_customFOV(value)
            Else
                hasErrors = True
                EP.SetError(inpFocalLength, "Specify a valid focal length between 0 and 2000 mm.")
            End If
        End If

        'Get calculated custom Fov
        If cbcalculateFov.Checked = True Then
            ' This branch runs last, so when it is ticked it overrides any value set above.
            customFov = currentPhoto.FOV()
        End If

        lblCustomFOV.Text = String.Format("{0:0.0}°", customFov)

    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click
        processOkButton()
    End Sub

    Private Sub processOkButton()
        If hasErrors = True Then
            MsgBox("Unable to apply the settings: there is some invalid data entered.", vbOKOnly + vbExclamation, "Unable to apply")
        Else
            ' Setting DialogResult closes the modal dialog; with errors present it stays open.
            If getMethod() <> calculationMethods.CALCULATE_FROM_PHOTO Then
                currentPhoto.setCustomFOV(customFov)
            Else
                currentPhoto.clearCustomFov()
            End If
            Me.DialogResult = DialogResult.OK
        End If


    End Sub


    Public Enum calculationMethods
        CALCULATE_FROM_PHOTO
        USER_DEFINED_FOV
        CALCULATE_FROM_FOCAL_LENGHT
    End Enum

    Private Sub inpFov_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles inpFov.KeyDown, inpFocalLength.KeyDown
        ' Enter in either text box applies the settings just like the OK button.
        If e.KeyCode = Keys.Enter Then
            processOkButton()
        End If
    End Sub
End Class
