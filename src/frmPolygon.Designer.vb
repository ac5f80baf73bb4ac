<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolygon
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPolygon))
    Me.lblInstructions = New System.Windows.Forms.Label()
    Me.cmdOk = New System.Windows.Forms.Button()
    Me.cmdReset = New System.Windows.Forms.Button()
    Me.cmdCancel = New System.Windows.Forms.Button()
    Me.lblCounter = New System.Windows.Forms.Label()
    Me.grpSelectionOptions = New System.Windows.Forms.GroupBox()
    Me.lblActions2 = New System.Windows.Forms.LinkLabel()
    Me.lblActions1 = New System.Windows.Forms.LinkLabel()
    Me.lblUnselectedPhotos = New System.Windows.Forms.Label()
    Me.lblSelectedPhotos = New System.Windows.Forms.Label()
    Me.conSelectionOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.mnuClosePhotos = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuExportToCSV = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuCopyToClipboard = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuExportKML = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuExportKMZ = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuGPX = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuHTML = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuFolder = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuOpenWithBatchExtractor = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuOpenWithPhotoViewer = New System.Windows.Forms.ToolStripMenuItem()
    Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
    Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
    Me.dlgFolder = New System.Windows.Forms.FolderBrowserDialog()
    Me.chkUseSmartPolygonMode = New System.Windows.Forms.CheckBox()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.cmdFile = New System.Windows.Forms.Button()
    Me.conFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.mnuLoad = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
    Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
    Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
    Me.grpSelectionOptions.SuspendLayout()
    Me.conSelectionOptions.SuspendLayout()
    Me.StatusStrip1.SuspendLayout()
    Me.conFile.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblInstructions
    '
    Me.lblInstructions.Location = New System.Drawing.Point(12, 18)
    Me.lblInstructions.Name = "lblInstructions"
    Me.lblInstructions.Size = New System.Drawing.Size(360, 40)
    Me.lblInstructions.TabIndex = 0
    Me.lblInstructions.Text = "Double-click with the left mouse button on at least three different locations on " &
    "the map to define your selection polygon. Once the polygon is complete, click 'Se" &
    "arch' to finish."
    '
    'cmdOk
    '
    Me.cmdOk.Location = New System.Drawing.Point(297, 250)
    Me.cmdOk.Name = "cmdOk"
    Me.cmdOk.Size = New System.Drawing.Size(75, 23)
    Me.cmdOk.TabIndex = 1
    Me.cmdOk.Text = "&Search"
    Me.cmdOk.UseVisualStyleBackColor = True
    '
    'cmdReset
    '
    Me.cmdReset.Location = New System.Drawing.Point(216, 250)
    Me.cmdReset.Name = "cmdReset"
    Me.cmdReset.Size = New System.Drawing.Size(75, 23)
    Me.cmdReset.TabIndex = 2
    Me.cmdReset.Text = "&Reset"
    Me.cmdReset.UseVisualStyleBackColor = True
    '
    'cmdCancel
    '
    Me.cmdCancel.Location = New System.Drawing.Point(135, 250)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
    Me.cmdCancel.TabIndex = 3
    Me.cmdCancel.Text = "&Cancel"
    Me.cmdCancel.UseVisualStyleBackColor = True
    '
    'lblCounter
    '
    Me.lblCounter.AutoSize = True
    Me.lblCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCounter.Location = New System.Drawing.Point(12, 77)
    Me.lblCounter.Name = "lblCounter"
    Me.lblCounter.Size = New System.Drawing.Size(45, 13)
    Me.lblCounter.TabIndex = 4
    Me.lblCounter.Text = "Label2"
    '
    'grpSelectionOptions
    '
    Me.grpSelectionOptions.Controls.Add(Me.lblActions2)
    Me.grpSelectionOptions.Controls.Add(Me.lblActions1)
    Me.grpSelectionOptions.Controls.Add(Me.lblUnselectedPhotos)
    Me.grpSelectionOptions.Controls.Add(Me.lblSelectedPhotos)
    Me.grpSelectionOptions.Location = New System.Drawing.Point(15, 117)
    Me.grpSelectionOptions.Name = "grpSelectionOptions"
    Me.grpSelectionOptions.Size = New System.Drawing.Size(360, 89)
    Me.grpSelectionOptions.TabIndex = 6
    Me.grpSelectionOptions.TabStop = False
    Me.grpSelectionOptions.Text = "Polygon Selection"
    '
    'lblActions2
    '
    Me.lblActions2.AutoSize = True
    Me.lblActions2.Location = New System.Drawing.Point(198, 56)
    Me.lblActions2.Name = "lblActions2"
    Me.lblActions2.Size = New System.Drawing.Size(54, 13)
    Me.lblActions2.TabIndex = 3
    Me.lblActions2.TabStop = True
    Me.lblActions2.Text = "Actions ..."
    '
    'lblActions1
    '
    Me.lblActions1.AutoSize = True
    Me.lblActions1.Location = New System.Drawing.Point(198, 32)
    Me.lblActions1.Name = "lblActions1"
    Me.lblActions1.Size = New System.Drawing.Size(54, 13)
    Me.lblActions1.TabIndex = 2
    Me.lblActions1.TabStop = True
    Me.lblActions1.Text = "Actions ..."
    '
    'lblUnselectedPhotos
    '
    Me.lblUnselectedPhotos.AutoSize = True
    Me.lblUnselectedPhotos.Location = New System.Drawing.Point(19, 56)
    Me.lblUnselectedPhotos.Name = "lblUnselectedPhotos"
    Me.lblUnselectedPhotos.Size = New System.Drawing.Size(109, 13)
    Me.lblUnselectedPhotos.TabIndex = 1
    Me.lblUnselectedPhotos.Text = "Unselected photos: #"
    '
    'lblSelectedPhotos
    '
    Me.lblSelectedPhotos.AutoSize = True
    Me.lblSelectedPhotos.Location = New System.Drawing.Point(19, 32)
    Me.lblSelectedPhotos.Name = "lblSelectedPhotos"
    Me.lblSelectedPhotos.Size = New System.Drawing.Size(97, 13)
    Me.lblSelectedPhotos.TabIndex = 0
    Me.lblSelectedPhotos.Text = "Selected photos: #"
    '
    'conSelectionOptions
    '
    Me.conSelectionOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClosePhotos, Me.ToolStripSeparator1, Me.mnuExportToCSV, Me.mnuCopyToClipboard, Me.mnuExportKML, Me.mnuExportKMZ, Me.mnuGPX, Me.mnuHTML, Me.ToolStripSeparator2, Me.mnuFolder, Me.ToolStripSeparator3, Me.mnuOpenWithBatchExtractor, Me.mnuOpenWithPhotoViewer})
    Me.conSelectionOptions.Name = "conSelectionOptions"
    Me.conSelectionOptions.Size = New System.Drawing.Size(243, 242)
    '
    'mnuClosePhotos
    '
    Me.mnuClosePhotos.Image = My.Resources.Resources.Close
    Me.mnuClosePhotos.Name = "mnuClosePhotos"
    Me.mnuClosePhotos.Size = New System.Drawing.Size(242, 22)
    Me.mnuClosePhotos.Text = "Close Photos"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(239, 6)
    '
    'mnuExportToCSV
    '
    Me.mnuExportToCSV.Image = My.Resources.Resources.csv
    Me.mnuExportToCSV.Name = "mnuExportToCSV"
    Me.mnuExportToCSV.Size = New System.Drawing.Size(242, 22)
    Me.mnuExportToCSV.Text = "Export to CSV File"
    '
    'mnuCopyToClipboard
    '
    Me.mnuCopyToClipboard.Image = My.Resources.Resources.Copy
    Me.mnuCopyToClipboard.Name = "mnuCopyToClipboard"
    Me.mnuCopyToClipboard.Size = New System.Drawing.Size(242, 22)
    Me.mnuCopyToClipboard.Text = "Copy as CSV data to clipboard"
    '
    'mnuExportKML
    '
    Me.mnuExportKML.Image = My.Resources.Resources.kml
    Me.mnuExportKML.Name = "mnuExportKML"
    Me.mnuExportKML.Size = New System.Drawing.Size(242, 22)
    Me.mnuExportKML.Text = "Export to Google Earth KML File"
    '
    'mnuExportKMZ
    '
    Me.mnuExportKMZ.Image = My.Resources.Resources.kmz
    Me.mnuExportKMZ.Name = "mnuExportKMZ"
    Me.mnuExportKMZ.Size = New System.Drawing.Size(242, 22)
    Me.mnuExportKMZ.Text = "Export to Google Earth KMZ File"
    '
    'mnuGPX
    '
    Me.mnuGPX.Image = CType(resources.GetObject("mnuGPX.Image"), System.Drawing.Image)
    Me.mnuGPX.Name = "mnuGPX"
    Me.mnuGPX.Size = New System.Drawing.Size(242, 22)
    Me.mnuGPX.Text = "Export to GPX File"
    '
    'mnuHTML
    '
    Me.mnuHTML.Image = CType(resources.GetObject("mnuHTML.Image"), System.Drawing.Image)
    Me.mnuHTML.Name = "mnuHTML"
    Me.mnuHTML.Size = New System.Drawing.Size(242, 22)
    Me.mnuHTML.Text = "Export to HTML page"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(239, 6)
    '
    'mnuFolder
    '
    Me.mnuFolder.Name = "mnuFolder"
    Me.mnuFolder.Size = New System.Drawing.Size(242, 22)
    Me.mnuFolder.Text = "Copy to a folder"
    '
    'ToolStripSeparator3
    '
    Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
    Me.ToolStripSeparator3.Size = New System.Drawing.Size(239, 6)
    '
    'mnuOpenWithBatchExtractor
    '
    Me.mnuOpenWithBatchExtractor.Image = My.Resources.Resources.batch_processing2
    Me.mnuOpenWithBatchExtractor.Name = "mnuOpenWithBatchExtractor"
    Me.mnuOpenWithBatchExtractor.Size = New System.Drawing.Size(242, 22)
    Me.mnuOpenWithBatchExtractor.Text = "Open with Batch Extractor"
    '
    'mnuOpenWithPhotoViewer
    '
    Me.mnuOpenWithPhotoViewer.Image = CType(resources.GetObject("mnuOpenWithPhotoViewer.Image"), System.Drawing.Image)
    Me.mnuOpenWithPhotoViewer.Name = "mnuOpenWithPhotoViewer"
    Me.mnuOpenWithPhotoViewer.Size = New System.Drawing.Size(242, 22)
    Me.mnuOpenWithPhotoViewer.Text = "Open With Photo Viewer"
    '
    'StatusStrip1
    '
    Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
    Me.StatusStrip1.Location = New System.Drawing.Point(0, 286)
    Me.StatusStrip1.Name = "StatusStrip1"
    Me.StatusStrip1.Size = New System.Drawing.Size(385, 22)
    Me.StatusStrip1.TabIndex = 7
    Me.StatusStrip1.Text = "StatusStrip1"
    '
    'ToolStripStatusLabel1
    '
    Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
    Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(285, 17)
    Me.ToolStripStatusLabel1.Text = "HINT: you can also CTRL+Click the desired locations."
    '
    'chkUseSmartPolygonMode
    '
    Me.chkUseSmartPolygonMode.AutoSize = True
    Me.chkUseSmartPolygonMode.Location = New System.Drawing.Point(15, 212)
    Me.chkUseSmartPolygonMode.Name = "chkUseSmartPolygonMode"
    Me.chkUseSmartPolygonMode.Size = New System.Drawing.Size(124, 17)
    Me.chkUseSmartPolygonMode.TabIndex = 8
    Me.chkUseSmartPolygonMode.Text = "Smart Polygon Mode"
    Me.ToolTip1.SetToolTip(Me.chkUseSmartPolygonMode, "In smart polygon mode the points of your polygon will be automatically arranged. " &
        "This allows you to reshape the polygon during the drawing.")
    Me.chkUseSmartPolygonMode.UseVisualStyleBackColor = True
    '
    'cmdFile
    '
    Me.cmdFile.Location = New System.Drawing.Point(12, 250)
    Me.cmdFile.Name = "cmdFile"
    Me.cmdFile.Size = New System.Drawing.Size(75, 23)
    Me.cmdFile.TabIndex = 9
    Me.cmdFile.Text = "&File"
    Me.cmdFile.UseVisualStyleBackColor = True
    '
    'conFile
    '
    Me.conFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLoad, Me.mnuSave})
    Me.conFile.Name = "conFile"
    Me.conFile.Size = New System.Drawing.Size(181, 70)
    '
    'mnuLoad
    '
    Me.mnuLoad.Name = "mnuLoad"
    Me.mnuLoad.Size = New System.Drawing.Size(180, 22)
    Me.mnuLoad.Text = "&Load Polygon"
    '
    'mnuSave
    '
    Me.mnuSave.Name = "mnuSave"
    Me.mnuSave.Size = New System.Drawing.Size(180, 22)
    Me.mnuSave.Text = "&Save Polygon"
    '
    'dlgOpen
    '
    Me.dlgOpen.FileName = "OpenFileDialog1"
    '
    'frmPolygon
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(385, 308)
    Me.Controls.Add(Me.cmdFile)
    Me.Controls.Add(Me.chkUseSmartPolygonMode)
    Me.Controls.Add(Me.StatusStrip1)
    Me.Controls.Add(Me.grpSelectionOptions)
    Me.Controls.Add(Me.lblCounter)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.cmdReset)
    Me.Controls.Add(Me.cmdOk)
    Me.Controls.Add(Me.lblInstructions)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmPolygon"
    Me.Text = "Polygon Search"
    Me.grpSelectionOptions.ResumeLayout(False)
    Me.grpSelectionOptions.PerformLayout()
    Me.conSelectionOptions.ResumeLayout(False)
    Me.StatusStrip1.ResumeLayout(False)
    Me.StatusStrip1.PerformLayout()
    Me.conFile.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents lblInstructions As Label
  Friend WithEvents cmdOk As Button
  Friend WithEvents cmdReset As Button
  Friend WithEvents cmdCancel As Button
  Friend WithEvents lblCounter As Label
  Friend WithEvents grpSelectionOptions As GroupBox
  Friend WithEvents lblSelectedPhotos As Label
  Friend WithEvents lblActions2 As LinkLabel
  Friend WithEvents lblActions1 As LinkLabel
  Friend WithEvents lblUnselectedPhotos As Label
  Friend WithEvents conSelectionOptions As ContextMenuStrip
  Friend WithEvents mnuClosePhotos As ToolStripMenuItem
  Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
  Friend WithEvents mnuExportToCSV As ToolStripMenuItem
  Friend WithEvents mnuCopyToClipboard As ToolStripMenuItem
  Friend WithEvents mnuExportKML As ToolStripMenuItem
  Friend WithEvents mnuExportKMZ As ToolStripMenuItem
  Friend WithEvents mnuGPX As ToolStripMenuItem
  Friend WithEvents mnuHTML As ToolStripMenuItem
  Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
  Friend WithEvents mnuFolder As ToolStripMenuItem
  Friend WithEvents StatusStrip1 As StatusStrip
  Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
  Friend WithEvents dlgFolder As FolderBrowserDialog
  Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
  Friend WithEvents mnuOpenWithBatchExtractor As ToolStripMenuItem
  Friend WithEvents chkUseSmartPolygonMode As CheckBox
  Friend WithEvents ToolTip1 As ToolTip
  Friend WithEvents mnuOpenWithPhotoViewer As ToolStripMenuItem
  Friend WithEvents cmdFile As Button
  Friend WithEvents conFile As ContextMenuStrip
  Friend WithEvents mnuLoad As ToolStripMenuItem
  Friend WithEvents mnuSave As ToolStripMenuItem
  Friend WithEvents dlgSave As SaveFileDialog
  Friend WithEvents dlgOpen As OpenFileDialog
End Class
