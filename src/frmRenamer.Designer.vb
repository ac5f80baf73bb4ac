<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRenamer
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRenamer))
        Me.lstFiles = New System.Windows.Forms.ListView()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.conVariables = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tabMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panAbove = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbRename = New System.Windows.Forms.RadioButton()
        Me.rbCopy = New System.Windows.Forms.RadioButton()
        Me.inpPattern = New System.Windows.Forms.RichTextBox()
        Me.cmdExecute = New System.Windows.Forms.Button()
        Me.chkAppendExtension = New System.Windows.Forms.CheckBox()
        Me.cmdDefineCounter = New System.Windows.Forms.Button()
        Me.cmdVariables = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tmrUpdater = New System.Windows.Forms.Timer(Me.components)
        Me.bgw = New System.ComponentModel.BackgroundWorker()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.mProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblRenameStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.conOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpenSourceFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocateSourceFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenDestinationFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocateDestinationFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.conNameOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRestoreDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabMain.SuspendLayout()
        Me.panAbove.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.conOptions.SuspendLayout()
        Me.conNameOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstFiles
        '
        Me.lstFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFiles.HideSelection = False
        Me.lstFiles.Location = New System.Drawing.Point(3, 163)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(1193, 273)
        Me.lstFiles.StateImageList = Me.imgList
        Me.lstFiles.TabIndex = 0
        Me.lstFiles.UseCompatibleStateImageBehavior = False
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "18.png")
        '
        'conVariables
        '
        Me.conVariables.Name = "conVariables"
        Me.conVariables.Size = New System.Drawing.Size(61, 4)
        '
        'tabMain
        '
        Me.tabMain.ColumnCount = 1
        Me.tabMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabMain.Controls.Add(Me.panAbove, 0, 0)
        Me.tabMain.Controls.Add(Me.lstFiles, 0, 1)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.RowCount = 2
        Me.tabMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.tabMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabMain.Size = New System.Drawing.Size(1199, 439)
        Me.tabMain.TabIndex = 6
        '
        'panAbove
        '
        Me.panAbove.Controls.Add(Me.Label2)
        Me.panAbove.Controls.Add(Me.rbRename)
        Me.panAbove.Controls.Add(Me.rbCopy)
        Me.panAbove.Controls.Add(Me.inpPattern)
        Me.panAbove.Controls.Add(Me.cmdExecute)
        Me.panAbove.Controls.Add(Me.chkAppendExtension)
        Me.panAbove.Controls.Add(Me.cmdDefineCounter)
        Me.panAbove.Controls.Add(Me.cmdVariables)
        Me.panAbove.Controls.Add(Me.Label1)
        Me.panAbove.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAbove.Location = New System.Drawing.Point(3, 3)
        Me.panAbove.Name = "panAbove"
        Me.panAbove.Size = New System.Drawing.Size(1193, 154)
        Me.panAbove.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Location = New System.Drawing.Point(12, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(417, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Note: If you specify a complete path in the name, the output files will be copied" &
    " instead."
        '
        'rbRename
        '
        Me.rbRename.AutoSize = True
        Me.rbRename.Enabled = False
        Me.rbRename.Location = New System.Drawing.Point(165, 121)
        Me.rbRename.Name = "rbRename"
        Me.rbRename.Size = New System.Drawing.Size(89, 17)
        Me.rbRename.TabIndex = 14
        Me.rbRename.TabStop = True
        Me.rbRename.Text = "Rename Files"
        Me.rbRename.UseVisualStyleBackColor = True
        '
        'rbCopy
        '
        Me.rbCopy.AutoSize = True
        Me.rbCopy.Enabled = False
        Me.rbCopy.Location = New System.Drawing.Point(260, 121)
        Me.rbCopy.Name = "rbCopy"
        Me.rbCopy.Size = New System.Drawing.Size(73, 17)
        Me.rbCopy.TabIndex = 13
        Me.rbCopy.TabStop = True
        Me.rbCopy.Text = "Copy Files"
        Me.rbCopy.UseVisualStyleBackColor = True
        '
        'inpPattern
        '
        Me.inpPattern.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.inpPattern.Location = New System.Drawing.Point(15, 43)
        Me.inpPattern.MaxLength = 512
        Me.inpPattern.Multiline = False
        Me.inpPattern.Name = "inpPattern"
        Me.inpPattern.Size = New System.Drawing.Size(536, 27)
        Me.inpPattern.TabIndex = 12
        Me.inpPattern.Text = ""
        '
        'cmdExecute
        '
        Me.cmdExecute.Location = New System.Drawing.Point(439, 76)
        Me.cmdExecute.Name = "cmdExecute"
        Me.cmdExecute.Size = New System.Drawing.Size(112, 27)
        Me.cmdExecute.TabIndex = 11
        Me.cmdExecute.Text = "&Execute Rename"
        Me.cmdExecute.UseVisualStyleBackColor = True
        '
        'chkAppendExtension
        '
        Me.chkAppendExtension.AutoSize = True
        Me.chkAppendExtension.Checked = True
        Me.chkAppendExtension.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAppendExtension.Location = New System.Drawing.Point(18, 120)
        Me.chkAppendExtension.Name = "chkAppendExtension"
        Me.chkAppendExtension.Size = New System.Drawing.Size(112, 17)
        Me.chkAppendExtension.TabIndex = 10
        Me.chkAppendExtension.Text = "Append Extension"
        Me.chkAppendExtension.UseVisualStyleBackColor = True
        '
        'cmdDefineCounter
        '
        Me.cmdDefineCounter.Location = New System.Drawing.Point(133, 76)
        Me.cmdDefineCounter.Name = "cmdDefineCounter"
        Me.cmdDefineCounter.Size = New System.Drawing.Size(112, 27)
        Me.cmdDefineCounter.TabIndex = 9
        Me.cmdDefineCounter.Text = "&Cfg {$COUNTER}"
        Me.cmdDefineCounter.UseVisualStyleBackColor = True
        '
        'cmdVariables
        '
        Me.cmdVariables.Location = New System.Drawing.Point(15, 76)
        Me.cmdVariables.Name = "cmdVariables"
        Me.cmdVariables.Size = New System.Drawing.Size(112, 27)
        Me.cmdVariables.TabIndex = 8
        Me.cmdVariables.Text = "&Variables"
        Me.cmdVariables.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Rename Files according this pattern:"
        '
        'tmrUpdater
        '
        Me.tmrUpdater.Interval = 500
        '
        'bgw
        '
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mProgress, Me.lblRenameStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 439)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1199, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'mProgress
        '
        Me.mProgress.Name = "mProgress"
        Me.mProgress.Size = New System.Drawing.Size(300, 16)
        '
        'lblRenameStatus
        '
        Me.lblRenameStatus.Name = "lblRenameStatus"
        Me.lblRenameStatus.Size = New System.Drawing.Size(119, 17)
        Me.lblRenameStatus.Text = "ToolStripStatusLabel1"
        '
        'conOptions
        '
        Me.conOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenSourceFolder, Me.mnuLocateSourceFile, Me.ToolStripSeparator2, Me.mnuOpenDestinationFolder, Me.mnuLocateDestinationFile})
        Me.conOptions.Name = "conOptions"
        Me.conOptions.Size = New System.Drawing.Size(203, 98)
        '
        'mnuOpenSourceFolder
        '
        Me.mnuOpenSourceFolder.Name = "mnuOpenSourceFolder"
        Me.mnuOpenSourceFolder.Size = New System.Drawing.Size(202, 22)
        Me.mnuOpenSourceFolder.Text = "&Open Source Folder"
        '
        'mnuLocateSourceFile
        '
        Me.mnuLocateSourceFile.Name = "mnuLocateSourceFile"
        Me.mnuLocateSourceFile.Size = New System.Drawing.Size(202, 22)
        Me.mnuLocateSourceFile.Text = "Locate Source File"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(199, 6)
        '
        'mnuOpenDestinationFolder
        '
        Me.mnuOpenDestinationFolder.Name = "mnuOpenDestinationFolder"
        Me.mnuOpenDestinationFolder.Size = New System.Drawing.Size(202, 22)
        Me.mnuOpenDestinationFolder.Text = "Open Destination Folder"
        '
        'mnuLocateDestinationFile
        '
        Me.mnuLocateDestinationFile.Name = "mnuLocateDestinationFile"
        Me.mnuLocateDestinationFile.Size = New System.Drawing.Size(202, 22)
        Me.mnuLocateDestinationFile.Text = "Locate Destination File"
        '
        'conNameOptions
        '
        Me.conNameOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRestoreDefault})
        Me.conNameOptions.Name = "conNameOptions"
        Me.conNameOptions.Size = New System.Drawing.Size(155, 26)
        '
        'mnuRestoreDefault
        '
        Me.mnuRestoreDefault.Name = "mnuRestoreDefault"
        Me.mnuRestoreDefault.Size = New System.Drawing.Size(154, 22)
        Me.mnuRestoreDefault.Text = "Restore Default"
        '
        'frmRenamer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1199, 461)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRenamer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Renamer Tool"
        Me.tabMain.ResumeLayout(False)
        Me.panAbove.ResumeLayout(False)
        Me.panAbove.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.conOptions.ResumeLayout(False)
        Me.conNameOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lstFiles As Windows.Forms.ListView
    Friend WithEvents conVariables As Windows.Forms.ContextMenuStrip
    Friend WithEvents tabMain As Windows.Forms.TableLayoutPanel
    Friend WithEvents panAbove As Windows.Forms.Panel
    Friend WithEvents cmdDefineCounter As Windows.Forms.Button
    Friend WithEvents cmdVariables As Windows.Forms.Button
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents chkAppendExtension As Windows.Forms.CheckBox
    Friend WithEvents cmdExecute As Windows.Forms.Button
    Friend WithEvents inpPattern As Windows.Forms.RichTextBox
    Friend WithEvents tmrUpdater As Windows.Forms.Timer
    Friend WithEvents bgw As ComponentModel.BackgroundWorker
    Friend WithEvents StatusStrip1 As Windows.Forms.StatusStrip
    Friend WithEvents mProgress As Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblRenameStatus As Windows.Forms.ToolStripStatusLabel
    Friend WithEvents conOptions As Windows.Forms.ContextMenuStrip
    Friend WithEvents imgList As Windows.Forms.ImageList
    Friend WithEvents mnuOpenSourceFolder As Windows.Forms.ToolStripMenuItem
    Friend WithEvents rbRename As Windows.Forms.RadioButton
    Friend WithEvents rbCopy As Windows.Forms.RadioButton
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents mnuLocateSourceFile As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLocateDestinationFile As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenDestinationFolder As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As Windows.Forms.ToolStripSeparator
    Friend WithEvents conNameOptions As Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRestoreDefault As Windows.Forms.ToolStripMenuItem
End Class
