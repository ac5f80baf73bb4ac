' A companion window for a polygon that is drawn on the map by its owner. The owner reports vertex
' counts through setPolygonCounterTo and, in selection mode, sends photo lists through
' setSelectionResults. The window answers with events asking the owner to reset, check, replace or
' close, and reads the current vertices back through the getPolygonCoordinates delegate. A context
' menu applies close, export, copy and viewer actions to whichever photo list its Tag holds.
' Polygons are saved and loaded as text files with one "latitude;longitude" line per vertex,
' written and parsed with the invariant culture.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO

Public Class frmPolygon

#Region "Private Events"

  Public Event requestPolygonReset()
  Public Event checkPolygon()
  Public Event passFocusToMainForm()
  ''' <summary>
  ''' Set only in the Shown handler, so checkbox changes made before the form first appears do not
  ''' raise setSmartPolygonMode.
  ''' </summary>
  Private formIsShown As Boolean

  ''' <summary>
  ''' The vertex count last passed to setPolygonCounterTo; the OK button and the Save menu item need
  ''' at least 3.
  ''' </summary>
  Private Property polygon_count As Integer
  Private Property useSelectionMode As Boolean

  ''' <summary>
  ''' These lists are replaced as a whole by setSelectionResults and handed to the menu by reference
  ''' through conSelectionOptions.Tag, so clearing the Tag list clears the field too.
  ''' </summary>
  Private Property selectedPhotos As New List(Of PhotoInfo)
  Private Property unselectedPhotos As New List(Of PhotoInfo)

#End Region

#Region "Events"
  Public Event requestClosePhotos(photosToClose As List(Of PhotoInfo))
  Public Event setSmartPolygonMode(isEnabled As Boolean)
  Public Event pushPolygon(coordinates As List(Of coordinate))
#End Region

#Region "Friend Delegates"
  Public Delegate Function requestPolygonCoordinatesDelegate() As List(Of coordinate)
  Public Delegate Function GetCoordinatesDelegate() As List(Of coordinate)

#End Region

#Region "Friend Variables"

  Public getCoordinates As requestPolygonCoordinatesDelegate()
  ''' <summary>
  ''' The owner must assign this before Save is used, because savePolygonAs calls it to fetch the
  ''' vertices to write.
  ''' </summary>
  Public getPolygonCoordinates As GetCoordinatesDelegate
#End Region

  Public Function selectionModeEnabled() As Boolean
    Return Me.useSelectionMode
  End Function

    ''' <summary>
    ''' An incomplete polygon replaces both lists with new empty ones and hides both action labels,
    ''' so the menu cannot act on stale results. Otherwise the given lists are stored without
    ''' copying, and each action label shows only for a non-empty list; for example, 5 selected and
    ''' 0 unselected shows only lblActions1.
    ''' </summary>
    Public Sub setSelectionResults(polygonIsCompleted As Boolean, selectedPhotos As List(Of PhotoInfo), unselectedPhotos As List(Of PhotoInfo))
    If polygonIsCompleted = False Then
      'Polygon needs at least 3 points
      Me.selectedPhotos = New List(Of PhotoInfo)
      Me.unselectedPhotos = New List(Of PhotoInfo)
      lblSelectedPhotos.Text = "Polygon incomplete. It need at least 3 points"
      lblUnselectedPhotos.Text = ""
            lblActions1.Visible = False
            lblActions2.Visible = False
            Return
    End If
    Me.selectedPhotos = selectedPhotos
    Me.unselectedPhotos = unselectedPhotos
    updateSelectionCount()
    lblActions1.Visible = (selectedPhotos.Count > 0)
        lblActions2.Visible = (unselectedPhotos.Count > 0)
    End Sub

    ''' <summary>
    ''' Reads the current counts, so calling it again after a list is cleared updates the label, for
    ''' example to "Selected photos: 0".
    ''' </summary>
    Private Sub updateSelectionCount()
    Me.lblSelectedPhotos.Text = String.Format("Selected photos: {0}", selectedPhotos.Count)
    Me.lblUnselectedPhotos.Text = String.Format("Unselected photos: {0}", unselectedPhotos.Count)
    End Sub

  ''' <summary>
  ''' Only the options group is refreshed here; the OK button's state is recomputed at the next
  ''' setPolygonCounterTo.
  ''' </summary>
  Public Sub selectionMode(isEnabled As Boolean)
    useSelectionMode = isEnabled
    setView()
  End Sub

  Public Sub setView()
    If useSelectionMode Then
      grpSelectionOptions.Visible = True
    Else
      grpSelectionOptions.Visible = False
    End If
  End Sub

  ''' <summary>
  ''' OK is enabled only outside selection mode and with 3 or more vertices. A count of 2 disables
  ''' it, and so does a count of 3 in selection mode, where results arrive through
  ''' setSelectionResults instead.
  ''' </summary>
  Private Sub checkOkButton()
    If useSelectionMode OrElse polygon_count < 3 Then
      cmdOk.Enabled = False
    Else
      cmdOk.Enabled = True
    End If
  End Sub

  ''' <summary>
  ''' Resetting the counter to 0 starts the form with OK disabled, and the instruction text depends
  ''' on the mode set before loading.
  ''' </summary>
  Private Sub frmPolygon_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Me.CancelButton = cmdCancel
    setPolygonCounterTo(0)
    setView()
    If selectionModeEnabled() Then
      lblInstructions.Text = "Double-click with the left mouse button on at least three" &
          " different locations on the map to define your selection polygon."
    Else
      lblInstructions.Text = "Double-click with the left mouse button on at least three" &
          " different locations on the map to define your selection polygon. Once the polygon is complete," &
      " click 'Search' to finish."
    End If
  End Sub

  Public Sub setPolygonCounterTo(counter As Integer)
    Me.polygon_count = counter
    lblCounter.Text = String.Format("Polygon with {0} coordinates", counter)
    checkOkButton()
  End Sub

#Region "Button actions"
  ''' <summary>
  ''' The reset is raised before closing so the owner can clear the drawn polygon; because Load
  ''' makes this the CancelButton, pressing Escape follows the same path.
  ''' </summary>
  Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
    RaiseEvent requestPolygonReset()
    Me.Close()
  End Sub

  Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
    RaiseEvent requestPolygonReset()
  End Sub


  ''' <summary>
  ''' OK does not close the form; it only asks the owner to evaluate the polygon.
  ''' </summary>
  Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
    RaiseEvent checkPolygon()
  End Sub

  Private Sub frmPolygon_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave
    RaiseEvent passFocusToMainForm()
  End Sub

#End Region

#Region "lblActions_MouseDown"
    ''' <summary>
    ''' Each label stores its own list in the shared menu's Tag before opening the menu at the click
    ''' point, so every menu item acts on the list of the label last clicked.
    ''' </summary>
    Private Sub lblActions1_MouseDown(sender As Object, e As MouseEventArgs) Handles lblActions1.MouseDown
        If e.Button = MouseButtons.Left Then
            conSelectionOptions.Tag = selectedPhotos
            conSelectionOptions.Show(Me.lblActions1, e.Location)
        End If
    End Sub

    Private Sub lblActions2_MouseDown(sender As Object, e As MouseEventArgs) Handles lblActions2.MouseDown
    If e.Button = MouseButtons.Left Then
      conSelectionOptions.Tag = unselectedPhotos
      conSelectionOptions.Show(Me.lblActions2, e.Location)
    End If
  End Sub

    ''' <summary>
    ''' Wraps whatever list the Tag currently holds in a new Exporter for one export action.
    ''' </summary>
    Private Function getEngine() As Exporter
        Dim photoInfoList = CType(conSelectionOptions.Tag, List(Of PhotoInfo))
        Dim engine As New Exporter(photoInfoList)
        Return engine
    End Function
#End Region

#Region "Selection Menu Strip"
  ''' <summary>
  ''' The owner receives the full list first, and only afterwards is it cleared; because the Tag
  ''' shares the field's list, the matching count label drops to 0.
  ''' </summary>
  Private Sub ClosePhotosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuClosePhotos.Click
    Dim results = CType(conSelectionOptions.Tag, List(Of PhotoInfo))
    RaiseEvent requestClosePhotos(results)
    results.Clear()
      updateSelectionCount()
  End Sub

  Private Sub mnuExportToCSV_Click(sender As Object, e As EventArgs) Handles mnuExportToCSV.Click
    Dim export As Exporter = getEngine()
    export.doExport(Exporter.ExportType.EXPORT_CSV)
  End Sub

  Private Sub mnuCopyToClipboard_Click(sender As Object, e As EventArgs) Handles mnuCopyToClipboard.Click
    Dim export As Exporter = getEngine()
    export.doExport(Exporter.ExportType.COPY_CSV)
  End Sub

  Private Sub mnuExportKML_Click(sender As Object, e As EventArgs) Handles mnuExportKML.Click
    Dim export As Exporter = getEngine()
    export.doExport(Exporter.ExportType.EXPORT_KML)
  End Sub

  Private Sub mnuExportKMZ_Click(sender As Object, e As EventArgs) Handles mnuExportKMZ.Click
    Dim export As Exporter = getEngine()
    export.doExport(Exporter.ExportType.EXPORT_KMZ)
  End Sub

  Private Sub mnuGPX_Click(sender As Object, e As EventArgs) Handles mnuGPX.Click
    Dim export As Exporter = getEngine()
    export.doExport(Exporter.ExportType.EXPORT_GPX)
  End Sub

  Private Sub mnuHTML_Click(sender As Object, e As EventArgs) Handles mnuHTML.Click
    Dim export As Exporter = getEngine()
    export.doExport(Exporter.ExportType.EXPORT_HTML)
  End Sub

  ''' <summary>
  ''' Copying runs only when the exporter reports loaded photos and the folder dialog is not
  ''' cancelled. The prompt to open the folder appears only if the copy dialog returned OK and some
  ''' files were copied; its default is the third button, and only Yes opens the folder.
  ''' </summary>
  Private Sub mnuFolder_Click(sender As Object, e As EventArgs) Handles mnuFolder.Click
    Dim export As Exporter = getEngine()
    If export.loadedList IsNot Nothing AndAlso export.loadedList.Count > 0 Then
      With dlgFolder
        .Description = "Select a folder you want to copy the loaded photos to"
        .ShowNewFolderButton = True
        If .ShowDialog <> Windows.Forms.DialogResult.Cancel Then
          Using fCopyFiles As New frmCopyFiles
          fCopyFiles.fileList = export.loadedList
          fCopyFiles.destFolder = .SelectedPath
            If fCopyFiles.ShowDialog = Windows.Forms.DialogResult.OK And fCopyFiles.someFilesCopied AndAlso
                MsgBox("Do you want to open the folder with the " +
                              "copied files in Windows Explorer?",
                              MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton3,
                              "Open folder?") = MsgBoxResult.Yes Then
                Tools.openWithDefaultProgram(.SelectedPath, False)
            End If
          End Using
        End If
      End With
    Else
        MsgBox("there are currently no photos loaded", MsgBoxStyle.Information, "No photos to copy")
    End If
  End Sub


  ''' <summary>
  ''' Opens the tagged list in a modal batch window, which is disposed when it closes.
  ''' </summary>
  Private Sub mnuOpenWithBatchExtractor_Click(sender As Object, e As EventArgs) Handles mnuOpenWithBatchExtractor.Click
    Dim selectedPoints = CType(conSelectionOptions.Tag, List(Of PhotoInfo))
    Using fBatch As New frmBatchExtractor(selectedPoints)
      fBatch.ShowDialog()
    End Using
  End Sub
#End Region


  ''' <summary>
  ''' Forwards the checkbox state to the owner only after the form has been shown.
  ''' </summary>
  Private Sub chkUseSmartPolygonMode_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseSmartPolygonMode.CheckedChanged
    If formIsShown Then
      RaiseEvent setSmartPolygonMode(chkUseSmartPolygonMode.Checked)
    End If
  End Sub

  Private Sub frmPolygon_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    formIsShown = True
  End Sub

  ''' <summary>
  ''' Shows the tagged photos modally in the full-screen viewer, which is disposed when it closes.
  ''' </summary>
  Private Sub mnuOpenWithPhotoViewer_Click(sender As Object, e As EventArgs) Handles mnuOpenWithPhotoViewer.Click
    Dim selectedPoints = CType(conSelectionOptions.Tag, List(Of PhotoInfo))
    Using fFull As New frmFullScreenViewer(selectedPoints)
      fFull.ShowDialog()
    End Using
  End Sub

    ''' <summary>
    ''' The file menu opens at the mouse position on the button.
    ''' </summary>
    Private Sub cmdFile_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdFile.MouseDown
        conFile.Show(Me.cmdFile, e.Location)
    End Sub

    Private Sub mnuLoad_Click(sender As Object, e As EventArgs) Handles mnuLoad.Click
        With dlgOpen
            .FileName = "*.polygon"
            .Filter = "(PGE Polygon Files)|*.polygon"
            If .ShowDialog = DialogResult.OK Then
                loadPolygon(.FileName)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Each line must be exactly two numbers separated by ";", latitude first; for example,
    ''' "52.1;4.3" becomes coordinate(52.1, 4.3). A blank line splits into one item and counts as a
    ''' format error. The first bad line throws, the message is shown, and pushPolygon is still
    ''' raised with the points read before it: three good lines followed by a bad one push 3 points,
    ''' and an empty file pushes an empty list.
    ''' </summary>
    Private Sub loadPolygon(filename As String)
        Dim coordinates As New List(Of coordinate)

        Try
            Using reader As New StreamReader(filename)
                While Not reader.EndOfStream
                    Dim items() As String = reader.ReadLine.Split(";"c)
                    If items.Length = 2 Then
                        Dim latitude, longitude As Double
                        If Double.TryParse(items(0), NumberStyles.Number, CultureInfo.InvariantCulture, latitude) AndAlso
                            Double.TryParse(items(1), NumberStyles.Number, CultureInfo.InvariantCulture, longitude) Then

                            coordinates.Add(New coordinate(latitude, longitude))
                        Else
                            Throw New Exception("The file contains some invalid latitude or longitude data.")
                        End If
                    Else
                        Throw New Exception("The file does not have the correct format. Each line must contain exactly two decimal values separated by a semicolon.")
                    End If
                End While
            End Using
        Catch ex As Exception
            Tools.showMessage(String.Format("An error occurred while reading the polygon file: {0}", ex.Message))
        End Try
        RaiseEvent pushPolygon(coordinates)
    End Sub

    ''' <summary>
    ''' Writes the same format that loadPolygon reads, using the invariant culture so the file
    ''' reloads the same way under any locale. Errors while opening or writing are shown to the user
    ''' rather than thrown.
    ''' </summary>
    Private Sub savePolygonAs(filename As String)
        Dim points As List(Of coordinate) = getPolygonCoordinates()
      Try
            Using writer As New StreamWriter(filename)

                For Each point In points
                    writer.WriteLine(String.Format(CultureInfo.InvariantCulture, "{0};{1}", point.latitude, point.longitude))
                Next
            End Using
        Catch ex As Exception
            Tools.showMessage(String.Format("An error occured while writing the polygon file: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' The save dialog asks for confirmation before replacing an existing file.
    ''' </summary>
    Private Sub mnuSave_Click(sender As Object, e As EventArgs) Handles mnuSave.Click
        With dlgSave
            .FileName = "*.polygon"
            .Filter = "(PGE Polygon Files)|*.polygon"
            .OverwritePrompt = True
            If .ShowDialog = DialogResult.OK Then
                savePolygonAs(.FileName)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enabling is decided each time the menu opens, so Save is offered only for a polygon with at
    ''' least 3 vertices.
    ''' </summary>
    Private Sub conFile_Opening(sender As Object, e As CancelEventArgs) Handles conFile.Opening
        mnuSave.Enabled = polygon_count >= 3
    End Sub

End Class
