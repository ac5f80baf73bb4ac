' Shows the progress of a BatchExtractorEngine run and then, depending on the operating mode,
' hands the results back or feeds photos to the map one at a time. Engine events drive the
' progress bar and status text. When the engine completes in MAP_LOADER mode, files already listed
' in ignoreFileNamesList are dropped and a timer import starts. Each timer tick polls
' MapCanLoadItems and raises add_photo_to_map for the next photo. DATABASE_IMPORTER mode skips the
' engine and starts the same import when the form is shown. The caller must first fill
' filesToLoadIntoProgram and MapCanLoadItems.
Imports System.ComponentModel
Imports System.Diagnostics

Public Class frmExtractorEngine
    Public Delegate Sub add_photo_to_mapEventHandler(ByVal photo_to_show As PhotoInfo)
    Public Delegate Function MapCanLoadItemsDelegate() As Boolean
    Public Enum operatingModes
        MAP_LOADER = 0
        BATCH_EXTRACTOR = 1
        DATABASE_IMPORTER = 2
    End Enum

    Public WithEvents engine As BatchExtractorEngine
    ''' <summary>
    ''' Milliseconds between import ticks. The value is copied into the timer only inside
    ''' launchImportProcess, so it must change before that call.
    ''' </summary>
    Public Property addingInterval As Integer = 5
    ''' <summary>
    ''' Holds -1 until the first tick, because each tick increments the pointer before using it, so
    ''' the first photo sent is index 0.
    ''' </summary>
    Public Property importPointer As Integer = -1

    Public Event add_photo_to_map As add_photo_to_mapEventHandler

    Public Property filesToLoadIntoProgram As New List(Of PhotoInfo)
    Public Property ignoreFileNamesList As New List(Of String)

    Private Property resultingFiles As New List(Of PhotoInfo)
    Private Property errorFiles As New List(Of PhotoInfo)
    Public Property currentOperatingMode As operatingModes

    ''' <summary>
    ''' Returns the list itself. In both MAP_LOADER and BATCH_EXTRACTOR modes it holds the photos
    ''' that lacked coordinates.
    ''' </summary>
    Public Function getErrorResults() As List(Of PhotoInfo)
        Return errorFiles
    End Function
    Public Function getResults() As List(Of PhotoInfo)
        Return resultingFiles
    End Function
    Sub New(ByVal operatingMode As operatingModes)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.currentOperatingMode = operatingMode
    End Sub

    ''' <summary>
    ''' The 0 to 100 range matches the engine's percentages. Making cmdCancel the CancelButton
    ''' routes the Esc key through the same confirmation as the button.
    ''' </summary>
    Private Sub frmExtractorEngine_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.TopMost = True
        Me.prgbar.Minimum = 0
        Me.prgbar.Maximum = 100
        Me.prgbar.Value = 0

        Me.CancelButton = cmdCancel
    End Sub

    ''' <summary>
    ''' A negative percentage switches the bar to marquee for work of unknown length, and the bar
    ''' keeps its last value.
    ''' </summary>
    Private Sub engine_percentage_changed(ByVal percentage As Integer, ByVal message As String) Handles engine.percentage_changed
        If percentage < 0 Then
            Me.prgbar.Style = ProgressBarStyle.Marquee
        Else
            Debug.print(String.Format("percentage received: {0}", percentage))
            Me.prgbar.Style = ProgressBarStyle.Continuous
            Me.prgbar.Value = percentage
        End If

        Me.lblStatusMessage.Text = message

    End Sub

    Private Sub launchImportProcess(ByVal filesToLoad As List(Of PhotoInfo))
        Me.filesToLoadIntoProgram = filesToLoad
        Me.importTimer.Interval = Me.addingInterval

        Me.prgbar.Style = ProgressBarStyle.Continuous
        Me.prgbar.Minimum = 0
        ' During an import the bar counts photos rather than percent, so Value can be set straight
        ' from importPointer.
        Me.prgbar.Maximum = filesToLoad.Count
        Me.prgbar.Value = 0

        Me.importPointer = -1
        Me.lblStatusMessage.Text = "Adding images to the map ..."
        Me.importTimer.Enabled = True

    End Sub
    Public MapCanLoadItems As MapCanLoadItemsDelegate

    ''' <summary>
    ''' When MapCanLoadItems returns False the tick does nothing, so the same photo is retried on
    ''' the next tick. With 3 files, ticks send indexes 0, 1 and 2, and the fourth tick reaches 3,
    ''' equal to the count, and stops.
    ''' </summary>
    Private Sub importTimer_Tick(sender As Object, e As EventArgs) Handles importTimer.Tick
        If MapCanLoadItems.Invoke() Then
            Me.importPointer += 1
            If Me.importPointer < Me.filesToLoadIntoProgram.Count Then
                RaiseEvent add_photo_to_map(Me.filesToLoadIntoProgram.Item(Me.importPointer))
                Me.prgbar.Value = Me.importPointer

            Else
                Me.importTimer.Enabled = False
                ' Setting DialogResult closes the form when it is shown modally. The import ends
                ' with Cancel even after all photos were sent.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If

        End If

    End Sub
    Private Sub engine_process_completed(ByVal filesCompleted As List(Of PhotoInfo), ByVal filesError As List(Of String), ByVal filesWithoutCoordinates As List(Of PhotoInfo)) Handles engine.process_completed
        Select Case Me.currentOperatingMode
            Case operatingModes.MAP_LOADER

                ' Assigned before the early return, so the caller can still read the photos
                ' without coordinates when none had valid ones.
                Me.errorFiles = filesWithoutCoordinates

                If filesCompleted.Count = 0 Then

                    showMessage("There are no files with valid coordinates found!")

                    Me.prgbar.Value = Me.prgbar.Maximum

                    Me.prgbar.Style = ProgressBarStyle.Blocks

                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Return
                End If

                If filesError.Count > 0 Then
                    If Not askYesNoQuestion(String.Format("{0} files could not be read. Do you want to continue?", filesError.Count), "Errors found") Then
                        ' Declining leaves the form open with no import started.
                        Exit Sub
                    End If
                End If

                If filesCompleted.Count > 0 Then

                    ' Photos already on the map are not loaded twice.
                    Me.launchImportProcess(filesCompleted.FindAll(Function(photo) Not Me.ignoreFileNamesList.Contains(photo.FileName)))

                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If

            ' The caller reads these lists through getResults and getErrorResults after the OK
            ' result closes the form.
            Case operatingModes.BATCH_EXTRACTOR

                Me.resultingFiles = filesCompleted
                Me.errorFiles = filesWithoutCoordinates

                Me.DialogResult = Windows.Forms.DialogResult.OK

            ' Nothing is needed here, because this mode starts its import from the Shown handler.
            Case operatingModes.DATABASE_IMPORTER

        End Select

    End Sub

    Private Sub engine_process_error(ByVal ex As Exception) Handles engine.process_major_error
        showMessage(String.Format("An error occured while reading the files: {0}", ex.Message))
    End Sub

    Private Sub engine_process_cancelled() Handles engine.process_cancelled

    End Sub


    ''' <summary>
    ''' Stops both kinds of running work, the engine extraction and the timer import, and does
    ''' nothing for either one that is already idle.
    ''' </summary>
    Private Sub sendCancelSignal()

        If Not Me.engine Is Nothing AndAlso Me.engine.isBusy() Then
            Me.engine.cancelExtraction()
        End If

        If Me.importTimer.Enabled Then Me.importTimer.Enabled = False

    End Sub

    Private Function userWantsToQuit() As Boolean

        Return askYesNoQuestion("Are you sure you want to cancel the Exif reading process?", "Cancel Exif Reader")

    End Function

    Private Sub frmExtractorEngine_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Only a close started by the user while work still runs asks for confirmation. Closes
        ' from code skip the question (Mono reports them as UserClosing too).
        If e.CloseReason = CloseReason.UserClosing AndAlso ((Me.engine IsNot Nothing AndAlso Me.engine.isBusy()) OrElse Me.importTimer.Enabled) Then

            If userWantsToQuit() = False Then
                e.Cancel = True
                Return
            End If

        End If

        Me.sendCancelSignal()

        ' Clearing a WithEvents field detaches its handlers, so engine events raised later no
        ' longer reach this form.
        Me.engine = Nothing

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        If userWantsToQuit() Then
            Me.sendCancelSignal()
            ' With the engine cleared and the timer stopped, the close that this DialogResult
            ' triggers fails the FormClosing condition and does not ask again.
            Me.engine = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            ' None keeps the form open after the user declines to cancel.
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If

    End Sub

    Private Sub frmExtractorEngine_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.currentOperatingMode = operatingModes.DATABASE_IMPORTER Then
            ' Photos are added every 100 ms in this mode, and filesToLoadIntoProgram must be
            ' filled before the form is shown.
            Me.addingInterval = 100
            launchImportProcess(Me.filesToLoadIntoProgram)
        End If

    End Sub

End Class
