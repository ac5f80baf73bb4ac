<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseViewer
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
        Dim GroupBox1 As System.Windows.Forms.GroupBox
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabaseViewer))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.inpSearch = New System.Windows.Forms.TextBox()
        Me.chkUseRegEx = New System.Windows.Forms.CheckBox()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.lstResults = New System.Windows.Forms.ListView()
        Me.thumbnailList = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdLoadFiles = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.bgSearcher = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblResults = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSelectionCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.chkShowThumbnails = New System.Windows.Forms.CheckBox()
        Me.conOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuLocateInExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenInMainForm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenFolderInBatchExtractor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnucopyPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyFullFilename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GPXTrackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenCorrespondingTrackInExplorerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenTrackInDefaultApplicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdFolders = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdUpdateDatabase = New System.Windows.Forms.Button()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuOpenFolderInMainForm = New System.Windows.Forms.ToolStripMenuItem()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.conOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        GroupBox1.Controls.Add(Me.Label1)
        GroupBox1.Controls.Add(Me.inpSearch)
        GroupBox1.Controls.Add(Me.chkUseRegEx)
        GroupBox1.Controls.Add(Me.cmdSearch)
        GroupBox1.Location = New System.Drawing.Point(12, 12)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(761, 108)
        GroupBox1.TabIndex = 6
        GroupBox1.TabStop = False
        GroupBox1.Text = "Search Parameters"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(220, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Search for files and folders matching this text:"
        '
        'inpSearch
        '
        Me.inpSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.inpSearch.Location = New System.Drawing.Point(23, 42)
        Me.inpSearch.Name = "inpSearch"
        Me.inpSearch.Size = New System.Drawing.Size(439, 24)
        Me.inpSearch.TabIndex = 0
        '
        'chkUseRegEx
        '
        Me.chkUseRegEx.AutoSize = True
        Me.chkUseRegEx.Location = New System.Drawing.Point(23, 72)
        Me.chkUseRegEx.Name = "chkUseRegEx"
        Me.chkUseRegEx.Size = New System.Drawing.Size(119, 17)
        Me.chkUseRegEx.TabIndex = 2
        Me.chkUseRegEx.Text = "Use Reg-Ex pattern"
        Me.chkUseRegEx.UseVisualStyleBackColor = True
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(468, 42)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(82, 24)
        Me.cmdSearch.TabIndex = 1
        Me.cmdSearch.Text = "&Search"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'lstResults
        '
        Me.lstResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstResults.HideSelection = False
        Me.lstResults.LargeImageList = Me.thumbnailList
        Me.lstResults.Location = New System.Drawing.Point(3, 16)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(758, 267)
        Me.lstResults.TabIndex = 3
        Me.lstResults.UseCompatibleStateImageBehavior = False
        '
        'thumbnailList
        '
        Me.thumbnailList.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.thumbnailList.ImageSize = New System.Drawing.Size(100, 100)
        Me.thumbnailList.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdLoadFiles
        '
        Me.cmdLoadFiles.Location = New System.Drawing.Point(689, 420)
        Me.cmdLoadFiles.Name = "cmdLoadFiles"
        Me.cmdLoadFiles.Size = New System.Drawing.Size(84, 64)
        Me.cmdLoadFiles.TabIndex = 4
        Me.cmdLoadFiles.Text = "&Load Selected"
        Me.ToolTip1.SetToolTip(Me.cmdLoadFiles, "Load the selected photo into the main screen")
        Me.cmdLoadFiles.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(599, 420)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(84, 64)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Close the database form")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'bgSearcher
        '
        Me.bgSearcher.WorkerReportsProgress = True
        Me.bgSearcher.WorkerSupportsCancellation = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstResults)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 126)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(764, 286)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Results"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblResults, Me.lblSelectionCount})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 496)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(788, 22)
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblResults
        '
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(35, 17)
        Me.lblResults.Text = "####"
        '
        'lblSelectionCount
        '
        Me.lblSelectionCount.Name = "lblSelectionCount"
        Me.lblSelectionCount.Size = New System.Drawing.Size(63, 17)
        Me.lblSelectionCount.Text = "Selected: 0"
        '
        'chkShowThumbnails
        '
        Me.chkShowThumbnails.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkShowThumbnails.Image = My.Resources.Resources.thumbnails
        Me.chkShowThumbnails.Location = New System.Drawing.Point(15, 420)
        Me.chkShowThumbnails.Name = "chkShowThumbnails"
        Me.chkShowThumbnails.Size = New System.Drawing.Size(71, 66)
        Me.chkShowThumbnails.TabIndex = 17
        Me.chkShowThumbnails.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkShowThumbnails, "Switch between list view and thumbnail view")
        Me.chkShowThumbnails.UseVisualStyleBackColor = True
        '
        'conOptions
        '
        Me.conOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLocateInExplorer, Me.mnuOpenInMainForm, Me.MnuOpenFolderInMainForm, Me.ToolStripSeparator3, Me.mnuOpenFolderInBatchExtractor, Me.ToolStripSeparator2, Me.mnucopyPath, Me.mnuCopyFullFilename, Me.ToolStripSeparator1, Me.GPXTrackToolStripMenuItem})
        Me.conOptions.Name = "conOptions"
        Me.conOptions.Size = New System.Drawing.Size(236, 198)
        '
        'mnuLocateInExplorer
        '
        Me.mnuLocateInExplorer.Name = "mnuLocateInExplorer"
        Me.mnuLocateInExplorer.Size = New System.Drawing.Size(235, 22)
        Me.mnuLocateInExplorer.Text = "&Locate in Explorer"
        '
        'mnuOpenInMainForm
        '
        Me.mnuOpenInMainForm.Name = "mnuOpenInMainForm"
        Me.mnuOpenInMainForm.Size = New System.Drawing.Size(235, 22)
        Me.mnuOpenInMainForm.Text = "&Open In Main Window"
        '
        'mnuOpenFolderInBatchExtractor
        '
        Me.mnuOpenFolderInBatchExtractor.Name = "mnuOpenFolderInBatchExtractor"
        Me.mnuOpenFolderInBatchExtractor.Size = New System.Drawing.Size(235, 22)
        Me.mnuOpenFolderInBatchExtractor.Text = "Open Folder in Batch Extractor"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(232, 6)
        '
        'mnucopyPath
        '
        Me.mnucopyPath.Name = "mnucopyPath"
        Me.mnucopyPath.Size = New System.Drawing.Size(235, 22)
        Me.mnucopyPath.Text = "Copy Path"
        '
        'mnuCopyFullFilename
        '
        Me.mnuCopyFullFilename.Name = "mnuCopyFullFilename"
        Me.mnuCopyFullFilename.Size = New System.Drawing.Size(235, 22)
        Me.mnuCopyFullFilename.Text = "Copy Full Filename"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(232, 6)
        '
        'GPXTrackToolStripMenuItem
        '
        Me.GPXTrackToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenCorrespondingTrackInExplorerToolStripMenuItem, Me.OpenTrackInDefaultApplicationToolStripMenuItem})
        Me.GPXTrackToolStripMenuItem.Name = "GPXTrackToolStripMenuItem"
        Me.GPXTrackToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.GPXTrackToolStripMenuItem.Text = "GPX Track"
        '
        'OpenCorrespondingTrackInExplorerToolStripMenuItem
        '
        Me.OpenCorrespondingTrackInExplorerToolStripMenuItem.Name = "OpenCorrespondingTrackInExplorerToolStripMenuItem"
        Me.OpenCorrespondingTrackInExplorerToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.OpenCorrespondingTrackInExplorerToolStripMenuItem.Text = "Locate in Explorer"
        '
        'OpenTrackInDefaultApplicationToolStripMenuItem
        '
        Me.OpenTrackInDefaultApplicationToolStripMenuItem.Name = "OpenTrackInDefaultApplicationToolStripMenuItem"
        Me.OpenTrackInDefaultApplicationToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.OpenTrackInDefaultApplicationToolStripMenuItem.Text = "Open track in default Application"
        '
        'cmdFolders
        '
        Me.cmdFolders.Appearance = System.Windows.Forms.Appearance.Button
        Me.cmdFolders.Image = CType(resources.GetObject("cmdFolders.Image"), System.Drawing.Image)
        Me.cmdFolders.Location = New System.Drawing.Point(92, 420)
        Me.cmdFolders.Name = "cmdFolders"
        Me.cmdFolders.Size = New System.Drawing.Size(71, 66)
        Me.cmdFolders.TabIndex = 18
        Me.cmdFolders.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.cmdFolders, "List with all unique folders")
        Me.cmdFolders.UseVisualStyleBackColor = True
        '
        'cmdUpdateDatabase
        '
        Me.cmdUpdateDatabase.Image = CType(resources.GetObject("cmdUpdateDatabase.Image"), System.Drawing.Image)
        Me.cmdUpdateDatabase.Location = New System.Drawing.Point(206, 422)
        Me.cmdUpdateDatabase.Name = "cmdUpdateDatabase"
        Me.cmdUpdateDatabase.Size = New System.Drawing.Size(71, 64)
        Me.cmdUpdateDatabase.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.cmdUpdateDatabase, "Launch the database update service")
        Me.cmdUpdateDatabase.UseVisualStyleBackColor = True
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(232, 6)
        '
        'MnuOpenFolderInMainForm
        '
        Me.MnuOpenFolderInMainForm.Name = "MnuOpenFolderInMainForm"
        Me.MnuOpenFolderInMainForm.Size = New System.Drawing.Size(235, 22)
        Me.MnuOpenFolderInMainForm.Text = "Open Folder in Main Window"
        '
        'frmDatabaseViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 518)
        Me.Controls.Add(Me.cmdUpdateDatabase)
        Me.Controls.Add(Me.cmdFolders)
        Me.Controls.Add(Me.chkShowThumbnails)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(GroupBox1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdLoadFiles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load Photos from Database"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.conOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lstResults As System.Windows.Forms.ListView
    Friend WithEvents cmdLoadFiles As System.Windows.Forms.Button
    Friend WithEvents inpSearch As System.Windows.Forms.TextBox
    Friend WithEvents chkUseRegEx As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents bgSearcher As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblResults As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents chkShowThumbnails As System.Windows.Forms.CheckBox
    Friend WithEvents thumbnailList As System.Windows.Forms.ImageList
    Friend WithEvents lblSelectionCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents conOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuLocateInExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GPXTrackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenCorrespondingTrackInExplorerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenTrackInDefaultApplicationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenInMainForm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenFolderInBatchExtractor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnucopyPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyFullFilename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdFolders As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdUpdateDatabase As System.Windows.Forms.Button
    Friend WithEvents MnuOpenFolderInMainForm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator

End Class
