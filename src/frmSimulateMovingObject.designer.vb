<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSimulateMovingObject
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSimulateMovingObject))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblTooSlow = New System.Windows.Forms.Label()
        Me.cmdSpeedModes = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.inpSpeed = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbRight = New System.Windows.Forms.RadioButton()
        Me.cbLeft = New System.Windows.Forms.RadioButton()
        Me.cbDown = New System.Windows.Forms.RadioButton()
        Me.cbUp = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdCenter = New System.Windows.Forms.Button()
        Me.chkRepeat = New System.Windows.Forms.CheckBox()
        Me.chkStartSimulation = New System.Windows.Forms.CheckBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.conOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuKH = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMH = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.StatusStrip1.SuspendLayout
        CType(Me.EP,System.ComponentModel.ISupportInitialize).BeginInit
        Me.conOptions.SuspendLayout
        Me.SuspendLayout
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTooSlow)
        Me.GroupBox1.Controls.Add(Me.cmdSpeedModes)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.inpSpeed)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(326, 61)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Object Speed"
        '
        'lblTooSlow
        '
        Me.lblTooSlow.AutoSize = true
        Me.lblTooSlow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblTooSlow.ForeColor = System.Drawing.Color.Red
        Me.lblTooSlow.Location = New System.Drawing.Point(20, 45)
        Me.lblTooSlow.Name = "lblTooSlow"
        Me.lblTooSlow.Size = New System.Drawing.Size(276, 13)
        Me.lblTooSlow.TabIndex = 3
        Me.lblTooSlow.Text = "The selected speed is too slow to be visualized"
        '
        'cmdSpeedModes
        '
        Me.cmdSpeedModes.AutoSize = true
        Me.cmdSpeedModes.Location = New System.Drawing.Point(131, 25)
        Me.cmdSpeedModes.Name = "cmdSpeedModes"
        Me.cmdSpeedModes.Size = New System.Drawing.Size(32, 13)
        Me.cmdSpeedModes.TabIndex = 2
        Me.cmdSpeedModes.TabStop = true
        Me.cmdSpeedModes.Text = "km/h"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(20, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Speed:"
        '
        'inpSpeed
        '
        Me.inpSpeed.Location = New System.Drawing.Point(67, 22)
        Me.inpSpeed.Name = "inpSpeed"
        Me.inpSpeed.Size = New System.Drawing.Size(58, 20)
        Me.inpSpeed.TabIndex = 0
        Me.inpSpeed.Text = "250"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbRight)
        Me.GroupBox2.Controls.Add(Me.cbLeft)
        Me.GroupBox2.Controls.Add(Me.cbDown)
        Me.GroupBox2.Controls.Add(Me.cbUp)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 79)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(326, 114)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "Movement Direction"
        '
        'cbRight
        '
        Me.cbRight.AutoSize = true
        Me.cbRight.Location = New System.Drawing.Point(177, 55)
        Me.cbRight.Name = "cbRight"
        Me.cbRight.Size = New System.Drawing.Size(50, 17)
        Me.cbRight.TabIndex = 3
        Me.cbRight.Text = "Right"
        Me.cbRight.UseVisualStyleBackColor = true
        '
        'cbLeft
        '
        Me.cbLeft.AutoSize = true
        Me.cbLeft.Checked = true
        Me.cbLeft.Location = New System.Drawing.Point(60, 55)
        Me.cbLeft.Name = "cbLeft"
        Me.cbLeft.Size = New System.Drawing.Size(43, 17)
        Me.cbLeft.TabIndex = 2
        Me.cbLeft.TabStop = true
        Me.cbLeft.Text = "Left"
        Me.cbLeft.UseVisualStyleBackColor = true
        '
        'cbDown
        '
        Me.cbDown.AutoSize = true
        Me.cbDown.Location = New System.Drawing.Point(118, 77)
        Me.cbDown.Name = "cbDown"
        Me.cbDown.Size = New System.Drawing.Size(53, 17)
        Me.cbDown.TabIndex = 1
        Me.cbDown.Text = "Down"
        Me.cbDown.UseVisualStyleBackColor = true
        '
        'cbUp
        '
        Me.cbUp.AutoSize = true
        Me.cbUp.Location = New System.Drawing.Point(118, 32)
        Me.cbUp.Name = "cbUp"
        Me.cbUp.Size = New System.Drawing.Size(39, 17)
        Me.cbUp.TabIndex = 0
        Me.cbUp.Text = "Up"
        Me.cbUp.UseVisualStyleBackColor = true
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdCenter)
        Me.GroupBox3.Controls.Add(Me.chkRepeat)
        Me.GroupBox3.Controls.Add(Me.chkStartSimulation)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 199)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(326, 93)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "&Simulation"
        '
        'cmdCenter
        '
        Me.cmdCenter.Image = CType(resources.GetObject("cmdCenter.Image"),System.Drawing.Image)
        Me.cmdCenter.Location = New System.Drawing.Point(256, 19)
        Me.cmdCenter.Name = "cmdCenter"
        Me.cmdCenter.Size = New System.Drawing.Size(64, 64)
        Me.cmdCenter.TabIndex = 2
        Me.cmdCenter.UseVisualStyleBackColor = true
        '
        'chkRepeat
        '
        Me.chkRepeat.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkRepeat.Checked = true
        Me.chkRepeat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRepeat.Image = CType(resources.GetObject("chkRepeat.Image"),System.Drawing.Image)
        Me.chkRepeat.Location = New System.Drawing.Point(76, 19)
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(64, 64)
        Me.chkRepeat.TabIndex = 1
        Me.chkRepeat.UseVisualStyleBackColor = true
        '
        'chkStartSimulation
        '
        Me.chkStartSimulation.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkStartSimulation.Image = CType(resources.GetObject("chkStartSimulation.Image"),System.Drawing.Image)
        Me.chkStartSimulation.Location = New System.Drawing.Point(6, 19)
        Me.chkStartSimulation.Name = "chkStartSimulation"
        Me.chkStartSimulation.Size = New System.Drawing.Size(64, 64)
        Me.chkStartSimulation.TabIndex = 0
        Me.chkStartSimulation.UseVisualStyleBackColor = true
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(248, 298)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(90, 28)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "&Exit"
        Me.cmdExit.UseVisualStyleBackColor = true
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 336)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(350, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'EP
        '
        Me.EP.ContainerControl = Me
        '
        'conOptions
        '
        Me.conOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKH, Me.mnuMS, Me.mnuMH})
        Me.conOptions.Name = "conOptions"
        Me.conOptions.Size = New System.Drawing.Size(104, 70)
        '
        'mnuKH
        '
        Me.mnuKH.Name = "mnuKH"
        Me.mnuKH.Size = New System.Drawing.Size(103, 22)
        Me.mnuKH.Text = "km/h"
        '
        'mnuMS
        '
        Me.mnuMS.Name = "mnuMS"
        Me.mnuMS.Size = New System.Drawing.Size(103, 22)
        Me.mnuMS.Text = "m/s"
        '
        'mnuMH
        '
        Me.mnuMH.Name = "mnuMH"
        Me.mnuMH.Size = New System.Drawing.Size(103, 22)
        Me.mnuMH.Text = "mph"
        '
        'frmSimulateMovingObject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 358)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmSimulateMovingObject"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Object Simulator"
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.GroupBox3.ResumeLayout(false)
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        CType(Me.EP,System.ComponentModel.ISupportInitialize).EndInit
        Me.conOptions.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSpeedModes As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents inpSpeed As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbRight As System.Windows.Forms.RadioButton
    Friend WithEvents cbLeft As System.Windows.Forms.RadioButton
    Friend WithEvents cbDown As System.Windows.Forms.RadioButton
    Friend WithEvents cbUp As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartSimulation As System.Windows.Forms.CheckBox
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdCenter As System.Windows.Forms.Button
    Friend WithEvents conOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuKH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTooSlow As System.Windows.Forms.Label
End Class
