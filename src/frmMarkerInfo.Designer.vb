<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarkerInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMarkerInfo))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.picBox = New System.Windows.Forms.PictureBox()
        Me.lstProperties = New System.Windows.Forms.ListView()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.cmdLoad = New System.Windows.Forms.Button()
        Me.conOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuLoadPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.conRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conOptions.SuspendLayout()
        Me.conRightClick.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(386, 525)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'picBox
        '
        Me.picBox.Location = New System.Drawing.Point(14, 12)
        Me.picBox.Name = "picBox"
        Me.picBox.Size = New System.Drawing.Size(447, 304)
        Me.picBox.TabIndex = 1
        Me.picBox.TabStop = False
        '
        'lstProperties
        '
        Me.lstProperties.HideSelection = False
        Me.lstProperties.Location = New System.Drawing.Point(14, 322)
        Me.lstProperties.Name = "lstProperties"
        Me.lstProperties.Size = New System.Drawing.Size(447, 197)
        Me.lstProperties.TabIndex = 2
        Me.lstProperties.UseCompatibleStateImageBehavior = False
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(305, 525)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(75, 23)
        Me.cmdOpen.TabIndex = 3
        Me.cmdOpen.Text = "&Open"
        Me.cmdOpen.UseVisualStyleBackColor = True
        '
        'cmdLoad
        '
        Me.cmdLoad.Location = New System.Drawing.Point(224, 525)
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(75, 23)
        Me.cmdLoad.TabIndex = 4
        Me.cmdLoad.Text = "&Load"
        Me.cmdLoad.UseVisualStyleBackColor = True
        '
        'conOptions
        '
        Me.conOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLoadPicture, Me.mnuLoadFolder})
        Me.conOptions.Name = "conOptions"
        Me.conOptions.Size = New System.Drawing.Size(246, 48)
        '
        'mnuLoadPicture
        '
        Me.mnuLoadPicture.Name = "mnuLoadPicture"
        Me.mnuLoadPicture.Size = New System.Drawing.Size(245, 22)
        Me.mnuLoadPicture.Text = "Load Picture"
        '
        'mnuLoadFolder
        '
        Me.mnuLoadFolder.Enabled = False
        Me.mnuLoadFolder.Name = "mnuLoadFolder"
        Me.mnuLoadFolder.Size = New System.Drawing.Size(245, 22)
        Me.mnuLoadFolder.Text = "Load all pictures from this folder"
        '
        'conRightClick
        '
        Me.conRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy})
        Me.conRightClick.Name = "conRightClick"
        Me.conRightClick.Size = New System.Drawing.Size(103, 26)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(102, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'frmMarkerInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(473, 560)
        Me.Controls.Add(Me.cmdLoad)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.lstProperties)
        Me.Controls.Add(Me.picBox)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMarkerInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Photo Info"
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conOptions.ResumeLayout(False)
        Me.conRightClick.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents picBox As System.Windows.Forms.PictureBox
    Friend WithEvents lstProperties As System.Windows.Forms.ListView
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents cmdLoad As System.Windows.Forms.Button
    Friend WithEvents conOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuLoadPicture As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoadFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents conRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
End Class
