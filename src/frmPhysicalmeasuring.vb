<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPhysicalmeasuring
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form dispose its window handle and controls even if
        ' disposing the component container throws.
        Try
            ' The components field stays Nothing when no designer component needed a container, so
            ' it must be checked before disposing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents lblWarning As System.Windows.Forms.Label
    ''' <summary>
    ''' Being Public, this label can be reached by any code holding a reference to the form.
    ''' Narrowing its access changes that.
    ''' </summary>
    Public WithEvents lblMarkerDistance As System.Windows.Forms.Label
    Friend WithEvents mnuMoveLineDistance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents inpDirection As System.Windows.Forms.TextBox
    Friend WithEvents mnuSun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSun As System.Windows.Forms.Label
    Friend WithEvents inpVerticalCrop As System.Windows.Forms.TextBox
    Friend WithEvents inpHorizontalCrop As System.Windows.Forms.TextBox
    Friend WithEvents mnuShadowSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowShadow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents conDistanceHorizon As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDistanceToHorizon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents conSetDefault As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSetDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdCalculateSpeed As System.Windows.Forms.Button
    Friend WithEvents lnkSaveDefault As System.Windows.Forms.LinkLabel

    Private Const FOV_DIGITS As Integer = 1 ' the amount of decimals that should be visible in the FOV

    Private formIsLoaded As Boolean ' the form will ignore certain events until it is fully loaded
    Private clipboardImage As Image = Nothing ' set whenever we paste from the clipboard

    Private frmSpeedCalculator As frmCalculateSpeed
    ''' <summary>
    ''' Because this field is WithEvents, assigning a new LineCollection moves its Handles-clause
    ''' handlers to the new instance. Setting it to Nothing detaches them.
    ''' </summary>
    Private WithEvents myLines As New LineCollection
    ''' <summary>
    ''' The simulation form starts as Nothing. Assigning an instance here attaches its event
    ''' handlers, and replacing or clearing it detaches them from the old instance.
    ''' </summary>
    Private WithEvents frmSimulation As frmSimulateMovingObject

    ''' <summary>
    ''' Starting this at String.Empty instead of Nothing lets comparisons and length checks skip a
    ''' Nothing test before the first answer is stored.
    ''' </summary>
    Private previousAnswer As String = String.Empty
    Private prevCameraPanelState As Boolean = False ' stores the previous state of the camera panel, before showing sun position warning
    Private fovSettingsWereChanged As Boolean ' stores wether or not the user has changed fov settings, to optimize calculations

    Private oldCenterPoint As New Point ' the point where the pointer was when the center-fix was enabled (optional)
    Private activeCalculationSpeed As Double '' the speed to apply to km/h in the db. It NEEDS to be recalculatable, km/h is approximated because of the distance.

    Private referenceObjects As New List(Of ReferenceObject) '' the list of reference objects shown in the combobox
    Private Const CUSTOM_RECTANGLE_TEXT As String = "Custom Rectangle"

    Private simulationSpeed As Double '' the speed to simulate something accoriding to previous simulations.
    Private simulationDirections As frmSimulateMovingObject.DIRECTIONS '' the direction to simulate in
    Private simulationRepeat As Boolean '' if the simulation should repeat
    Private pixelsAwaiting As Double '' the amount of pixels to pass to the simulation when it is ready


    Private originalImage As Image
    Private resizedImage As Image

    Private imageIsLoaded As Boolean
    Private currentError As Exception
    Private currentPhoto As PhotoInfo

    Private mHeight As Integer
    Private mWidth As Integer
    ''' <summary>
    ''' This size is 0 x 0 until a photo is loaded, so any ratio that divides by it needs a loaded
    ''' image first.
    ''' </summary>
    Private originalImageSize As New Size
    Private defaultSpeed As String ' the speed to calculate here

    Private loadedFromClipboard As Boolean ' if the image got loaded from the clipboard, this property MUST BE true for it to works

    Private lastAzimuth As Double ' for the sun
    Private lastAltitude As Double ' for the sun

    Private heightMeasurementPixelSize As New Size ' Store the height cropped to avoid distortions


    Private shownManualWarning As Boolean
    Private clickLocked As Boolean
    Private clickPosition As Point


    Private virtualHorizon As MeasuringLine
    ''' <summary>
    ''' Both sun lines are declared in one statement and both start as Nothing until they are
    ''' created.
    ''' </summary>
    Private sunTop, sunLeft As MeasuringLine
    ''' <summary>
    ''' The sun calculator form is wired the same way as the simulation form: assigning this field
    ''' attaches its Handles-clause handlers.
    ''' </summary>
    Private WithEvents frmSun As frmSunCalculator

    Private changedReferenceParametersFromSoftware As Boolean

    ''' <summary>
    ''' Every control field above is Nothing until InitializeComponent runs, so any setup added to
    ''' this constructor must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
