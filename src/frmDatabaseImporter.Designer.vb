<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseImporter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabaseImporter))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.prgStatus = New System.Windows.Forms.ProgressBar()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.lstResults = New System.Windows.Forms.ListView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdPause = New System.Windows.Forms.Button()
        Me.cmdExclude = New System.Windows.Forms.LinkLabel()
        Me.chkFailed = New System.Windows.Forms.CheckBox()
        Me.chkRemoved = New System.Windows.Forms.CheckBox()
        Me.chkAdded = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.conOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuLocateInBrowser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenPhoto = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyFailedFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyFailedDirectories = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyCompleteTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox1.SuspendLayout()
        Me.conOptions.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(517, 334)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(105, 21)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(20, 26)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(229, 13)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Press START to begin the scanning process ..."
        '
        'prgStatus
        '
        Me.prgStatus.Location = New System.Drawing.Point(23, 42)
        Me.prgStatus.MarqueeAnimationSpeed = 50
        Me.prgStatus.Name = "prgStatus"
        Me.prgStatus.Size = New System.Drawing.Size(599, 27)
        Me.prgStatus.TabIndex = 2
        '
        'cmdStart
        '
        Me.cmdStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStart.Location = New System.Drawing.Point(406, 334)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(105, 21)
        Me.cmdStart.TabIndex = 3
        Me.cmdStart.Text = "START"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'lstResults
        '
        Me.lstResults.HideSelection = False
        Me.lstResults.Location = New System.Drawing.Point(23, 108)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(599, 208)
        Me.lstResults.TabIndex = 4
        Me.lstResults.UseCompatibleStateImageBehavior = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdPause)
        Me.GroupBox1.Controls.Add(Me.cmdExclude)
        Me.GroupBox1.Controls.Add(Me.chkFailed)
        Me.GroupBox1.Controls.Add(Me.chkRemoved)
        Me.GroupBox1.Controls.Add(Me.chkAdded)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.prgStatus)
        Me.GroupBox1.Controls.Add(Me.cmdStart)
        Me.GroupBox1.Controls.Add(Me.lstResults)
        Me.GroupBox1.Controls.Add(Me.cmdCancel)
        Me.GroupBox1.Controls.Add(Me.lblStatus)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(653, 386)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'cmdPause
        '
        Me.cmdPause.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPause.Location = New System.Drawing.Point(295, 334)
        Me.cmdPause.Name = "cmdPause"
        Me.cmdPause.Size = New System.Drawing.Size(105, 21)
        Me.cmdPause.TabIndex = 10
        Me.cmdPause.Text = "Pause"
        Me.cmdPause.UseVisualStyleBackColor = True
        '
        'cmdExclude
        '
        Me.cmdExclude.AutoSize = True
        Me.cmdExclude.Location = New System.Drawing.Point(20, 358)
        Me.cmdExclude.Name = "cmdExclude"
        Me.cmdExclude.Size = New System.Drawing.Size(200, 13)
        Me.cmdExclude.TabIndex = 9
        Me.cmdExclude.TabStop = True
        Me.cmdExclude.Text = "Add failed files to the Scan Exclusion List"
        '
        'chkFailed
        '
        Me.chkFailed.AutoSize = True
        Me.chkFailed.Checked = True
        Me.chkFailed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFailed.Location = New System.Drawing.Point(164, 337)
        Me.chkFailed.Name = "chkFailed"
        Me.chkFailed.Size = New System.Drawing.Size(115, 17)
        Me.chkFailed.TabIndex = 8
        Me.chkFailed.Text = "Failed (no location)"
        Me.chkFailed.UseVisualStyleBackColor = True
        '
        'chkRemoved
        '
        Me.chkRemoved.AutoSize = True
        Me.chkRemoved.Checked = True
        Me.chkRemoved.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRemoved.Location = New System.Drawing.Point(86, 337)
        Me.chkRemoved.Name = "chkRemoved"
        Me.chkRemoved.Size = New System.Drawing.Size(72, 17)
        Me.chkRemoved.TabIndex = 7
        Me.chkRemoved.Text = "Removed"
        Me.chkRemoved.UseVisualStyleBackColor = True
        '
        'chkAdded
        '
        Me.chkAdded.AutoSize = True
        Me.chkAdded.Checked = True
        Me.chkAdded.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAdded.Location = New System.Drawing.Point(23, 337)
        Me.chkAdded.Name = "chkAdded"
        Me.chkAdded.Size = New System.Drawing.Size(57, 17)
        Me.chkAdded.TabIndex = 6
        Me.chkAdded.Text = "Added"
        Me.chkAdded.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Results:"
        '
        'conOptions
        '
        Me.conOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLocateInBrowser, Me.mnuCopyPath, Me.mnuOpenPhoto})
        Me.conOptions.Name = "conOptions"
        Me.conOptions.Size = New System.Drawing.Size(168, 70)
        '
        'mnuLocateInBrowser
        '
        Me.mnuLocateInBrowser.Name = "mnuLocateInBrowser"
        Me.mnuLocateInBrowser.Size = New System.Drawing.Size(167, 22)
        Me.mnuLocateInBrowser.Text = "&Locate in browser"
        '
        'mnuCopyPath
        '
        Me.mnuCopyPath.Name = "mnuCopyPath"
        Me.mnuCopyPath.Size = New System.Drawing.Size(167, 22)
        Me.mnuCopyPath.Text = "Copy Path"
        '
        'mnuOpenPhoto
        '
        Me.mnuOpenPhoto.Name = "mnuOpenPhoto"
        Me.mnuOpenPhoto.Size = New System.Drawing.Size(167, 22)
        Me.mnuOpenPhoto.Text = "Open File"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(676, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyFailedFiles, Me.mnuCopyFailedDirectories, Me.ToolStripSeparator1, Me.mnuCopyCompleteTable})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'mnuCopyFailedFiles
        '
        Me.mnuCopyFailedFiles.Name = "mnuCopyFailedFiles"
        Me.mnuCopyFailedFiles.Size = New System.Drawing.Size(236, 22)
        Me.mnuCopyFailedFiles.Text = "Copy list with failed files"
        '
        'mnuCopyFailedDirectories
        '
        Me.mnuCopyFailedDirectories.Name = "mnuCopyFailedDirectories"
        Me.mnuCopyFailedDirectories.Size = New System.Drawing.Size(236, 22)
        Me.mnuCopyFailedDirectories.Text = "Copy list with failed directories"
        '
        'mnuCopyCompleteTable
        '
        Me.mnuCopyCompleteTable.Name = "mnuCopyCompleteTable"
        Me.mnuCopyCompleteTable.Size = New System.Drawing.Size(236, 22)
        Me.mnuCopyCompleteTable.Text = "Copy table to clipboard"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(233, 6)
        '
        'frmDatabaseImporter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(676, 406)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseImporter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Database Importer"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.conOptions.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents prgStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents lstResults As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkFailed As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemoved As System.Windows.Forms.CheckBox
    Friend WithEvents chkAdded As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdExclude As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdPause As System.Windows.Forms.Button
    Friend WithEvents conOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuLocateInBrowser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenPhoto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyFailedFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyFailedDirectories As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopyCompleteTable As System.Windows.Forms.ToolStripMenuItem
End Class
