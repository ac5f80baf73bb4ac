<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilter))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblAnd = New System.Windows.Forms.Label()
        Me.inpMaxValue = New System.Windows.Forms.TextBox()
        Me.inpMinValue = New System.Windows.Forms.TextBox()
        Me.cmbCompareMethods = New System.Windows.Forms.ComboBox()
        Me.lstAvailableFilters = New System.Windows.Forms.CheckedListBox()
        Me.cmdFindResults = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.lblResultCounter = New System.Windows.Forms.Label()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.prgBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.BgFilterer = New System.ComponentModel.BackgroundWorker()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportMethods = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmdExportClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdExportCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdExportGoogleEarth = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdExportToGPX = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdExportHTML = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdSaveMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdCopyToFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdExportMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResultsToBatchExtractor = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblShowMap = New System.Windows.Forms.LinkLabel()
        Me.cbExcludeSelections = New System.Windows.Forms.RadioButton()
        Me.cbIncludeSelections = New System.Windows.Forms.RadioButton()
        Me.chkEnableMapSearch = New System.Windows.Forms.CheckBox()
        Me.dlgFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.mnuExportMethods.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select one or more filter criteria:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblAnd)
        Me.GroupBox1.Controls.Add(Me.inpMaxValue)
        Me.GroupBox1.Controls.Add(Me.inpMinValue)
        Me.GroupBox1.Controls.Add(Me.cmbCompareMethods)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 190)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(273, 89)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selected filter:"
        '
        'lblAnd
        '
        Me.lblAnd.AutoSize = True
        Me.lblAnd.Location = New System.Drawing.Point(121, 59)
        Me.lblAnd.Name = "lblAnd"
        Me.lblAnd.Size = New System.Drawing.Size(30, 13)
        Me.lblAnd.TabIndex = 3
        Me.lblAnd.Text = "AND"
        '
        'inpMaxValue
        '
        Me.inpMaxValue.Location = New System.Drawing.Point(159, 55)
        Me.inpMaxValue.Name = "inpMaxValue"
        Me.inpMaxValue.Size = New System.Drawing.Size(81, 20)
        Me.inpMaxValue.TabIndex = 2
        '
        'inpMinValue
        '
        Me.inpMinValue.Location = New System.Drawing.Point(21, 55)
        Me.inpMinValue.Name = "inpMinValue"
        Me.inpMinValue.Size = New System.Drawing.Size(82, 20)
        Me.inpMinValue.TabIndex = 1
        '
        'cmbCompareMethods
        '
        Me.cmbCompareMethods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompareMethods.FormattingEnabled = True
        Me.cmbCompareMethods.Location = New System.Drawing.Point(21, 19)
        Me.cmbCompareMethods.Name = "cmbCompareMethods"
        Me.cmbCompareMethods.Size = New System.Drawing.Size(132, 21)
        Me.cmbCompareMethods.TabIndex = 0
        '
        'lstAvailableFilters
        '
        Me.lstAvailableFilters.FormattingEnabled = True
        Me.lstAvailableFilters.Location = New System.Drawing.Point(12, 45)
        Me.lstAvailableFilters.Name = "lstAvailableFilters"
        Me.lstAvailableFilters.Size = New System.Drawing.Size(273, 139)
        Me.lstAvailableFilters.TabIndex = 7
        '
        'cmdFindResults
        '
        Me.cmdFindResults.Location = New System.Drawing.Point(12, 372)
        Me.cmdFindResults.Name = "cmdFindResults"
        Me.cmdFindResults.Size = New System.Drawing.Size(185, 22)
        Me.cmdFindResults.TabIndex = 9
        Me.cmdFindResults.Text = "Search"
        Me.cmdFindResults.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdExport)
        Me.GroupBox2.Controls.Add(Me.lblResultCounter)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 285)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(273, 81)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Result"
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(191, 52)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(63, 22)
        Me.cmdExport.TabIndex = 1
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'lblResultCounter
        '
        Me.lblResultCounter.AutoSize = True
        Me.lblResultCounter.Location = New System.Drawing.Point(14, 26)
        Me.lblResultCounter.Name = "lblResultCounter"
        Me.lblResultCounter.Size = New System.Drawing.Size(188, 13)
        Me.lblResultCounter.TabIndex = 0
        Me.lblResultCounter.Text = "{0} pictures are matching these criteria"
        '
        'EP
        '
        Me.EP.ContainerControl = Me
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.prgBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 404)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(298, 22)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'prgBar
        '
        Me.prgBar.Name = "prgBar"
        Me.prgBar.Size = New System.Drawing.Size(100, 16)
        '
        'BgFilterer
        '
        Me.BgFilterer.WorkerReportsProgress = True
        Me.BgFilterer.WorkerSupportsCancellation = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(297, 24)
        Me.MenuStrip1.TabIndex = 12
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdLoad, Me.cmdSave, Me.ToolStripSeparator1, Me.cmdExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'cmdLoad
        '
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(129, 22)
        Me.cmdLoad.Text = "Load Filter"
        '
        'cmdSave
        '
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(129, 22)
        Me.cmdSave.Text = "Save Filter"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(126, 6)
        '
        'cmdExit
        '
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(129, 22)
        Me.cmdExit.Text = "Exit"
        '
        'mnuExportMethods
        '
        Me.mnuExportMethods.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdExportClipboard, Me.cmdExportCSV, Me.cmdExportGoogleEarth, Me.cmdExportToGPX, Me.cmdExportHTML, Me.ToolStripSeparator2, Me.cmdSaveMap, Me.ToolStripSeparator4, Me.cmdCopyToFolder, Me.ToolStripSeparator3, Me.cmdExportMain, Me.mnuResultsToBatchExtractor})
        Me.mnuExportMethods.Name = "mnuExportMethods"
        Me.mnuExportMethods.Size = New System.Drawing.Size(282, 220)
        '
        'cmdExportClipboard
        '
        Me.cmdExportClipboard.Name = "cmdExportClipboard"
        Me.cmdExportClipboard.Size = New System.Drawing.Size(281, 22)
        Me.cmdExportClipboard.Text = "Copy as CSV data to clipboard"
        '
        'cmdExportCSV
        '
        Me.cmdExportCSV.Name = "cmdExportCSV"
        Me.cmdExportCSV.Size = New System.Drawing.Size(281, 22)
        Me.cmdExportCSV.Text = "Export to CSV File"
        '
        'cmdExportGoogleEarth
        '
        Me.cmdExportGoogleEarth.Name = "cmdExportGoogleEarth"
        Me.cmdExportGoogleEarth.Size = New System.Drawing.Size(281, 22)
        Me.cmdExportGoogleEarth.Text = "Export to Google Earth KML File"
        '
        'cmdExportToGPX
        '
        Me.cmdExportToGPX.Name = "cmdExportToGPX"
        Me.cmdExportToGPX.Size = New System.Drawing.Size(281, 22)
        Me.cmdExportToGPX.Text = "Export to GPX File"
        '
        'cmdExportHTML
        '
        Me.cmdExportHTML.Name = "cmdExportHTML"
        Me.cmdExportHTML.Size = New System.Drawing.Size(281, 22)
        Me.cmdExportHTML.Text = "Export to HTML File"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(278, 6)
        '
        'cmdSaveMap
        '
        Me.cmdSaveMap.Name = "cmdSaveMap"
        Me.cmdSaveMap.Size = New System.Drawing.Size(281, 22)
        Me.cmdSaveMap.Text = "Save As Map File"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(278, 6)
        Me.ToolStripSeparator4.Visible = False
        '
        'cmdCopyToFolder
        '
        Me.cmdCopyToFolder.Name = "cmdCopyToFolder"
        Me.cmdCopyToFolder.Size = New System.Drawing.Size(281, 22)
        Me.cmdCopyToFolder.Text = "Copy all selected photos to a folder"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(278, 6)
        '
        'cmdExportMain
        '
        Me.cmdExportMain.Name = "cmdExportMain"
        Me.cmdExportMain.Size = New System.Drawing.Size(281, 22)
        Me.cmdExportMain.Text = "Show in Photo GPS Extract Main Screen"
        Me.cmdExportMain.Visible = False
        '
        'mnuResultsToBatchExtractor
        '
        Me.mnuResultsToBatchExtractor.Name = "mnuResultsToBatchExtractor"
        Me.mnuResultsToBatchExtractor.Size = New System.Drawing.Size(281, 22)
        Me.mnuResultsToBatchExtractor.Text = "Show Results in Batch Extractor"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblShowMap)
        Me.GroupBox3.Controls.Add(Me.cbExcludeSelections)
        Me.GroupBox3.Controls.Add(Me.cbIncludeSelections)
        Me.GroupBox3.Controls.Add(Me.chkEnableMapSearch)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(322, 45)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(272, 98)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Use Map Search"
        Me.GroupBox3.Visible = False
        '
        'lblShowMap
        '
        Me.lblShowMap.AutoSize = True
        Me.lblShowMap.Location = New System.Drawing.Point(181, 18)
        Me.lblShowMap.Name = "lblShowMap"
        Me.lblShowMap.Size = New System.Drawing.Size(77, 13)
        Me.lblShowMap.TabIndex = 3
        Me.lblShowMap.TabStop = True
        Me.lblShowMap.Text = "Edit Selections"
        '
        'cbExcludeSelections
        '
        Me.cbExcludeSelections.AutoSize = True
        Me.cbExcludeSelections.Location = New System.Drawing.Point(46, 64)
        Me.cbExcludeSelections.Name = "cbExcludeSelections"
        Me.cbExcludeSelections.Size = New System.Drawing.Size(199, 17)
        Me.cbExcludeSelections.TabIndex = 2
        Me.cbExcludeSelections.Text = "Include only photos outside selection"
        Me.cbExcludeSelections.UseVisualStyleBackColor = True
        '
        'cbIncludeSelections
        '
        Me.cbIncludeSelections.AutoSize = True
        Me.cbIncludeSelections.Checked = True
        Me.cbIncludeSelections.Location = New System.Drawing.Point(46, 41)
        Me.cbIncludeSelections.Name = "cbIncludeSelections"
        Me.cbIncludeSelections.Size = New System.Drawing.Size(192, 17)
        Me.cbIncludeSelections.TabIndex = 1
        Me.cbIncludeSelections.TabStop = True
        Me.cbIncludeSelections.Text = "Include only photos inside selection"
        Me.cbIncludeSelections.UseVisualStyleBackColor = True
        '
        'chkEnableMapSearch
        '
        Me.chkEnableMapSearch.AutoSize = True
        Me.chkEnableMapSearch.Location = New System.Drawing.Point(19, 18)
        Me.chkEnableMapSearch.Name = "chkEnableMapSearch"
        Me.chkEnableMapSearch.Size = New System.Drawing.Size(117, 17)
        Me.chkEnableMapSearch.TabIndex = 0
        Me.chkEnableMapSearch.Text = "Enable map search"
        Me.chkEnableMapSearch.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(204, 372)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(83, 22)
        Me.cmdClose.TabIndex = 15
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmFilter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(298, 426)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdFindResults)
        Me.Controls.Add(Me.lstAvailableFilters)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filter Tool"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.mnuExportMethods.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents inpMaxValue As System.Windows.Forms.TextBox
    Friend WithEvents inpMinValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbCompareMethods As System.Windows.Forms.ComboBox
    Friend WithEvents lstAvailableFilters As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdFindResults As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblResultCounter As System.Windows.Forms.Label
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblAnd As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents prgBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents BgFilterer As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportMethods As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmdExportClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdExportCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdExportGoogleEarth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdExportToGPX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdExportHTML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdSaveMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdExportMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblShowMap As System.Windows.Forms.LinkLabel
    Friend WithEvents cbExcludeSelections As System.Windows.Forms.RadioButton
    Friend WithEvents cbIncludeSelections As System.Windows.Forms.RadioButton
    Friend WithEvents chkEnableMapSearch As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCopyToFolder As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents dlgFolder As FolderBrowserDialog
    Friend WithEvents mnuResultsToBatchExtractor As ToolStripMenuItem
    Friend WithEvents cmdClose As Button
End Class
