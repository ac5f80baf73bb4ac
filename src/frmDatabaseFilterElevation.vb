''' <summary>
''' Edits an elevation range filter and a flag saying whether to use it. The constructor receives
''' the bounds in meters and shows them in meters or feet, depending on the elevationInMeter
''' setting. On OK the text boxes are validated, converted back to meters and stored in the three
''' properties, and DialogResult is set to OK for the caller to read. Cancel only sets DialogResult.
''' </summary>
Public Class frmDatabaseFilterElevation
    Inherits System.Windows.Forms.Form

    Private _minElevation As Double
    Private _maxElevation As Double
    Private _useElevation As Boolean

    ''' <summary>
    ''' Stays False until the Shown event, so the TextChanged events raised while the constructor
    ''' fills the boxes do not tick the checkbox.
    ''' </summary>
    Private formIsShown As Boolean

    ''' <summary>
    ''' The limits are compared in meters and are exclusive.
    ''' </summary>
    Private Const MIN_ELEVATION As Integer = -10000
    Private Const MAX_ELEVATION As Integer = 100000

    Private unitInMeter As Boolean

    Public Sub New(ByVal minElevation As Double, ByVal maxElevation As Double, ByVal useElevation As Boolean)
        InitializeComponent()

        ' Read once here, so display, parsing and the unit label all use the same unit for the
        ' life of the dialog.
        unitInMeter = My.Settings.elevationInMeter
        If unitInMeter Then
            inpMinElevation.Text = minElevation.ToString
            inpMaxElevation.Text = maxElevation.ToString
        Else
            Dim minUnit As New Unit(minElevation)
            Dim maxUnit As New Unit(maxElevation)
            inpMinElevation.Text = minUnit.toFeet(0).ToString
            inpMaxElevation.Text = maxUnit.toFeet(0).ToString
        End If

        showUnits()
        ' Set after the text boxes are filled, so the caller's flag wins over any TextChanged side
        ' effect.
        chkUseElevation.Checked = useElevation
    End Sub

    Public Property minElevation() As Double
        Get
            Return _minElevation
        End Get
        Set(ByVal value As Double)
            _minElevation = value
        End Set
    End Property

    Public Property maxElevation() As Double
        Get
            Return _maxElevation
        End Get
        Set(ByVal value As Double)
            _maxElevation = value
        End Set
    End Property

    Public Property useElevation() As Boolean
        Get
            Return _useElevation
        End Get
        Set(ByVal value As Boolean)
            _useElevation = value
        End Set
    End Property

    Private Sub showUnits()
        If unitInMeter Then
            lblUnit.Text = "m"
        Else
            lblUnit.Text = "ft"
        End If
    End Sub

    ''' <summary>
    ''' Turns a number typed in the display unit into meters. In meter mode it is returned
    ''' unchanged.
    ''' </summary>
    Private Function getMetricValue(ByVal value As Double) As Double
        If unitInMeter Then
            Return value
        Else
            Dim feetUnit As New Unit(value.ToString, "FT")
            Return feetUnit.toMeters(0)
        End If
    End Function

    ''' <summary>
    ''' Both boxes are checked even when the first fails, so both error icons can show at once. If
    ''' the minimum does not parse, TryParse leaves it at 0, so the maximum is then compared against
    ''' 0 m.
    ''' </summary>
    Private Function inputsAreValid() As Boolean
        EP.Clear()
        Dim hasError As Boolean

        Dim minElevation As Double
        If Not Double.TryParse(inpMinElevation.Text, minElevation) OrElse
           Not (getMetricValue(minElevation) > MIN_ELEVATION) OrElse
           Not (getMetricValue(minElevation) < MAX_ELEVATION) Then
            EP.SetError(inpMinElevation, "Set a valid minimum elevation")
            hasError = True
        End If

        Dim maxElevation As Double
        If Not Double.TryParse(inpMaxElevation.Text, maxElevation) OrElse
           Not (getMetricValue(maxElevation) > getMetricValue(minElevation)) OrElse
           Not (getMetricValue(maxElevation) < MAX_ELEVATION) Then
            EP.SetError(inpMaxElevation, "Set a valid maximum elevation")
            hasError = True
        End If

        Return Not hasError
    End Function

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        If inputsAreValid() Then
            ' handed back in meters, the unit the constructor takes
            minElevation = getMetricValue(Double.Parse(inpMinElevation.Text))
            maxElevation = getMetricValue(Double.Parse(inpMaxElevation.Text))
            useElevation = chkUseElevation.Checked

            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            ' DialogResult is left unset here, so the dialog stays open for correction.
            MessageBox.Show("You have entered some invalid values. Please correct them first", "Incorrect values", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmDatabaseFilterElevation_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        formIsShown = True
    End Sub

    ''' <summary>
    ''' Handles both boxes, so editing either one after the form is shown turns the filter on.
    ''' </summary>
    Private Sub inpMinElevation_TextChanged(sender As Object, e As EventArgs) Handles inpMinElevation.TextChanged, inpMaxElevation.TextChanged
        If formIsShown Then
            chkUseElevation.Checked = True
        End If
    End Sub

    Private Sub frmDatabaseFilterElevation_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
