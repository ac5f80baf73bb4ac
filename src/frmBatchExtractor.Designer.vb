<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchExtractor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchExtractor))
        Me.chkReadSubFolders = New System.Windows.Forms.CheckBox()
        Me.cmdRenamer = New System.Windows.Forms.Button()
        Me.cmdShowOnMap = New System.Windows.Forms.Button()
        Me.cmdLoadMap = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdExportData = New System.Windows.Forms.Button()
        Me.cmdSelect = New System.Windows.Forms.Button()
        Me.lstResults = New System.Windows.Forms.ListView()
        Me.dlgFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.statusstrip = New System.Windows.Forms.StatusStrip()
        Me.lblAction = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.mnuExportMethods = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmdExportClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdExportCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdExportGoogleEarth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportKMZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdExportHTML = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdExportToGPX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdSaveMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdExportMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.conClosePhoto = New System.Windows.Forms.ToolStripMenuItem()
        Me.conOpenMainScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenPhotoFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenGpx = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocateInExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.conShowExif = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseAllOpenFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeletePhotosWithCoordinates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeletePhotosWithoutCoordinates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowFullPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowStatistics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowListOfFolders = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyVisiblePaths = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyVisibleFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextMultiSelection = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopySelectedFilenames = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseSelectedPhotos = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdFullScreenViewer = New System.Windows.Forms.Button()
        Me.mnuShowProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.statusstrip.SuspendLayout()
        Me.mnuExportMethods.SuspendLayout()
        Me.mnuContext.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.mnuContextMultiSelection.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkReadSubFolders
        '
        Me.chkReadSubFolders.AutoSize = True
        Me.chkReadSubFolders.Location = New System.Drawing.Point(5, 46)
        Me.chkReadSubFolders.Name = "chkReadSubFolders"
        Me.chkReadSubFolders.Size = New System.Drawing.Size(112, 17)
        Me.chkReadSubFolders.TabIndex = 13
        Me.chkReadSubFolders.Text = "Include subfolders"
        Me.chkReadSubFolders.UseVisualStyleBackColor = True
        '
        'cmdRenamer
        '
        Me.cmdRenamer.Location = New System.Drawing.Point(293, 3)
        Me.cmdRenamer.Name = "cmdRenamer"
        Me.cmdRenamer.Size = New System.Drawing.Size(90, 37)
        Me.cmdRenamer.TabIndex = 12
        Me.cmdRenamer.Text = "Rename Tool"
        Me.cmdRenamer.UseVisualStyleBackColor = True
        '
        'cmdShowOnMap
        '
        Me.cmdShowOnMap.Location = New System.Drawing.Point(485, 3)
        Me.cmdShowOnMap.Name = "cmdShowOnMap"
        Me.cmdShowOnMap.Size = New System.Drawing.Size(90, 37)
        Me.cmdShowOnMap.TabIndex = 4
        Me.cmdShowOnMap.Text = "Show On Map"
        Me.cmdShowOnMap.UseVisualStyleBackColor = True
        '
        'cmdLoadMap
        '
        Me.cmdLoadMap.Location = New System.Drawing.Point(101, 3)
        Me.cmdLoadMap.Name = "cmdLoadMap"
        Me.cmdLoadMap.Size = New System.Drawing.Size(90, 37)
        Me.cmdLoadMap.TabIndex = 2
        Me.cmdLoadMap.Text = "Load Map File"
        Me.cmdLoadMap.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.Location = New System.Drawing.Point(607, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(90, 37)
        Me.cmdExit.TabIndex = 6
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdExportData
        '
        Me.cmdExportData.Location = New System.Drawing.Point(197, 3)
        Me.cmdExportData.Name = "cmdExportData"
        Me.cmdExportData.Size = New System.Drawing.Size(90, 37)
        Me.cmdExportData.TabIndex = 3
        Me.cmdExportData.Text = "Export Data"
        Me.cmdExportData.UseVisualStyleBackColor = True
        '
        'cmdSelect
        '
        Me.cmdSelect.Location = New System.Drawing.Point(5, 3)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(90, 37)
        Me.cmdSelect.TabIndex = 1
        Me.cmdSelect.Text = "Read Folder"
        Me.cmdSelect.UseVisualStyleBackColor = True
        '
        'lstResults
        '
        Me.lstResults.AllowDrop = True
        Me.lstResults.CausesValidation = False
        Me.lstResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstResults.FullRowSelect = True
        Me.lstResults.HideSelection = False
        Me.lstResults.Location = New System.Drawing.Point(3, 3)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(706, 185)
        Me.lstResults.TabIndex = 0
        Me.lstResults.UseCompatibleStateImageBehavior = False
        '
        'dlgFolder
        '
        '
        'statusstrip
        '
        Me.statusstrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblAction})
        Me.statusstrip.Location = New System.Drawing.Point(0, 285)
        Me.statusstrip.Name = "statusstrip"
        Me.statusstrip.Size = New System.Drawing.Size(712, 22)
        Me.statusstrip.TabIndex = 1
        Me.statusstrip.Text = "StatusStrip1"
        '
        'lblAction
        '
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(56, 17)
        Me.lblAction.Text = "#Action#"
        '
        'mnuExportMethods
        '
        Me.mnuExportMethods.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdExportClipboard, Me.cmdExportCSV, Me.cmdExportGoogleEarth, Me.mnuExportKMZ, Me.cmdExportHTML, Me.cmdExportToGPX, Me.ToolStripSeparator1, Me.cmdSaveMap, Me.ToolStripSeparator4, Me.cmdExportMain})
        Me.mnuExportMethods.Name = "mnuExportMethods"
        Me.mnuExportMethods.Size = New System.Drawing.Size(283, 192)
        '
        'cmdExportClipboard
        '
        Me.cmdExportClipboard.Image = CType(resources.GetObject("cmdExportClipboard.Image"), System.Drawing.Image)
        Me.cmdExportClipboard.Name = "cmdExportClipboard"
        Me.cmdExportClipboard.Size = New System.Drawing.Size(282, 22)
        Me.cmdExportClipboard.Text = "Copy as CSV data to clipboard"
        '
        'cmdExportCSV
        '
        Me.cmdExportCSV.Image = CType(resources.GetObject("cmdExportCSV.Image"), System.Drawing.Image)
        Me.cmdExportCSV.Name = "cmdExportCSV"
        Me.cmdExportCSV.Size = New System.Drawing.Size(282, 22)
        Me.cmdExportCSV.Text = "Export to CSV File"
        '
        'cmdExportGoogleEarth
        '
        Me.cmdExportGoogleEarth.Image = CType(resources.GetObject("cmdExportGoogleEarth.Image"), System.Drawing.Image)
        Me.cmdExportGoogleEarth.Name = "cmdExportGoogleEarth"
        Me.cmdExportGoogleEarth.Size = New System.Drawing.Size(282, 22)
        Me.cmdExportGoogleEarth.Text = "Export to Google Earth KML File"
        '
        'mnuExportKMZ
        '
        Me.mnuExportKMZ.Image = CType(resources.GetObject("mnuExportKMZ.Image"), System.Drawing.Image)
        Me.mnuExportKMZ.Name = "mnuExportKMZ"
        Me.mnuExportKMZ.Size = New System.Drawing.Size(282, 22)
        Me.mnuExportKMZ.Text = "Export to Google Earth KMZ File"
        '
        'cmdExportHTML
        '
        Me.cmdExportHTML.Image = CType(resources.GetObject("cmdExportHTML.Image"), System.Drawing.Image)
        Me.cmdExportHTML.Name = "cmdExportHTML"
        Me.cmdExportHTML.Size = New System.Drawing.Size(282, 22)
        Me.cmdExportHTML.Text = "Export to HTML File"
        '
        'cmdExportToGPX
        '
        Me.cmdExportToGPX.Image = CType(resources.GetObject("cmdExportToGPX.Image"), System.Drawing.Image)
        Me.cmdExportToGPX.Name = "cmdExportToGPX"
        Me.cmdExportToGPX.Size = New System.Drawing.Size(282, 22)
        Me.cmdExportToGPX.Text = "Export to GPX File"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(279, 6)
        '
        'cmdSaveMap
        '
        Me.cmdSaveMap.Name = "cmdSaveMap"
        Me.cmdSaveMap.Size = New System.Drawing.Size(282, 22)
        Me.cmdSaveMap.Text = "Save As Map File"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(279, 6)
        '
        'cmdExportMain
        '
        Me.cmdExportMain.Name = "cmdExportMain"
        Me.cmdExportMain.Size = New System.Drawing.Size(282, 22)
        Me.cmdExportMain.Text = "Show in Photo GPS Extract Main Screen"
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.conClosePhoto, Me.conOpenMainScreen, Me.ToolStripSeparator2, Me.mnuOpenPhotoFile, Me.mnuOpenGpx, Me.mnuLocateInExplorer, Me.ToolStripSeparator3, Me.conShowExif, Me.mnuShowProperties})
        Me.mnuContext.Name = "ContextMenuStrip1"
        Me.mnuContext.Size = New System.Drawing.Size(221, 192)
        '
        'conClosePhoto
        '
        Me.conClosePhoto.Name = "conClosePhoto"
        Me.conClosePhoto.Size = New System.Drawing.Size(220, 22)
        Me.conClosePhoto.Text = "Remove From List"
        '
        'conOpenMainScreen
        '
        Me.conOpenMainScreen.Enabled = False
        Me.conOpenMainScreen.Name = "conOpenMainScreen"
        Me.conOpenMainScreen.Size = New System.Drawing.Size(220, 22)
        Me.conOpenMainScreen.Text = "Locate in Main Screen"
        Me.conOpenMainScreen.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(217, 6)
        '
        'mnuOpenPhotoFile
        '
        Me.mnuOpenPhotoFile.Name = "mnuOpenPhotoFile"
        Me.mnuOpenPhotoFile.Size = New System.Drawing.Size(220, 22)
        Me.mnuOpenPhotoFile.Text = "Open Photo File"
        '
        'mnuOpenGpx
        '
        Me.mnuOpenGpx.Name = "mnuOpenGpx"
        Me.mnuOpenGpx.Size = New System.Drawing.Size(220, 22)
        Me.mnuOpenGpx.Text = "Open GPX File"
        '
        'mnuLocateInExplorer
        '
        Me.mnuLocateInExplorer.Name = "mnuLocateInExplorer"
        Me.mnuLocateInExplorer.Size = New System.Drawing.Size(220, 22)
        Me.mnuLocateInExplorer.Text = "&Locate in Windows Explorer"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(217, 6)
        '
        'conShowExif
        '
        Me.conShowExif.Name = "conShowExif"
        Me.conShowExif.Size = New System.Drawing.Size(220, 22)
        Me.conShowExif.Text = "Show Exif"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.ViewToolStripMenuItem, Me.ToolsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(712, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCloseAllOpenFiles, Me.ToolStripSeparator5, Me.ToolStripMenuItem2, Me.ToolStripSeparator7, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuCloseAllOpenFiles
        '
        Me.mnuCloseAllOpenFiles.Name = "mnuCloseAllOpenFiles"
        Me.mnuCloseAllOpenFiles.ShortcutKeyDisplayString = "Ctrl+Shift+L"
        Me.mnuCloseAllOpenFiles.Size = New System.Drawing.Size(194, 22)
        Me.mnuCloseAllOpenFiles.Text = "Clear List"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(191, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDeletePhotosWithCoordinates, Me.mnuDeletePhotosWithoutCoordinates})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem2.Text = "Selective clear list"
        '
        'mnuDeletePhotosWithCoordinates
        '
        Me.mnuDeletePhotosWithCoordinates.Name = "mnuDeletePhotosWithCoordinates"
        Me.mnuDeletePhotosWithCoordinates.Size = New System.Drawing.Size(250, 22)
        Me.mnuDeletePhotosWithCoordinates.Text = "Clear photos with coordinates"
        '
        'mnuDeletePhotosWithoutCoordinates
        '
        Me.mnuDeletePhotosWithoutCoordinates.Name = "mnuDeletePhotosWithoutCoordinates"
        Me.mnuDeletePhotosWithoutCoordinates.Size = New System.Drawing.Size(250, 22)
        Me.mnuDeletePhotosWithoutCoordinates.Text = "Clear photos without coordinates"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(191, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeyDisplayString = "Esc"
        Me.mnuExit.Size = New System.Drawing.Size(194, 22)
        Me.mnuExit.Text = "Exit"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowFullPath, Me.ToolStripSeparator6, Me.mnuShowStatistics, Me.mnuShowListOfFolders})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'mnuShowFullPath
        '
        Me.mnuShowFullPath.Name = "mnuShowFullPath"
        Me.mnuShowFullPath.Size = New System.Drawing.Size(155, 22)
        Me.mnuShowFullPath.Text = "Show full path"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(152, 6)
        '
        'mnuShowStatistics
        '
        Me.mnuShowStatistics.Name = "mnuShowStatistics"
        Me.mnuShowStatistics.Size = New System.Drawing.Size(155, 22)
        Me.mnuShowStatistics.Text = "Photo Statistics"
        '
        'mnuShowListOfFolders
        '
        Me.mnuShowListOfFolders.Image = CType(resources.GetObject("mnuShowListOfFolders.Image"), System.Drawing.Image)
        Me.mnuShowListOfFolders.Name = "mnuShowListOfFolders"
        Me.mnuShowListOfFolders.Size = New System.Drawing.Size(155, 22)
        Me.mnuShowListOfFolders.Text = "List of Folders"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyVisiblePaths, Me.mnuCopyVisibleFiles})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'mnuCopyVisiblePaths
        '
        Me.mnuCopyVisiblePaths.Name = "mnuCopyVisiblePaths"
        Me.mnuCopyVisiblePaths.Size = New System.Drawing.Size(211, 22)
        Me.mnuCopyVisiblePaths.Text = "Copy list with path names"
        '
        'mnuCopyVisibleFiles
        '
        Me.mnuCopyVisibleFiles.Name = "mnuCopyVisibleFiles"
        Me.mnuCopyVisibleFiles.Size = New System.Drawing.Size(211, 22)
        Me.mnuCopyVisibleFiles.Text = "Copy list with file names"
        '
        'mnuContextMultiSelection
        '
        Me.mnuContextMultiSelection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopySelectedFilenames, Me.mnuDelete, Me.mnuCloseSelectedPhotos})
        Me.mnuContextMultiSelection.Name = "mnuContextMultiSelection"
        Me.mnuContextMultiSelection.Size = New System.Drawing.Size(224, 70)
        '
        'mnuCopySelectedFilenames
        '
        Me.mnuCopySelectedFilenames.Image = CType(resources.GetObject("mnuCopySelectedFilenames.Image"), System.Drawing.Image)
        Me.mnuCopySelectedFilenames.Name = "mnuCopySelectedFilenames"
        Me.mnuCopySelectedFilenames.Size = New System.Drawing.Size(223, 22)
        Me.mnuCopySelectedFilenames.Text = "copy filenames"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(223, 22)
        Me.mnuDelete.Text = "&Delete"
        '
        'mnuCloseSelectedPhotos
        '
        Me.mnuCloseSelectedPhotos.Name = "mnuCloseSelectedPhotos"
        Me.mnuCloseSelectedPhotos.Size = New System.Drawing.Size(223, 22)
        Me.mnuCloseSelectedPhotos.Text = "Close Photos in main screen"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lstResults, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 24)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(712, 261)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdFullScreenViewer)
        Me.Panel1.Controls.Add(Me.chkReadSubFolders)
        Me.Panel1.Controls.Add(Me.cmdExit)
        Me.Panel1.Controls.Add(Me.cmdRenamer)
        Me.Panel1.Controls.Add(Me.cmdSelect)
        Me.Panel1.Controls.Add(Me.cmdShowOnMap)
        Me.Panel1.Controls.Add(Me.cmdExportData)
        Me.Panel1.Controls.Add(Me.cmdLoadMap)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 194)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(706, 64)
        Me.Panel1.TabIndex = 0
        '
        'cmdFullScreenViewer
        '
        Me.cmdFullScreenViewer.Location = New System.Drawing.Point(389, 3)
        Me.cmdFullScreenViewer.Name = "cmdFullScreenViewer"
        Me.cmdFullScreenViewer.Size = New System.Drawing.Size(90, 37)
        Me.cmdFullScreenViewer.TabIndex = 14
        Me.cmdFullScreenViewer.Text = "Image Viewer"
        Me.cmdFullScreenViewer.UseVisualStyleBackColor = True
        '
        'mnuShowProperties
        '
        Me.mnuShowProperties.Name = "mnuShowProperties"
        Me.mnuShowProperties.Size = New System.Drawing.Size(220, 22)
        Me.mnuShowProperties.Text = "Show Photo Properties"
        '
        'frmBatchExtractor
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdExit
        Me.ClientSize = New System.Drawing.Size(712, 307)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.statusstrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(728, 250)
        Me.Name = "frmBatchExtractor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Batch GPS Extractor"
        Me.statusstrip.ResumeLayout(False)
        Me.statusstrip.PerformLayout()
        Me.mnuExportMethods.ResumeLayout(False)
        Me.mnuContext.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.mnuContextMultiSelection.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstResults As System.Windows.Forms.ListView
    Friend WithEvents cmdSelect As System.Windows.Forms.Button
    Friend WithEvents dlgFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdExportData As System.Windows.Forms.Button
    Friend WithEvents statusstrip As System.Windows.Forms.StatusStrip
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuExportMethods As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmdExportCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdExportClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdExportGoogleEarth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdExportMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblAction As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdExportToGPX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdExportHTML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents conClosePhoto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents conOpenMainScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents conShowExif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdSaveMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdLoadMap As System.Windows.Forms.Button
    Friend WithEvents cmdShowOnMap As System.Windows.Forms.Button
    Friend WithEvents mnuExportKMZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdRenamer As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseAllOpenFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContextMultiSelection As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopySelectedFilenames As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeletePhotosWithCoordinates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeletePhotosWithoutCoordinates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkReadSubFolders As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowFullPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyVisiblePaths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyVisibleFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenPhotoFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLocateInExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowStatistics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdFullScreenViewer As System.Windows.Forms.Button
    Friend WithEvents mnuCloseSelectedPhotos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowListOfFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenGpx As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowProperties As System.Windows.Forms.ToolStripMenuItem

End Class
